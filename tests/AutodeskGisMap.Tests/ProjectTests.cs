/*
 * Tests how the application's project collection follows the host's drawings. There is one
 * ProjectModel per open drawing, and only the active one exposes annotations, plot sets, filters
 * and topologies. Wrappers are reused across enumerations, and project options are stored per
 * value kind. The event test records the order in which session-level and project-level events
 * fire as a drawing opens, changes options and closes. The handler test checks that removing
 * handlers, including removing one never added, behaves like a multicast delegate.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Autodesk.AutoCAD;
using Autodesk.Gis.Map;
using Autodesk.Gis.Map.Project;
using Xunit;

[Collection("Host")]
public class ProjectTests
{
    static ProjectModel[] Projects() => HostMapApplicationServices.Application.Projects.Cast<ProjectModel>().ToArray();

    [Fact]
    public void ProjectsFollowTheHostDrawingsAndOnlyTheActiveOneHasServices()
    {
        // Starting with two null arguments opens two drawings, and the second becomes active.
        Host.Start(null, null);
        var ps = Projects();
        Assert.Equal(2, ps.Length);
        Assert.Equal(new[] { false, true }, ps.Select(p => p.Active));
        Assert.NotNull(ps[1].Annotations); Assert.NotNull(ps[1].PlotSetManagement); Assert.NotNull(ps[1].Filters); Assert.NotNull(ps[1].Topologies);
        // Inactive projects return null for every service, but MapUtility is available and stays
        // the same object.
        Assert.Null(ps[0].Annotations); Assert.Null(ps[0].PlotSetManagement); Assert.Null(ps[0].Filters); Assert.Null(ps[0].Topologies);
        Assert.Same(ps[0].MapUtility, ps[0].MapUtility);
        // SWITCH 1 makes the first drawing current, and the services move with the Active flag.
        Host.Type("SWITCH 1");
        Assert.True(ps[0].Active); Assert.False(ps[1].Active);
        Assert.NotNull(ps[0].Topologies); Assert.Null(ps[1].Topologies);
        // Closing the now-active first drawing leaves only the second project. It is still the
        // same wrapper and becomes active again.
        Host.Type("CLOSE");
        Assert.Same(ps[1], Projects().Single());
        Assert.True(ps[1].Active);
    }

    [Fact]
    public void OneWrapperPerNativeProjectAcrossEnumerationsAndReset()
    {
        Host.Start(null, null);
        var e = HostMapApplicationServices.Application.Projects.GetEnumerator();
        Assert.True(e.MoveNext());
        var first = e.Current;
        // Current returns the same wrapper on every read. Reset restarts the enumeration and
        // yields that same wrapper again.
        Assert.Same(first, e.Current);
        Assert.True(e.MoveNext()); Assert.False(e.MoveNext());
        e.Reset();
        Assert.True(e.MoveNext());
        Assert.Same(first, e.Current);
        // Two separate enumerations produce element-wise equal arrays, because each native project
        // keeps one wrapper.
        Assert.Equal(Projects(), Projects());
    }

    [Fact]
    public void ProjectOptionsRoundTripPerKindAndUnsetKeysReadAsDefaults()
    {
        Host.Start(null, null);
        var ps = Projects();
        var o = ps[1].Options;
        // Unset keys read as false, 0 and an empty string.
        Assert.False(o.CaseSensitiveMatch); Assert.Equal(0, o.NoOfSqlConditionsInHistory); Assert.Equal("", o.ColorForAdd);
        o.CaseSensitiveMatch = true; o.NoOfSqlConditionsInHistory = 7; o.BlockLocnForQuery = LocationForQuery.BoundingPoint; o.ColorForAdd = "red";
        Assert.True(o.CaseSensitiveMatch); Assert.Equal(7, o.NoOfSqlConditionsInHistory); Assert.Equal(LocationForQuery.BoundingPoint, o.BlockLocnForQuery); Assert.Equal("red", o.ColorForAdd);
        // The int getter finds the typed value under its key name.
        Assert.Equal(7, ps[1].get_IntOptionValue("NoOfSQLConditionsInHistory"));
        Assert.Equal("red", ps[1]["ColorForAdd"]);
        // Values are stored per kind: the string indexer gives "" for an int key, and the int
        // getter gives 0 for a string key.
        Assert.Equal("", ps[1]["NoOfSQLConditionsInHistory"]);
        Assert.Equal(0, ps[1].get_IntOptionValue("ColorForAdd"));
        // Options belong to their project, so the inactive project keeps its default.
        Assert.False(ps[0].Options.CaseSensitiveMatch);
    }

    [Fact]
    public void SessionAndProjectEventsReachTheirHandlers()
    {
        Host.Start();
        var app = HostMapApplicationServices.Application;
        var log = new List<string>();
        ProjectModel made = null;
        EventHandler destroyed = (s, e) => log.Add("destroy");
        // The project handlers are hooked inside ProjectCreated, which fires before the project's
        // own BeginOpen, so the open events get logged too.
        ProjectCreatedEventHandler created = (s, e) =>
        {
            made = e.Project; log.Add("created");
            made.BeginOpen += (x, y) => log.Add("beginOpen"); made.EndOpen += (x, y) => log.Add("endOpen");
            made.BeginClose += (x, y) => log.Add("beginClose"); made.EndClose += (x, y) => log.Add("endClose");
            made.BeginDestroy += destroyed;
            // The same formatter serves both int and string changes, so a bool option is logged as
            // 0>1 and a string option as empty>blue.
            made.IntOptionModified += (x, y) => log.Add(y.Name + ":" + y.OldValue + ">" + y.NewValue);
            made.StringOptionModified += (x, y) => log.Add(y.Name + ":" + y.OldValue + ">" + y.NewValue);
        };
        ProjectOpenedEventHandler opened = (s, e) => log.Add("opened " + (e.Project == made));
        ProjectBeginCloseEventHandler beginClose = (s, e) => log.Add("sessionBeginClose " + (e.Project == made));
        ProjectEndCloseEventHandler endClose = (s, e) => log.Add("sessionEndClose");
        app.ProjectCreated += created; app.ProjectOpened += opened; app.ProjectBeginClose += beginClose; app.ProjectEndClose += endClose;
        Host.Open(null);
        made.Options.CaseSensitiveMatch = true;
        made.Options.ColorForRemove = "blue";
        Host.Type("CLOSE");
        // The session's BeginClose comes before the project's close events. The session's EndClose
        // follows them, and BeginDestroy comes last.
        Assert.Equal(new[] { "created", "beginOpen", "endOpen", "opened True", "CaseSensitiveMatch:0>1", "ColorForRemove:>blue",
            "sessionBeginClose True", "beginClose", "endClose", "sessionEndClose", "destroy" }, log);
        Assert.True(made.IsDisposed);
        app.ProjectCreated -= created; app.ProjectOpened -= opened; app.ProjectBeginClose -= beginClose; app.ProjectEndClose -= endClose;
        log.Clear();
        // The session handlers are removed, and the project handlers were on the destroyed
        // project, so a second open and close logs nothing.
        Host.Open(null); Host.Type("CLOSE");
        Assert.Empty(log);
    }

    [Fact]
    public void RemovingTheLastHandlerStopsTheCallsAndAStrayRemoveChangesNothing()
    {
        Host.Start();
        var p = Projects().Single();
        int a = 0, b = 0;
        IntOptionModifiedEventHandler ha = (s, e) => a++, hb = (s, e) => b++;
        // Removing a handler that was never added is a no-op.
        p.IntOptionModified -= hb;
        p.IntOptionModified += ha; p.IntOptionModified += hb;
        p.Options.AdjustElevations = true;
        p.IntOptionModified -= hb;
        p.Options.AdjustElevations = false;
        p.IntOptionModified -= ha; p.IntOptionModified -= ha;
        p.Options.AdjustElevations = true;
        p.IntOptionModified += hb;
        p.Options.AdjustElevations = false;
        // a is counted on the first and second changes, and b on the first and fourth. After the
        // double removal of ha, the third change reaches nobody, which gives (2, 2).
        Assert.Equal((2, 2), (a, b));
    }
}

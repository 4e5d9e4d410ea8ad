/*
 * xUnit tests that drive the host through typed commands and then check the results on the map
 * API: display-manager status and event order, plot-set step ordering and per-drawing ownership,
 * annotation templates and override equality, scale thresholds, style kinds and deep cloning. Each
 * test first calls Drawing to start the host and get the single active project. Most tests then
 * grab maps, libraries, categories and styles from event arguments as the commands fire.
 * Assertions compare against exact ordered lists of recorded events.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Autodesk.AutoCAD;
using Autodesk.AutoCAD.ApplicationServices;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Interop;
using Autodesk.AutoCAD.Interop.Common;
using Autodesk.Gis.Map.Annotation;
using Autodesk.Gis.Map;
using Autodesk.Gis.Map.DisplayManagement;
using Autodesk.Gis.Map.Project;
using Xunit;

/// <summary>
/// Classes in the same xUnit collection never run in parallel, so tests here cannot interleave on
/// the host's global document manager and map application.
/// </summary>
[Collection("Host")]
public class DisplayTests
{
    /// <summary>
    /// Runs once before the first test in the class, so the map assembly is loaded before any
    /// project is asked for.
    /// </summary>
    static DisplayTests() => Host.Load(typeof(MapApplication).Assembly);
    /// <summary>
    /// Returns the one active project after starting; Single throws if none or several are active.
    /// With two entries, later tests expect the first listed project to be inactive.
    /// </summary>
    static ProjectModel Drawing(params string[] files)
    {
        Host.Start(files);
        return HostMapApplicationServices.Application.Projects.Cast<ProjectModel>().Single(p => p.Active);
    }

    [Fact]
    public void DisplayManagerOfAProjectReportsItsDataAndWriteStatus()
    {
        var p = Drawing();
        using (var dm = DisplayManager.Create(p))
        {
            // A fresh project has no display-manager data until a map is created by the DMMAP
            // command below.
            Assert.False(dm.HasDMData(p));
            Assert.Equal(Status.Idle, dm.CurrentStatus);
            Host.Type("DMMAP Roads");
            Assert.True(dm.HasDMData(p));
            var db = Application.DocumentManager.MdiActiveDocument.Database;
            // Begin and end writing must be paired: status stays Processing until the end call,
            // and a later test shows set-current failing in between.
            dm.OnBeginWritingToDataStore(db);
            Assert.Equal(Status.Processing, dm.CurrentStatus);
            dm.OnEndWritingToDataStore(db);
            Assert.Equal(Status.Idle, dm.CurrentStatus);
        }
    }

    [Fact]
    public void EngineChangesReachTheDisplayManagerEvents()
    {
        var p = Drawing();
        var dm = DisplayManager.Create(p);
        var seen = new List<string>();
        Map map = null; StyleLibrary lib = null; StyleCategory cat = null; Style style = null;
        // The sender must be the manager itself, and the recorded flag checks that the new map
        // belongs to this project.
        dm.MapAppended += (s, e) => { Assert.Same(dm, s); map = e.Map; seen.Add("appended " + (e.Map.MapProject == p)); };
        dm.MapSetCurrentBegin += (s, e) => seen.Add("begin");
        dm.MapSetCurrentEnd += (s, e) => seen.Add("end");
        dm.MapSetCurrentFails += (s, e) => seen.Add("fails");
        dm.MapUnappended += (s, e) => seen.Add("unappended " + e.Erased);
        dm.MapGoodBye += (s, e) => seen.Add("goodbye");
        dm.ScaleChanged += (s, e) => seen.Add("scale");
        dm.CategoryAppended += (s, e) => { lib = e.Library; cat = e.Category; };
        // Compares the underlying unmanaged objects, not the wrappers, to show the style went into
        // the category just reported.
        dm.StyleAppendedToCategory += (s, e) => { Assert.Equal(cat.UnmanagedObject, e.Category.UnmanagedObject); style = e.Style; };
        dm.StyleModified += (s, e) => seen.Add("style modified");
        dm.CategoryModified += (s, e) => seen.Add("category modified");
        dm.StyleUnappended += (s, e) => seen.Add("style unappended " + (e.Style.UnmanagedObject == style.UnmanagedObject));
        dm.CategoryUnappended += (s, e) => seen.Add("category unappended " + e.Erased);
        Host.Type("DMMAP Roads");
        Host.Type("DMCURRENT Roads");
        // Fires the manager's ScaleChanged, giving the "scale" entry between "end" and
        // "unappended".
        map.SetCurrentScale(500, false);
        Assert.Equal(500, map.GetCurrentScale());
        // Erasing a map reports Erased as true and is then followed by a goodbye event, in that
        // order.
        Host.Type("DMERASE Roads");
        Host.Type("DMCATEGORY Lines");
        Host.Type("DMSTYLE Lines Thin");
        Host.Type("DMSTYLE Lines Thick");
        // style holds the last appended style, Thick, because each append overwrites it.
        Assert.IsType<EntityStyle>(style);
        ((EntityStyle)style).LinetypeScale = 2;
        Assert.Equal(2, cat.StyleCount);
        // Moving index 1 to 0 puts Thick first and reports "category modified"; RemoveAt(0) then
        // removes Thick, which is why the entry reads "style unappended True".
        cat.Move(1, 0);
        cat.RemoveAt(0);
        lib.RemoveAt(0);
        Assert.Equal(0, lib.CategoryCount);
        Assert.Equal(new[] { "appended True", "begin", "end", "scale", "unappended True", "goodbye", "style modified", "category modified", "style unappended True", "category unappended True" }, seen);
    }

    static void Blocks(params string[] names)
    {
        // Each block is defined at the origin, a zeroed three-element point.
        foreach (var n in names) ((AcadDocument)Application.DocumentManager.MdiActiveDocument.AcadDocument).Blocks.Add(new double[3], n);
    }

    [Fact]
    public void PlotSetsKeepTheDefinitionAndBlockListOfTheDrawing()
    {
        var ps = Drawing().PlotSetManagement;
        Blocks("Sheet1", "Sheet2");
        // Initialize captures the drawing's blocks in the order they were added, as the next
        // assertion checks.
        ps.Initialize();
        Assert.Equal(new[] { "Sheet1", "Sheet2" }, ps.GetBlockList().Cast<string>());
        ps.Save();
        ps.ReadInDefinition();
        ps.Current.Save();
        ps.Plot();
        ps.Restore();
        ps.Cleanup();
    }

    /// <summary>
    /// Every out-of-order plot-set step is expected to fail with the same engine code, -5001.
    /// </summary>
    static void PlotFails(Action a) => Assert.Equal(-5001, Assert.Throws<MapPlotSetException>(a).AdsErrorCode);

    [Fact]
    public void PlotSetStepsOutOfOrderThrowWithTheEngineCode()
    {
        var ps = Drawing().PlotSetManagement;
        // Before Initialize, both Save and Cleanup fail.
        PlotFails(ps.Save);
        PlotFails(ps.Cleanup);
        ps.Initialize();
        // Right after Initialize, with no Save yet, reading the definition fails, and plotting
        // fails while the drawing has no blocks.
        PlotFails(ps.ReadInDefinition);
        PlotFails(ps.Plot);
        Blocks("Sheet1");
        // Restore still fails after a block exists, because nothing has been plotted; once Plot
        // succeeds it works even though the block was added after Initialize.
        PlotFails(ps.Restore);
        ps.Plot();
        ps.Restore();
        ps.Cleanup();
        // After Cleanup the current definition can no longer be saved.
        PlotFails(ps.Current.Save);
    }

    [Fact]
    public void EachDrawingHasItsOwnPlotSetsAndOnlyTheActiveProjectHandsThemOut()
    {
        var b = Drawing(null, null);
        var a = HostMapApplicationServices.Application.Projects.Cast<ProjectModel>().First();
        // The inactive project hands out neither plot sets nor annotations.
        Assert.Null(a.PlotSetManagement);
        Assert.Null(a.Annotations);
        b.PlotSetManagement.Initialize();
        Host.Type("SWITCH 1");
        Assert.Null(b.PlotSetManagement);
        // After switching, the first project's plot set has not been initialized, so the state set
        // up on the other drawing did not carry over.
        PlotFails(a.PlotSetManagement.Save);
    }

    [Fact]
    public void AnnotationTemplatesAreTheDrawingsBlocksNamedWithTheTemplatePrefix()
    {
        var an = Drawing().Annotations;
        var blocks = ((AcadDocument)Application.DocumentManager.MdiActiveDocument.AcadDocument).Blocks;
        // Parses the block's hexadecimal handle string into an ObjectId.
        ObjectId Id(AcadBlock b) => new ObjectId((IntPtr)Convert.ToInt64(b.Handle, 16));
        var id = Id(blocks.Add(new double[3], an.TemplateNameBlockTableRecordPrefix + "Parcel"));
        var t = an[id];
        // The template name is the block name with the prefix stripped, so "Parcel" comes back.
        Assert.Equal("Parcel", t.Name);
        Assert.Equal(id, t.BlockDefinitionId);
        // A block without the prefix is not a template, and indexing with it throws.
        Assert.Throws<IndexOutOfRangeException>(() => an[Id(blocks.Add(new double[3], "Door"))]);
        // The setter returns the previous mode: the default is ExpressionPriority, and the second
        // call returns the Override mode set by the first.
        Assert.Equal(InsertPrecedenceMode.ExpressionPriority, an.SetAnnotationInsertPrecedenceMode(InsertPrecedenceMode.OverridePriority));
        Assert.Equal(InsertPrecedenceMode.OverridePriority, an.SetAnnotationInsertPrecedenceMode(InsertPrecedenceMode.ExpressionPriority));
    }

    [Fact]
    public void AnnotationOverridesCompareByTheirValues()
    {
        var a = new AnnotationOverrides { LayerOverride = "Roads", LineweightOverride = 25, ColorExpressionOverride = ":c@t" };
        var b = new AnnotationOverrides { LayerOverride = "Roads", LineweightOverride = 25, ColorExpressionOverride = ":c@t" };
        // Equality, Equals(object) and hash codes all follow the field values, not identity.
        Assert.True(a == b);
        Assert.True(a.Equals((object)b));
        Assert.Equal(a.GetHashCode(), b.GetHashCode());
        b.LinetypeOverride = "Dashed";
        Assert.True(a != b);
        b.Clear();
        // Clear resets every override, leaving a value equal to the default.
        Assert.True(b == default(AnnotationOverrides));
        Assert.False(a.Equals("Roads"));
    }

    [Fact]
    public void HandlersGetEventsOfTheirOwnProjectUntilTheLastIsRemovedOrTheManagerDisposed()
    {
        var b = Drawing(null, null);
        // other listens on the inactive first project, so DMMAP commands typed into the active one
        // never reach it and m stays 0.
        var other = DisplayManager.Create(HostMapApplicationServices.Application.Projects.Cast<ProjectModel>().First());
        var dm = DisplayManager.Create(b);
        int n = 0, m = 0;
        MapAppendedEventHandler h = (s, e) => n++;
        other.MapAppended += (s, e) => m++;
        // Adding h twice and removing it once leaves one subscription, so DMMAP A counts n to 1.
        dm.MapAppended += h; dm.MapAppended += h; dm.MapAppended -= h;
        Host.Type("DMMAP A");
        // The second removal has nothing left to remove and must not throw; DMMAP B is not
        // counted.
        dm.MapAppended -= h; dm.MapAppended -= h;
        Host.Type("DMMAP B");
        Assert.Equal(1, n);
        dm.MapAppended += h;
        Host.Type("DMMAP C");
        // Dispose drops the re-added handler, so DMMAP D leaves n at 2.
        dm.Dispose();
        Host.Type("DMMAP D");
        Assert.Equal(2, n);
        Assert.Equal(0, m);
    }

    [Fact]
    public void FailingEngineStatusesThrowAndWritingMakesSetCurrentFail()
    {
        var p = Drawing();
        var dm = DisplayManager.Create(p);
        Map map = null; StyleLibrary lib = null; Style style = null; var seen = new List<string>();
        dm.MapAppended += (s, e) => map = e.Map;
        dm.CategoryAppended += (s, e) => lib = e.Library;
        dm.StyleAppendedToCategory += (s, e) => style = e.Style;
        dm.MapSetCurrentEnd += (s, e) => seen.Add("end");
        dm.MapSetCurrentFails += (s, e) => seen.Add("fails");
        Host.Type("DMMAP Roads"); Host.Type("DMCATEGORY Lines"); Host.Type("DMSTYLE Lines Thin");
        // Each rejected value or index (zero scale, removing index 1 or moving to index 1 with one
        // category, negative linetype scale) surfaces as InvalidOperationException.
        Assert.Throws<InvalidOperationException>(() => map.SetCurrentScale(0, true));
        Assert.Throws<InvalidOperationException>(() => lib.RemoveAt(1));
        Assert.Throws<InvalidOperationException>(() => lib.Move(0, 1));
        Assert.Throws<InvalidOperationException>(() => ((EntityStyle)style).LinetypeScale = -1);
        var db = Application.DocumentManager.MdiActiveDocument.Database;
        dm.OnBeginWritingToDataStore(db);
        // While writing, set-current reports failure instead of ending; after the writing ends the
        // same command ends normally, giving "fails" then "end".
        Host.Type("DMCURRENT Roads");
        dm.OnEndWritingToDataStore(db);
        Host.Type("DMCURRENT Roads");
        Assert.Equal(new[] { "fails", "end" }, seen);
    }

    [Fact]
    public void MapScaleThresholdsAndCurrentScaleFireTheMapEvents()
    {
        var dm = DisplayManager.Create(Drawing());
        Map map = null;
        dm.MapAppended += (s, e) => map = e.Map;
        Host.Type("DMMAP Roads");
        var seen = new List<string>();
        map.ScaleAdded += (s, e) => seen.Add("added " + e.Scale + " " + e.Copy);
        map.ScaleModified += (s, e) => seen.Add("modified " + e.OldScale + ">" + e.NewScale);
        map.ScaleErased += (s, e) => seen.Add("erased " + e.Scale);
        map.CurrentScaleModified += (s, e) => seen.Add("current " + e.OldScale + ">" + e.NewScale);
        map.UpdateStylizationEnd += (s, e) => seen.Add("stylized");
        // Copy reports its added threshold with Copy true, which tells it apart from a plain add.
        map.AddScaleThreshold(1000, 0);
        map.CopyScaleThreshold(5000, 1000);
        map.ModifyScaleThreshold(5000, 2000);
        // Index 1 is the threshold modified to 2000, so the current scale moves from 0 to 2000.
        map.SetCurrentScaleThresholdIndex(1);
        // A scale of 1500 lies between 1000 and 2000, so the current threshold is 1000.
        map.SetCurrentScale(1500, false);
        Assert.Equal(1000, map.CurrentScaleThreshold);
        map.SetLineTypeScale(3, 1200);
        Assert.Equal(3, map.GetLineTypeScale(1999));
        map.RemoveScaleThreshold(0);
        Assert.Equal(1, map.ScaleThresholdCount);
        // The 1000 threshold was just erased, so copying from it fails.
        Assert.Throws<InvalidOperationException>(() => map.CopyScaleThreshold(7000, 1000));
        map.Requery();
        Assert.True(map.Stylized);
        Assert.Equal(new[] { "added 1000 False", "added 5000 True", "modified 5000>2000", "current 0>2000", "current 2000>1500", "erased 1000", "stylized" }, seen);
    }

    [Fact]
    public void StylesComeAsTheirKindKeepTheirProjectColourAndReferencesAndReportEachChange()
    {
        var p = Drawing();
        var dm = DisplayManager.Create(p);
        var styles = new List<Style>(); var modified = new List<IntPtr>();
        dm.StyleAppendedToCategory += (s, e) => styles.Add(e.Style);
        dm.StyleModified += (s, e) => modified.Add(e.Style.UnmanagedObject);
        Host.Type("DMCATEGORY Areas");
        Host.Type("DMSTYLE Areas Fill hatch");
        Host.Type("DMSTYLE Areas Label Text");
        // The Shape kind yields no StyleAppendedToCategory event, so five styles are collected,
        // not six, and indices 2 to 4 are Default, Raster and Annotation.
        Host.Type("DMSTYLE Areas Odd Shape");
        Host.Type("DMSTYLE Areas Plain Default");
        Host.Type("DMSTYLE Areas Photo Raster");
        Host.Type("DMSTYLE Areas Tag Annotation");
        var hatch = Assert.IsType<StylizationEntityHatchStyle>(styles[0]);
        Assert.IsType<StylizationEntityTextStyle>(styles[1]);
        Assert.Equal(5, styles.Count);
        // Reassigning the same colour still counts as a change, while the rejected default colour
        // below reports nothing.
        hatch.Color = hatch.Color;
        Assert.Throws<InvalidOperationException>(() => hatch.Color = new Autodesk.AutoCAD.Colors.Color());
        Assert.Same(p, hatch.Project);
        // The first IncrementRef returns 1 and leaves the style singly referenced; only the second
        // makes it multiply referenced.
        Assert.Equal(1, hatch.IncrementRef());
        Assert.False(hatch.IsMultiplyReferenced());
        hatch.IncrementRef();
        Assert.True(hatch.IsMultiplyReferenced());
        hatch.Scale = 2;
        ((StylizationEntityTextStyle)styles[1]).Height = 2.5;
        ((DefaultStyle)styles[2]).ClearFade();
        ((RasterStyle)styles[3]).Brightness = 40;
        ((StylizationEntityAnnotationStyle)styles[4]).Rotation = 90;
        // Style 0 appears twice, from the colour and scale changes; reference counting reports no
        // modification.
        Assert.Equal(new[] { 0, 0, 1, 2, 3, 4 }.Select(i => styles[i].UnmanagedObject), modified);
    }

    [Fact]
    public void DeepCloneObjectsCopiesTheDrawingsEntitiesAndFailsOnANullArray()
    {
        Drawing();
        var ms = Host.ActiveDocument.ModelSpace;
        // EntityIds.IdOf turns the created point and lightweight polyline into ObjectIds for
        // cloning.
        var ids = new ObjectIdCollection(new[] { EntityIds.IdOf(ms.AddPoint(new double[3])), EntityIds.IdOf(ms.AddLightWeightPolyline(new double[] { 0, 0, 5, 5 })) });
        int n = ms.Count;
        var mapping = new IdMapping();
        Map.DeepCloneObjects(ref mapping, ids);
        Assert.Equal(n + 2, ms.Count);
        // Clones are appended in input order, so the polyline copy sits at index n + 1.
        Assert.IsType<AcadLWPolyline>(ms.Item(n + 1));
        ids.Add(new ObjectId((IntPtr)(-1)));
        // An id that names no object makes the whole clone fail with this status.
        Assert.Equal("ErrorStatus 3", Assert.Throws<InvalidOperationException>(() => Map.DeepCloneObjects(ref mapping, ids)).Message);
        ids.Dispose();
        // A disposed id collection fails with a different status.
        Assert.Equal("ErrorStatus 2", Assert.Throws<InvalidOperationException>(() => Map.DeepCloneObjects(ref mapping, ids)).Message);
    }
}

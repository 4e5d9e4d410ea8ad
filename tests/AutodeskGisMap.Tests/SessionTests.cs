/*
 * Tests the Map session object from HostMapApplicationServices. It checks that the same wrapper
 * comes back on every access, that the current user matches the process account, and that typed
 * session options round-trip through their property and through the per-kind getters. It also
 * covers option change events, and unloading the Map assembly, which fires UnloadApp and disposes
 * the session, after which the next access gives a new session. Data source counts are read after
 * disconnect and detach.
 */
using System;
using System.Collections.Generic;
using Autodesk.Gis.Map;
using Xunit;

[Collection("Host")]
public class SessionTests
{
    [Fact]
    public void TheSessionIsTheSameObjectEveryTime()
    {
        MapApplication first = HostMapApplicationServices.Application;
        Assert.NotNull(first);
        // Repeated reads return the same managed object and the same native pointer.
        Assert.Same(first, HostMapApplicationServices.Application);
        Assert.Equal(first.UnmanagedObject, HostMapApplicationServices.Application.UnmanagedObject);
    }

    [Fact]
    public void TheCurrentUserIsTheAccountTheSessionRunsUnder()
    {
        Assert.Equal(Environment.UserName, HostMapApplicationServices.Application.GetCurrentUser());
    }

    [Fact]
    public void SessionOptionsKeepWhatIsSet()
    {
        var options = HostMapApplicationServices.Application.Options;
        options.QueryFileDirectory = "queries";
        Assert.Equal("queries", options.QueryFileDirectory);
        Assert.Equal("queries", HostMapApplicationServices.Application.GetStringOptionValue("QueryFileDirectory"));
    }

    [Fact]
    public void SessionOptionsRoundTripPerKindAndUnsetKeysReadAsDefaults()
    {
        var app = HostMapApplicationServices.Application;
        var o = app.Options;
        // A key that was never set reads as 0, an empty string and 0.0 for the three kinds.
        Assert.Equal((0, "", 0.0), (app.GetIntOptionValue("NeverSet"), app.GetStringOptionValue("NeverSet"), app.GetDoubleOptionValue("NeverSet")));
        o.CheckTopologies = true; o.LogMessageLevel = 3; o.DoublePrec = 0.25; o.LogFileName = "map.log";
        Assert.Equal((true, 3, 0.25, "map.log"), (o.CheckTopologies, o.LogMessageLevel, o.DoublePrec, o.LogFileName));
        // LogMessageLevel is stored as an int, so the string getter finds nothing and returns "".
        Assert.Equal("", app.GetStringOptionValue("LogMessageLevel"));
        // Setting CheckClasses is read back as 1 under the key CheckFeatureSources.
        o.CheckClasses = true;
        Assert.Equal(1, app.GetIntOptionValue("CheckFeatureSources"));
    }

    [Fact]
    public void OptionChangesAndUnloadReachTheSessionHandlers()
    {
        var app = HostMapApplicationServices.Application;
        var log = new List<string>();
        IntOptionModifiedEventHandler i = (s, e) => log.Add(e.Name + ":" + e.OldValue + ">" + e.NewValue);
        StringOptionModifiedEventHandler t = (s, e) => log.Add(e.Name + ":" + e.OldValue + ">" + e.NewValue);
        app.IntOptionModified += i; app.StringOptionModified += t;
        // Only these two changes happen while the handlers are attached. The int value goes from 0
        // to 4, and the string value from empty to "m".
        app.Options.NumberofOpenDwgs = 4; app.Options.MapDistUnits = "m";
        app.IntOptionModified -= i; app.StringOptionModified -= t;
        // This change comes after the handlers are removed, so it is not logged.
        app.Options.NumberofOpenDwgs = 5;
        app.UnloadApp += (s, e) => log.Add("unload");
        // Terminating the loaded Map module raises UnloadApp and disposes this session.
        Autodesk.AutoCAD.Host.Load(typeof(MapApplication).Assembly).Terminate();
        Assert.Equal(new[] { "NumberofOpenDwgs:0>4", "MapDistUnits:>m", "unload" }, log);
        Assert.True(app.IsDisposed);
        Assert.NotSame(app, HostMapApplicationServices.Application);
        // The option set before unloading still reads 5 through the new session, so option values
        // outlive the disposed wrapper.
        Assert.Equal(5, HostMapApplicationServices.Application.Options.NumberofOpenDwgs);
    }

    [Fact]
    public void DataSourcesDetachAndDisconnect()
    {
        // The using block disposes the data source object after the checks.
        using (var d = HostMapApplicationServices.Application.DataSources)
        {
            // Disconnecting all and detaching all bring both counts to zero.
            d.DisconnectAllDataSources();
            Assert.Equal(0, d.ConnectedDataSourcesCount);
            d.DetachAllDataSources();
            Assert.Equal(0, d.AttachedDataSourcesCount);
        }
    }
}

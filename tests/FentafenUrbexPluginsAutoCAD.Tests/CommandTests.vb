' The commands the CAD program runs (the start-up itself is in Session).
Public Class CommandTests
    Inherits HostTest
    ''' <summary>
    ''' The shared Session is handed in through the constructor, and its fields hold what was
    ''' recorded around start-up, so these facts only read that record and never rerun the start-up.
    ''' </summary>
    ReadOnly s As Session
    Sub New(s As Session)
        Me.s = s
    End Sub

    ReadOnly Folder As String = IO.Path.GetDirectoryName(GetType(Commands).Assembly.Location)

    <Fact> Sub CenterAndRefreshDoNothingBeforeThePaletteExists()
        Assert.Equal(0, s.PalettesBeforeShow)
        Assert.DoesNotContain("Specify point", s.BeforeShow)
        Assert.DoesNotContain("*Cancel*", s.BeforeShow)
        Assert.Contains("Urbex Viewer Loaded", s.BeforeShow)
    End Sub

    <Fact> Sub InitSetsGdalDataForTheProcessAndReportsIt()
        Assert.Equal(Folder, s.EnvAfterInit)
        Assert.Contains("GDAL_DATA set to " & Folder, s.ShowLog)
    End Sub

    <Fact> Sub ShowReportsGdalDataAndOpensThePaletteOnceThenShowsItAgain()
        Assert.Equal(1, s.PalettesAfterShow)
        ' The expected log line is built from the live GDAL option, so it matches whatever
        ' GDAL_DATA resolves to; the next assert then pins that value to the plug-in's folder.
        Assert.Contains("GDAL_DATA :" & OSGeo.GDAL.Gdal.GetConfigOption("GDAL_DATA", "?") & vbCrLf, s.ShowLog)
        Assert.Equal(Folder, OSGeo.GDAL.Gdal.GetConfigOption("GDAL_DATA", ""))
        ' c keeps the docked control, so the rerun of ShowUrbexViewer below can be shown to reuse
        ' the same palette and control instead of building a second one.
        Dim p = PaletteSet.All(0), c = Dock
        Assert.Equal("Urbex Viewer", p.Name)
        p.Visible = False
        Host.Type("ShowUrbexViewer")
        Assert.True(p.Visible)
        Assert.Equal(1, PaletteSet.All.Count)
        Assert.Same(c, Dock)
        Assert.Equal(1, p.Count)
    End Sub
End Class

' The rules the jobs rest on, related cases together.
Public Class RuleTests
    Inherits HostTest

    ''' <summary>
    ''' Gives a null pen as "ByLayer", meaning the feature follows its layer; otherwise it writes
    ''' the colour and width, such as "255,0,0 w9".
    ''' </summary>
    Shared Function Pen(p As MultiMapFrame.PenStyle) As String
        Return If(p Is Nothing, "ByLayer", p.Color.R & "," & p.Color.G & "," & p.Color.B & " w" & p.Width)
    End Function

    ''' <summary>
    ''' Of layer A's five entities, only the polyline and the two lines starting at -100 are
    ''' expected as features. The point at 1500,1500 and the line from 1100,100 are left out. Layer
    ''' 0 holds only the region and is expected to have none.
    ''' </summary>
    <Fact> Sub OverlaysTakeWhatIsInsideOrCrossesTheTotalExtent()
        DockControlTests.OverlaysOn()
        Dim a = V.Views(1).Layers.Single(Function(l) l.Name = "A")
        Assert.Equal({"100 100 400 150 700 120", "-100 500 100 500", "-100 -50 1100 1050"}, a.Features.Select(Function(f) Xy(f.Points.SelectMany(Function(p) p))))
        Assert.All(a.Features, Sub(f) Assert.Equal("POLYLINE", f.Kind))
        Assert.Empty(V.Views(1).Layers.Single(Function(l) l.Name = "0").Features)
    End Sub

    ''' <summary>
    ''' The appended layer-C line with w=30 supplies the last expected pen, "0,128,255 w10". The two
    ''' point entities come out as POINTS features.
    ''' </summary>
    <Fact> Sub PensComeFromTheLayerOrTheEntitysOwnColourAndWeight()
        Host.Start(Drawing(Base.Append("LINE C w=30 400,400 450,450").ToArray()))
        DockControlTests.OverlaysOn()
        V.LayoutBox.SelectedIndex = 0
        Dim a = V.Views(1).Layers.Single(Function(l) l.Name = "A"), c = V.Views(1).Layers.Single(Function(l) l.Name = "C")
        Assert.Equal("255,0,0 w9", Pen(a.Pens.Single()))
        Assert.Equal("0,128,255 w20", Pen(c.Pens.Single()))
        Assert.All(a.Features, Sub(f) Assert.True(f.ByLayer))
        Assert.Equal({"ByLayer", "255,127,127 w9", "10,200,30 w2", "0,128,255 w10"}, c.Features.Select(Function(f) Pen(f.Pen)))
        Assert.Equal({"500 500", "600 600"}, c.Features.Where(Function(f) f.Kind = "POINTS").Select(Function(f) Xy(f.Points(0))))
    End Sub

    ''' <summary>
    ''' -999 in either coordinate gives no selection, while -998 still selects one.
    ''' </summary>
    <Fact> Sub MinusNineNineNineMeansNoSelectedPoint()
        Assert.Empty(DockControlTests.SelectPoint("-999", "5"))
        Assert.Empty(DockControlTests.SelectPoint("5", "-999"))
        Assert.Single(DockControlTests.SelectPoint("-998", "5"))
    End Sub

    ''' <summary>
    ''' From 800, a zoom centre 29 units away leaves Last unchanged. One 31 units away moves it.
    ''' </summary>
    <Fact> Sub TheViewerStaysWithin30UnitsOfItsLastPoint()
        Host.Type("CenterUrbexViewer 800,900")
        Host.Type("ZOOM 829,900")
        Assert.Equal({800.0, 900.0}, V.Last)
        Host.Type("ZOOM 831,900")
        Assert.Equal({831.0, 900.0}, V.Last)
    End Sub
End Class

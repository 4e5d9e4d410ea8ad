' Each job of DockControl, driven through the viewer's own buttons and fields and the host's command line.
Public Class DockControlTests
    Inherits HostTest

    ''' <summary>
    ''' An entry is added before the refresh, and the command then runs twice. Exactly four methods
    ''' must remain, so each refresh replaces the list instead of appending to it.
    ''' </summary>
    <Fact> Sub RefreshInfoFillsTheSaveMethods()
        V.AddTableInfo("old,entry")
        Host.Type("RefreshUrbexViewerInfo")
        Host.Type("RefreshUrbexViewerInfo")
        Assert.Equal({"<Save as text>", "<Save as dimension>", "<Save as attribute>", "<Save as extrusion (only for heights)>"}, V.TableInfo.Select(Function(t) t.Split(","c)(0)))
        Assert.Equal("<Save as attribute>,Area,Distance,Bearing,Elevation,Height,X,Y", V.TableInfo(2))
    End Sub

    ''' <summary>
    ''' With no point given, the pick is cancelled. No dialog may appear, and V.Last must keep
    ''' 300,400 from the first call.
    ''' </summary>
    <Fact> Sub CenterSendsTheViewerToThePickedPointAndDropsACancelledPick()
        Host.Type("CenterUrbexViewer 300,400")
        Assert.Equal({300.0, 400.0}, V.Last)
        ' The centre of view 1 is the mean of the even corner entries (x) and the odd ones (y) in
        ' its visible extent.
        Assert.Equal(Xy({300.0, 400}), Xy({V.Views(1).Visible.Where(Function(x, i) i Mod 2 = 0).Average(), V.Views(1).Visible.Where(Function(x, i) i Mod 2 = 1).Average()}))
        Assert.Empty(Dialogs(Sub() Host.Type("CenterUrbexViewer")))
        Assert.Contains("Specify point: " & vbLf, Host.History)
        Assert.Equal({300.0, 400.0}, V.Last)
    End Sub

    ''' <summary>
    ''' The refresh makes method indices 0 to 3 select the four save methods, and the queued picks
    ''' answer the point prompts. The click raises the event that KindBox names (Area unless
    ''' changed), and the dialogs it opens are returned and answered in order.
    ''' </summary>
    Shared Function Measure(m As String, method As Integer, opt As String, picks As String(), ParamArray answers As String()) As List(Of String)
        Host.Type("RefreshUrbexViewerInfo")
        Host.Answer(picks)
        ' Setting MethodBox.SelectedIndex refills OptionBox and selects its first sub-option, so
        ' OptionBox.Text has to be set after it.
        V.MeasureBox.Text = m : V.MethodBox.SelectedIndex = method : V.OptionBox.Text = opt
        Return Dialogs(Sub() V.MeasureButton.PerformClick(), answers)
    End Function

    <Fact> Sub SavesTextAndDimensions()
        ' "Yes" answers the confirmation and "7" the text height; the text must land on the picked
        ' 100,200 at z 0.
        Dim d = Measure("12.5", 0, "<Save as text>", {"100,200"}, "Yes", "7")
        Assert.Equal({"Saving measuring 12.5 using method <Save as text> and sub-option <Save as text>", "Default text height in map units:"}, d)
        Dim t = Ents(Of AcadText).Single()
        Assert.Equal({"12.5", "7", "100 200 0"}, {t.TextString, t.Height.ToString(), Xy(t.InsertionPoint)})
        ' A linear dimension takes two end points and a text position, and an angular one takes
        ' four picks. Each must produce one dimension with the measured text, the height answered
        ' and no arrowheads.
        Measure("30", 1, "Linear dimension", {"0,0", "30,0", "15,5"}, "Yes", "5")
        Measure("90", 1, "Angular dimension", {"0,0", "10,0", "0,10", "5,5"}, "Yes", "4")
        Dim a = Ents(Of AcadDimAligned).Single(), g = Ents(Of AcadDimAngular).Single()
        Assert.Equal({"30", "5", "0"}, {a.TextOverride, a.TextHeight.ToString(), a.ArrowheadSize.ToString()})
        Assert.Equal({"90", "4"}, {g.TextOverride, g.TextHeight.ToString()})
        Assert.Contains("0,0 30,0 15,5", a.ToString())
    End Sub

    <Fact> Sub SavesAttributeBlocksAndExtrusions()
        ' The sub-option names both the block and its single attribute tag, and the measure is the
        ' attribute value.
        Measure("42", 2, "Height", {"50,60"}, "Yes", "3")
        Dim b = Ents(Of AcadBlockReference).Single(), att As AcadAttributeReference = b.GetAttributes()(0)
        Assert.Equal({"Height", "50 60 0", "Height", "42"}, {b.Name, Xy(b.InsertionPoint), att.TagString, att.TextString})
        Measure("43", 2, "Height", {"70,80"}, "Yes", "3")
        ' A second height measure adds a second block with its own value and leaves the first
        ' block as it was.
        Assert.Equal({"Height=42", "Height=43"}, Ents(Of AcadBlockReference).Select(Function(r) String.Join(" ", CType(r.GetAttributes(), AcadAttributeReference()).Select(Function(x) x.TagString & "=" & x.TextString))))
        Dim region = Ents(Of AcadRegion).Single(), line = Ents(Of AcadLine)("B")(0)
        ' The region and a line from layer B are picked by handle, and an empty pick ends the
        ' selection. Only the confirmation dialog appears, and the solid's height must equal the
        ' measure 8.
        Assert.Single(Measure("8", 3, "<Save as extrusion (only for heights)>", {region.Handle & " " & line.Handle, ""}, "Yes"))
        Assert.Equal(8.0, Ents(Of Acad3DSolid).Single().Height)
    End Sub

    <Fact> Sub NoneOrNoSaveNothingAndAnErrorIsShown()
        Dim n = Host.ActiveDocument.ModelSpace.Count
        ' "<None>" opens no dialog, and answering "No" stops after the single confirmation; in
        ' both cases model space keeps its count.
        Assert.Empty(Measure("5", 0, "<None>", {}))
        Assert.Single(Measure("5", 0, "<Save as text>", {}, "No"))
        Assert.Equal(n, Host.ActiveDocument.ModelSpace.Count)
        V.KindBox.Text = "Distance"
        Dim d = Measure("5", 0, "<Save as text>", {}, "Yes", "7")
        ' A Distance measure saved as text fails in its handler. The error reaches the user as the
        ' third dialog, after the confirmation and the height prompt, and nothing is added to the
        ' drawing.
        Assert.StartsWith("Exception: buvEvents_DistanceMeasured -2147352567", d(2))
        Assert.Equal(n, Host.ActiveDocument.ModelSpace.Count)
    End Sub

    ''' <summary>
    ''' Each action starts again from the Base drawing. Afterwards, both extent layers must hold
    ''' exactly the outlines the viewer reports, whether the change came from the layout, the mode,
    ''' an oblique image or a pan.
    ''' </summary>
    <Fact> Sub ExtentLayersFollowLayoutModeObliqueAndExtentChanges()
        For Each act As Action In {Sub() V.LayoutBox.SelectedIndex = 1, Sub() V.ModeButton.PerformClick(), Sub() V.ModeButton.PerformClick(),
                                   Sub() V.ObliqueButton.PerformClick(), Sub() V.RightButton.PerformClick(), Sub() V.LeftButton.PerformClick()}
            Host.Start(Drawing(Base))
            act()
            Assert.Equal(Outlines(True), Drawn("FentafenUrbExTotalExtent"))
            Assert.Equal(Outlines(False), Drawn("FentafenUrbExVisibleExtent"))
        Next
        ' This checks the state left by the last action in the loop.
        Assert.Equal(2, Outlines(True).Length)
        Assert.Equal(ACAD_COLOR.acBlue, Layer("FentafenUrbExTotalExtent").color)
        Assert.Equal(ACAD_COLOR.acRed, Layer("FentafenUrbExVisibleExtent").color)
        Assert.Equal(ACAD_COLOR.acByLayer, Ents(Of AcadLWPolyline)("FentafenUrbExTotalExtent")(0).color)
    End Sub

    ''' <summary>
    ''' Turning off "Show visible extents" and then panning must delete that layer and its entities.
    ''' The selected-point layer survives this and goes only once total extents are switched off
    ''' too.
    ''' </summary>
    <Fact> Sub HiddenExtentLayersAreDeletedAndSwitchedOffOnesLeftAlone()
        V.RightButton.PerformClick()
        V.VisibleBox.Checked = False
        V.LeftButton.PerformClick()
        Assert.Null(Layer("FentafenUrbExVisibleExtent"))
        Assert.Empty(Ents(Of AcadEntity)("FentafenUrbExVisibleExtent"))
        Assert.NotNull(Layer("FentafenUrbExSelectedPoint"))
        V.TotalBox.Checked = False
        V.RightButton.PerformClick()
        Assert.Null(Layer("FentafenUrbExSelectedPoint"))
        V.TotalBox.Checked = True : V.VisibleBox.Checked = True
        V.LeftButton.PerformClick()
        Dim before = Drawn("FentafenUrbExTotalExtent")
        ' A layer the user switched off keeps its old outline across a pan, even though the
        ' outline has moved, while the visible-extent layer still updates.
        Layer("FentafenUrbExTotalExtent").LayerOn = False
        V.RightButton.PerformClick()
        Assert.Equal(before, Drawn("FentafenUrbExTotalExtent"))
        Assert.Equal(Outlines(False), Drawn("FentafenUrbExVisibleExtent"))
        Assert.NotEqual(Outlines(True), before)
    End Sub

    Shared Function SelectPoint(x As String, y As String) As AcadPoint()
        V.PointXBox.Text = x : V.PointYBox.Text = y
        V.SelectButton.PerformClick()
        Return Ents(Of AcadPoint)("FentafenUrbExSelectedPoint")
    End Function

    Shared Function Pts(d As AcadDocument) As String()
        Return Ents(Of AcadPoint)("FentafenUrbExSelectedPoint", d).Select(Function(p) Xy(p.Coordinates)).ToArray()
    End Function

    <Fact> Sub ANewSelectedPointIsDrawnTheSameOneChangesNothing()
        Dim p = SelectPoint("123.5", "456").Single()
        Assert.Equal("123.5 456 0", Xy(p.Coordinates))
        Assert.Equal(2, Host.ActiveDocument.GetVariable("PDMODE"))
        ' Selecting the same coordinates again keeps the same point entity, and a changed Y
        ' replaces it, so exactly one point remains each time.
        Assert.Same(p, SelectPoint("123.5", "456").Single())
        Assert.NotSame(p, SelectPoint("123.5", "457").Single())
    End Sub

    Shared Sub OverlaysOn()
        ' Layout index 1 activates views 1 and 2 in the stub. Both are centred on 500,500 before
        ' overlays are allowed.
        V.LayoutBox.SelectedIndex = 1
        Host.Type("CenterUrbexViewer 500,500")
        V.OverlaysBox.Checked = True
    End Sub

    <Fact> Sub OverlaysShowTheDrawingsVisibleLayersUntilTurnedOff()
        OverlaysOn()
        For i = 1 To 2
            Assert.Equal({"C", "A", "0"}, V.Views(i).Layers.Select(Function(l) l.Name))
        Next
        ' In the stub view 1 is a mosaic and view 2 is discrete. Here view 1's layers are each
        ' drawn once, and view 2's layers are each transformed once.
        Assert.All(V.Views(1).Layers, Sub(l) Assert.Equal({1, 0}, {l.Drawn, l.Transformed}))
        Assert.All(V.Views(2).Layers, Sub(l) Assert.Equal({0, 1}, {l.Drawn, l.Transformed}))
        Assert.Equal(3, V.Views(2).Layers(0).Features.Count)
        ' Withdrawing permission must empty the layer lists of both views.
        V.OverlaysBox.Checked = False
        Assert.Empty(V.Views(1).Layers)
        Assert.Empty(V.Views(2).Layers)
    End Sub

    <Fact> Sub DrawingFollowsASynchronizedViewer()
        V.RightButton.PerformClick()
        ' A pan to the right must move the drawing's VIEWCTR to the viewer's new centre and set
        ' VIEWSIZE to 777.
        Assert.Equal(Xy({V.Last(0), V.Last(1), 0}), Xy(Host.ActiveDocument.GetVariable("VIEWCTR")))
        Assert.Equal(777.0, Host.ActiveDocument.GetVariable("VIEWSIZE"))
        Dim c = Host.ActiveDocument.GetVariable("VIEWCTR")
        V.MapAtViewBox.Checked = False
        V.LeftButton.PerformClick()
        ' First with map centring off, then with view 1 unsynchronised, a pan must leave VIEWCTR
        ' where it was.
        V.MapAtViewBox.Checked = True : V.SyncBox.Checked = False
        V.LeftButton.PerformClick()
        Assert.Equal(c, Host.ActiveDocument.GetVariable("VIEWCTR"))
    End Sub

    <Fact> Sub ViewerFollowsTheDrawingAfterZoomOrPan()
        Host.Type("ZOOM 800,900")
        Assert.Equal({800.0, 900.0}, V.Last)
        Host.Answer("100,50")
        Host.Type("PAN 0,0")
        ' The pan from 100,50 to 0,0 shifts by -100,-50, so the centre goes from 800,900 to
        ' 700,850.
        Assert.Equal({700.0, 850.0}, V.Last)
        V.ViewAtMapBox.Checked = False
        ' With "Center view at map" off, a zoom leaves the viewer's last coordinate unchanged.
        Host.Type("ZOOM 100,100")
        Assert.Equal({700.0, 850.0}, V.Last)
    End Sub

    <Fact> Sub FollowsTheActiveDrawingAndLetsAClosedOneGo()
        Dim d1 = Host.ActiveDocument
        Host.Type("OPEN " & Drawing(Base))
        Dim d2 = Host.ActiveDocument
        Assert.NotSame(d1, d2)
        Dim before = Pts(d1)
        ' The selected point goes only to the active drawing, d2. After CLOSE, d1 is active again
        ' and receives the next point, while d2's point stays where it was.
        SelectPoint("11", "22")
        Assert.Equal({"11 22 0"}, Pts(d2))
        Assert.Equal(before, Pts(d1))
        Host.Type("CLOSE")
        Assert.Same(d1, Host.ActiveDocument)
        SelectPoint("33", "44")
        Assert.Equal({"33 44 0"}, Pts(d1))
        Assert.Equal({"11 22 0"}, Pts(d2))
    End Sub
End Class

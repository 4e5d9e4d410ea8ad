' Stand-in for the outside image-viewer control Fentafen.Urbex.Controls.Ext.MultiMapFrame: five views with overlays, and a panel whose actions raise its events.
Namespace Fentafen.Urbex.Controls.Ext

Public Class MultiMapFrame
    Inherits UserControl

    Public Class PenStyle
        Public Color As Drawing.Color, Width As Integer, Style As String
        Public Sub New(r As Integer, g As Integer, b As Integer, a As Integer, dashCap As String, dashOffset As Single, dashStyle As String, startCap As String, endCap As String, lineJoin As String, width As Integer)
            Color = Drawing.Color.FromArgb(a, r, g, b)
            Me.Width = width
            Style = String.Join(",", dashCap, dashOffset, dashStyle, startCap, endCap, lineJoin)
        End Sub
    End Class

    Public Class Feature
        Public Kind As String, Points As Double()(), ByLayer As Boolean, Pen As PenStyle
    End Class

    Public Class VectorLayer
        Public Name As String, Visible As Boolean, Drawn, Transformed As Integer
        Public ReadOnly Features As New List(Of Feature), Pens As New List(Of PenStyle), Symbols As New List(Of Object), Brushes As New List(Of Object)
    End Class

    ' Extents hold the corners as ULx, ULy, URx, URy, LRx, LRy, LLx, LLy.
    Public Class View
        Public Active, Synchronized As Boolean, Type, Mode, ObliqueId As String, Total, Visible As Double(), Repaints, Redraws As Integer
        Public ReadOnly Layers As New List(Of VectorLayer)
    End Class

    Public Delegate Sub MeasuredHandler(measure As Double, tablename As String, fieldname As String)
    Public Event AreaMeasured As MeasuredHandler
    Public Event BearingMeasured As MeasuredHandler
    Public Event DistanceMeasured As MeasuredHandler
    Public Event ElevationMeasured As MeasuredHandler
    Public Event HeightMeasured As MeasuredHandler
    Public Event LocationXMeasured As MeasuredHandler
    Public Event LocationYMeasured As MeasuredHandler
    Public Event LayoutChanged(layout As String)
    Public Event ModeChanged(mode As String, viewIndex As Integer)
    Public Event ObliqueLoaded(id As String, width As Integer, height As Integer, ULx As Double, ULy As Double, URx As Double, URy As Double, LLx As Double, LLy As Double, LRx As Double, LRy As Double, viewIndex As Integer)
    Public Event OverlaysPermissionChanged(accept As Boolean)
    Public Event SelectedPointChanged(X As Double, Y As Double)
    Public Event ExtentChanged(ULx As Double, ULy As Double, URx As Double, URy As Double, LRx As Double, LRy As Double, LLx As Double, LLy As Double, X As Double, Y As Double, viewIndex As Integer)
    Public Event ReloadOverlaysClicked()

    Public ReadOnly Views(5) As View, TableInfo As New List(Of String), Vertexes As New List(Of Double()), Last(1) As Double, Selected(1) As Double
    Public FeaturePen As PenStyle

    Public ReadOnly TitleLabel As New Label With {.AutoSize = True}, ViewBox As New NumericUpDown With {.Minimum = 1, .Maximum = 5, .Width = 40}
    Public ReadOnly ActiveBox As CheckBox = Check("Active"), DiscreteBox As CheckBox = Check("DISCRETE"), SyncBox As CheckBox = Check("Synchronized")
    Public ReadOnly VisibleBox As CheckBox = Check("Show visible extents", True), TotalBox As CheckBox = Check("Show total extents", True)
    Public ReadOnly MapAtViewBox As CheckBox = Check("Center map at view", True), ViewAtMapBox As CheckBox = Check("Center view at map", True), OverlaysBox As CheckBox = Check("Allow overlays")
    Public ReadOnly LayoutBox As New ComboBox, ModeButton As Button = Btn("Mode"), LeftButton As Button = Btn("<"), RightButton As Button = Btn(">"), UpButton As Button = Btn("^"), DownButton As Button = Btn("v"), InButton As Button = Btn("+"), OutButton As Button = Btn("-")
    Public ReadOnly MeasureBox As New TextBox With {.Text = "0"}, KindBox As New ComboBox, MethodBox As New ComboBox, OptionBox As New ComboBox, MeasureButton As Button = Btn("Measure")
    Public ReadOnly IdBox As New TextBox, ObliqueButton As Button = Btn("Load oblique"), PointXBox As New TextBox With {.Text = "0"}, PointYBox As New TextBox With {.Text = "0"}, SelectButton As Button = Btn("Select point")
    Public ReadOnly ReloadButton As Button = Btn("Reload overlays"), Picture As New Panel With {.Size = New Drawing.Size(180, 120), .BorderStyle = BorderStyle.FixedSingle}

    Public Sub New()
        For i = 1 To 5
            Views(i) = New View With {.Active = i = 1, .Synchronized = True, .Type = If(i Mod 2 = 0, "DISCRETE", "MOSAIC"), .Mode = "PAN",
                .Total = Rect((i - 1) * 1000, 0, i * 1000, 1000), .Visible = Rect((i - 1) * 1000 + 250, 250, i * 1000 - 250, 750)}
        Next
        Last(0) = 500 : Last(1) = 500
        KindBox.Items.AddRange({"Area", "Bearing", "Distance", "Elevation", "Height", "X", "Y"})
        KindBox.SelectedIndex = 0
        LayoutBox.Items.AddRange({"1", "2", "3", "4", "5"})
        LayoutBox.SelectedIndex = 0
        Dim flow As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True}
        flow.Controls.AddRange({TitleLabel, ViewBox, ActiveBox, DiscreteBox, SyncBox, ModeButton, LeftButton, RightButton, UpButton, DownButton, InButton, OutButton, IdBox, ObliqueButton,
            LayoutBox, VisibleBox, TotalBox, MapAtViewBox, ViewAtMapBox, OverlaysBox, ReloadButton, MeasureBox, KindBox, MethodBox, OptionBox, MeasureButton, PointXBox, PointYBox, SelectButton, Picture})
        Controls.Add(flow)
        ShowView()

        AddHandler ViewBox.ValueChanged, Sub() ShowView()
        AddHandler ActiveBox.CheckedChanged, Sub() Views(Cur).Active = ActiveBox.Checked
        AddHandler DiscreteBox.CheckedChanged, Sub() Views(Cur).Type = If(DiscreteBox.Checked, "DISCRETE", "MOSAIC")
        AddHandler SyncBox.CheckedChanged, Sub() Views(Cur).Synchronized = SyncBox.Checked
        AddHandler OverlaysBox.CheckedChanged, Sub() RaiseEvent OverlaysPermissionChanged(OverlaysBox.Checked)
        AddHandler ReloadButton.Click, Sub() RaiseEvent ReloadOverlaysClicked()
        AddHandler MethodBox.SelectedIndexChanged, Sub()
                                                       OptionBox.Items.Clear()
                                                       OptionBox.Items.AddRange(TableInfo(MethodBox.SelectedIndex).Split(","c).Skip(1).ToArray())
                                                       If OptionBox.Items.Count > 0 Then OptionBox.SelectedIndex = 0
                                                   End Sub
        AddHandler MeasureButton.Click, Sub() Measure(Val(MeasureBox.Text), MethodBox.Text, OptionBox.Text)
        ' The layout shows views 1 to n; the rest become inactive.
        AddHandler LayoutBox.SelectedIndexChanged, Sub()
                                                       For i = 1 To 5
                                                           Views(i).Active = i <= LayoutBox.SelectedIndex + 1
                                                       Next
                                                       ShowView()
                                                       RaiseEvent LayoutChanged(LayoutBox.Text)
                                                   End Sub
        AddHandler ModeButton.Click, Sub()
                                         DiscreteBox.Checked = Not DiscreteBox.Checked
                                         RaiseEvent ModeChanged(Views(Cur).Type, Cur)
                                     End Sub
        AddHandler ObliqueButton.Click, Sub()
                                            Dim v = Views(Cur), t = v.Total
                                            v.ObliqueId = IdBox.Text
                                            RaiseEvent ObliqueLoaded(IdBox.Text, CInt(Math.Abs(t(2) - t(0))), CInt(Math.Abs(t(1) - t(7))), t(0), t(1), t(2), t(3), t(6), t(7), t(4), t(5), Cur)
                                        End Sub
        AddHandler SelectButton.Click, Sub()
                                           Selected(0) = Val(PointXBox.Text) : Selected(1) = Val(PointYBox.Text)
                                           RaiseEvent SelectedPointChanged(Selected(0), Selected(1))
                                       End Sub
        AddHandler LeftButton.Click, Sub() PanZoom(-1, 0, 1)
        AddHandler RightButton.Click, Sub() PanZoom(1, 0, 1)
        AddHandler UpButton.Click, Sub() PanZoom(0, 1, 1)
        AddHandler DownButton.Click, Sub() PanZoom(0, -1, 1)
        AddHandler InButton.Click, Sub() PanZoom(0, 0, 0.5)
        AddHandler OutButton.Click, Sub() PanZoom(0, 0, 2)
        AddHandler Picture.Paint, AddressOf PaintView
    End Sub

    Private Shared Function Check(text As String, Optional value As Boolean = False) As CheckBox
        Return New CheckBox With {.Text = text, .Checked = value, .AutoSize = True}
    End Function

    Private Shared Function Btn(text As String) As Button
        Return New Button With {.Text = text, .AutoSize = True}
    End Function

    Private Shared Function Rect(x0 As Double, y0 As Double, x1 As Double, y1 As Double) As Double()
        Return {x0, y1, x1, y1, x1, y0, x0, y0}
    End Function

    Private Shared Function Centre(e As Double()) As Double()
        Return {(e(0) + e(2) + e(4) + e(6)) / 4, (e(1) + e(3) + e(5) + e(7)) / 4}
    End Function

    ' Scales the corners by k about (cx, cy), then moves them by (dx, dy).
    Private Shared Sub Shift(e As Double(), cx As Double, cy As Double, k As Double, dx As Double, dy As Double)
        For j = 0 To 7 Step 2
            e(j) = cx + (e(j) - cx) * k + dx
            e(j + 1) = cy + (e(j + 1) - cy) * k + dy
        Next
    End Sub

    Private ReadOnly Property Cur As Integer
        Get
            Return CInt(ViewBox.Value)
        End Get
    End Property

    Private Sub ShowView()
        Dim v = Views(Cur)
        ActiveBox.Checked = v.Active : DiscreteBox.Checked = v.Type = "DISCRETE" : SyncBox.Checked = v.Synchronized
        Picture.Invalidate()
    End Sub

    Private Sub Measure(m As Double, table As String, field As String)
        Select Case KindBox.Text
            Case "Area" : RaiseEvent AreaMeasured(m, table, field)
            Case "Bearing" : RaiseEvent BearingMeasured(m, table, field)
            Case "Distance" : RaiseEvent DistanceMeasured(m, table, field)
            Case "Elevation" : RaiseEvent ElevationMeasured(m, table, field)
            Case "Height" : RaiseEvent HeightMeasured(m, table, field)
            Case "X" : RaiseEvent LocationXMeasured(m, table, field)
            Case "Y" : RaiseEvent LocationYMeasured(m, table, field)
        End Select
    End Sub

    ' Pans a quarter of the visible extent or zooms by k; a mosaic's loaded (total) extent follows, a discrete image's stays.
    Private Sub PanZoom(sx As Integer, sy As Integer, k As Double)
        Dim v = Views(Cur), c = Centre(v.Visible)
        Dim dx = sx * (v.Visible(2) - v.Visible(0)) / 4, dy = sy * (v.Visible(1) - v.Visible(7)) / 4
        Shift(v.Visible, c(0), c(1), k, dx, dy)
        If v.Type = "MOSAIC" Then Shift(v.Total, c(0), c(1), k, dx, dy)
        RaiseExtent(Cur)
    End Sub

    Private Sub RaiseExtent(i As Integer)
        Dim e = Views(i).Visible, c = Centre(e)
        Last(0) = c(0) : Last(1) = c(1)
        Picture.Invalidate()
        RaiseEvent ExtentChanged(e(0), e(1), e(2), e(3), e(4), e(5), e(6), e(7), c(0), c(1), i)
    End Sub

    Private Iterator Function ViewsOf(viewIndex As Integer, activeOnly As Boolean) As IEnumerable(Of View)
        For i = 1 To 5
            If (viewIndex = 0 OrElse viewIndex = i) AndAlso (Views(i).Active OrElse Not activeOnly) Then Yield Views(i)
        Next
    End Function

    Private Function LayersOf(name As String, viewIndex As Integer) As List(Of VectorLayer)
        ' A layer the view does not hold takes nothing: its features and styles are dropped.
        Return ViewsOf(viewIndex, False).SelectMany(Function(v) v.Layers).Where(Function(l) l.Name = name).ToList()
    End Function

    Private Sub Dirty(redraw As Boolean)
        If redraw Then Picture.Invalidate()
    End Sub

    Public Sub SetProductNameAndVersion(name As String, version As String)
        TitleLabel.Text = name & " " & version
    End Sub

    Public Sub RemoveAllTableInfo()
        TableInfo.Clear()
        MethodBox.Items.Clear() : OptionBox.Items.Clear()
    End Sub

    ' Each entry is the save method followed by its sub-options, comma separated.
    Public Sub AddTableInfo(info As String)
        TableInfo.Add(info)
        MethodBox.Items.Add(info.Split(","c)(0))
        If MethodBox.SelectedIndex < 0 Then MethodBox.SelectedIndex = 0
    End Sub

    Public Function IsViewActive(i As Integer) As Boolean
        Return Views(i).Active
    End Function

    Public Function GetViewType(i As Integer) As String
        Return Views(i).Type
    End Function

    Public Function IsViewSynchronized(i As Integer) As Boolean
        Return Views(i).Synchronized
    End Function

    Public Function GetTotalULx(i As Integer) As Double
        Return Views(i).Total(0)
    End Function

    Public Function GetTotalULy(i As Integer) As Double
        Return Views(i).Total(1)
    End Function

    Public Function GetTotalURx(i As Integer) As Double
        Return Views(i).Total(2)
    End Function

    Public Function GetTotalURy(i As Integer) As Double
        Return Views(i).Total(3)
    End Function

    Public Function GetTotalLRx(i As Integer) As Double
        Return Views(i).Total(4)
    End Function

    Public Function GetTotalLRy(i As Integer) As Double
        Return Views(i).Total(5)
    End Function

    Public Function GetTotalLLx(i As Integer) As Double
        Return Views(i).Total(6)
    End Function

    Public Function GetTotalLLy(i As Integer) As Double
        Return Views(i).Total(7)
    End Function

    Public Function GetVisibleULx(i As Integer) As Double
        Return Views(i).Visible(0)
    End Function

    Public Function GetVisibleULy(i As Integer) As Double
        Return Views(i).Visible(1)
    End Function

    Public Function GetVisibleURx(i As Integer) As Double
        Return Views(i).Visible(2)
    End Function

    Public Function GetVisibleURy(i As Integer) As Double
        Return Views(i).Visible(3)
    End Function

    Public Function GetVisibleLRx(i As Integer) As Double
        Return Views(i).Visible(4)
    End Function

    Public Function GetVisibleLRy(i As Integer) As Double
        Return Views(i).Visible(5)
    End Function

    Public Function GetVisibleLLx(i As Integer) As Double
        Return Views(i).Visible(6)
    End Function

    Public Function GetVisibleLLy(i As Integer) As Double
        Return Views(i).Visible(7)
    End Function

    Public ReadOnly Property ShowVisibleExtents As Boolean
        Get
            Return VisibleBox.Checked
        End Get
    End Property

    Public ReadOnly Property ShowTotalExtents As Boolean
        Get
            Return TotalBox.Checked
        End Get
    End Property

    Public ReadOnly Property CenterMapAtView As Boolean
        Get
            Return MapAtViewBox.Checked
        End Get
    End Property

    Public ReadOnly Property CenterViewAtMap As Boolean
        Get
            Return ViewAtMapBox.Checked
        End Get
    End Property

    Public Function IsNearToLastCoord(x As Double, y As Double, tolerance As Double) As Boolean
        Return Math.Sqrt((x - Last(0)) ^ 2 + (y - Last(1)) ^ 2) <= tolerance
    End Function

    ' Centres each active view's extents on (x, y), keeping their size.
    Public Sub GoToCoord(x As Double, y As Double)
        For i = 1 To 5
            If Views(i).Active Then
                For Each e In {Views(i).Visible, Views(i).Total}
                    Dim c = Centre(e)
                    Shift(e, 0, 0, 1, x - c(0), y - c(1))
                Next
                RaiseExtent(i)
            End If
        Next
        Last(0) = x : Last(1) = y
    End Sub

    Public Sub RemoveLayers(viewIndex As Integer, activeViews As Boolean, vectorLayers As Boolean, redraw As Boolean)
        If vectorLayers Then
            For Each v In ViewsOf(viewIndex, activeViews)
                v.Layers.Clear()
            Next
        End If
        Dirty(redraw)
    End Sub

    Public Sub AddVectorLayer(name As String, viewIndex As Integer, activeViews As Boolean, hidden As Boolean, redraw As Boolean)
        For Each v In ViewsOf(viewIndex, activeViews)
            v.Layers.RemoveAll(Function(l) l.Name = name)
            v.Layers.Add(New VectorLayer With {.Name = name, .Visible = Not hidden})
        Next
        Dirty(redraw)
    End Sub

    Public Sub RemoveAllFeatures(name As String, viewIndex As Integer, redraw As Boolean)
        LayersOf(name, viewIndex).ForEach(Sub(l) l.Features.Clear())
        Dirty(redraw)
    End Sub

    Public Sub ClearSymbolsInLayerStyle(name As String, viewIndex As Integer, redraw As Boolean)
        LayersOf(name, viewIndex).ForEach(Sub(l) l.Symbols.Clear())
        Dirty(redraw)
    End Sub

    Public Sub ClearPensInLayerStyle(name As String, viewIndex As Integer, redraw As Boolean)
        LayersOf(name, viewIndex).ForEach(Sub(l) l.Pens.Clear())
        Dirty(redraw)
    End Sub

    Public Sub ClearBrushesInLayerStyle(name As String, viewIndex As Integer, redraw As Boolean)
        LayersOf(name, viewIndex).ForEach(Sub(l) l.Brushes.Clear())
        Dirty(redraw)
    End Sub

    Public Sub AddPenInLayerStyle(name As String, viewIndex As Integer, redraw As Boolean, r As Integer, g As Integer, b As Integer, a As Integer, dashCap As String, dashOffset As Single, dashStyle As String, startCap As String, endCap As String, lineJoin As String, width As Integer)
        Dim p As New PenStyle(r, g, b, a, dashCap, dashOffset, dashStyle, startCap, endCap, lineJoin, width)
        LayersOf(name, viewIndex).ForEach(Sub(l) l.Pens.Add(p))
        Dirty(redraw)
    End Sub

    ' The feature pen is given to each feature added after it that is not ByLayer.
    Public Sub AddPenInFeatureStyle(r As Integer, g As Integer, b As Integer, a As Integer, dashCap As String, dashOffset As Single, dashStyle As String, startCap As String, endCap As String, lineJoin As String, width As Integer)
        FeaturePen = New PenStyle(r, g, b, a, dashCap, dashOffset, dashStyle, startCap, endCap, lineJoin, width)
    End Sub

    Public Sub StartAddingVertexes()
        Vertexes.Clear()
    End Sub

    Public Sub AddVertex(x As Double, y As Double)
        Vertexes.Add({x, y})
    End Sub

    Public Sub AddPolylineFromVertexes(name As String, viewIndex As Integer, redraw As Boolean, byLayer As Boolean)
        AddFeature("POLYLINE", name, viewIndex, redraw, byLayer)
    End Sub

    Public Sub AddPointsFromVertexes(name As String, viewIndex As Integer, redraw As Boolean, byLayer As Boolean)
        AddFeature("POINTS", name, viewIndex, redraw, byLayer)
    End Sub

    Private Sub AddFeature(kind As String, name As String, viewIndex As Integer, redraw As Boolean, byLayer As Boolean)
        For Each l In LayersOf(name, viewIndex)
            l.Features.Add(New Feature With {.Kind = kind, .Points = Vertexes.ToArray(), .ByLayer = byLayer, .Pen = If(byLayer, Nothing, FeaturePen)})
        Next
        Dirty(redraw)
    End Sub

    Public Sub TransformFeatures(name As String, viewIndex As Integer, redraw As Boolean)
        LayersOf(name, viewIndex).ForEach(Sub(l) l.Transformed += 1)
        Dirty(redraw)
    End Sub

    Public Sub DrawLayer(name As String, viewIndex As Integer, redraw As Boolean)
        LayersOf(name, viewIndex).ForEach(Sub(l) l.Drawn += 1)
        Dirty(redraw)
    End Sub

    Public Sub RepaintViewer(i As Integer)
        Views(i).Repaints += 1
        Picture.Invalidate()
    End Sub

    Public Sub RedrawViewer(i As Integer)
        Views(i).Redraws += 1
        Picture.Invalidate()
    End Sub

    ' Draws the chosen view: total extent blue, visible extent red, the features of its shown layers.
    Private Sub PaintView(sender As Object, e As PaintEventArgs)
        Dim v = Views(Cur), t = v.Total, xs = {t(0), t(2), t(4), t(6)}, ys = {t(1), t(3), t(5), t(7)}
        Dim s = Math.Min(Picture.Width / (xs.Max - xs.Min + 1), Picture.Height / (ys.Max - ys.Min + 1))
        Dim P = Function(q As Double()) New Drawing.PointF(CSng((q(0) - xs.Min) * s), CSng(Picture.Height - (q(1) - ys.Min) * s))
        Dim Corners = Function(q As Double()) Enumerable.Range(0, 4).Select(Function(j) P({q(2 * j), q(2 * j + 1)})).ToArray()
        e.Graphics.DrawPolygon(Drawing.Pens.Blue, Corners(t))
        e.Graphics.DrawPolygon(Drawing.Pens.Red, Corners(v.Visible))
        For Each f In v.Layers.Where(Function(l) l.Visible).SelectMany(Function(l) l.Features)
            Dim pts = f.Points.Select(P).ToArray()
            If f.Kind = "POLYLINE" AndAlso pts.Length > 1 Then e.Graphics.DrawLines(Drawing.Pens.Black, pts) Else Array.ForEach(pts, Sub(q) e.Graphics.FillRectangle(Drawing.Brushes.Black, q.X - 1, q.Y - 1, 3, 3))
        Next
    End Sub

End Class
End Namespace

' Hosts a viewer control docked beside the AutoCAD drawing and keeps the two in step in both
' directions. Viewer events refresh per-view outline bounds, redraw them on three dedicated
' drawing layers, and, when overlays are allowed, copy lines, points and lightweight polylines
' from visible AutoCAD layers into the viewer, with pens derived from their colour and lineweight.
' In the other direction, ZOOM and PAN commands move the viewer to the drawing's view centre, and
' viewer measurements are written into the drawing as text, a dimension, an attribute block or
' extruded solids. AutoCAD is reached through the cached COM document in doc, which
' SetActiveDocument fills lazily and the document-manager handlers rebind or clear; most methods
' return quietly while it is Nothing. Helpers re-raise errors under their own name, and the event
' handlers catch them and show a message box.
Imports Autodesk
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime

Namespace Fentafen.Urbex.Plugins.AutoCAD

Partial Public Class DockControl

    ''' <summary>
    ''' One slot per viewer view: view index i, from 1 to 5, is stored at i - 1, so elements 0 to 4
    ''' cover views 1 to 5. A Nothing slot or an uninitialized Bound is skipped when the outline
    ''' layer is drawn.
    ''' </summary>
    Dim VisibleExtents(4) As Bound
    ''' <summary>
    ''' Same layout as VisibleExtents, but filled from the viewer's total-extent corners and drawn
    ''' on its own layer.
    ''' </summary>
    Dim TotalExtents(4) As Bound

    ''' <summary>
    ''' Last selected coordinates reported by the viewer; -999 in both, set at load, means no point
    ''' yet and keeps the point layer empty.
    ''' </summary>
    Dim selectedx As Double
    Dim selectedy As Double

    Dim table As String = ""

    'AutoCAD variables
    Dim selectionCount As Integer
    Dim currentTextHeight As Double

    Dim acadApp As Autodesk.AutoCAD.Interop.AcadApplication
    ''' <summary>
    ''' Cached COM document used by every AutoCAD call here. SetActiveDocument fills it only while
    ''' it is Nothing, so it changes only through the activation and destroy handlers or after being
    ''' cleared.
    ''' </summary>
    Dim doc As Autodesk.AutoCAD.Interop.AcadDocument

    ''' <summary>
    ''' Set only by the overlay-permission event and reset to False on load; while False, no drawing
    ''' layers or features are pushed into the viewer.
    ''' </summary>
    Dim overlays As Boolean

    Dim aColors As AcadColors

    ''' <summary>
    ''' Values are the AutoCAD layer names copied into the viewer, keyed by fresh GUID strings. The
    ''' dictionary is rebuilt before every overlay reload, and its insertion order decides the order
    ''' in which layers are added.
    ''' </summary>
    Dim layernames As System.Collections.Specialized.OrderedDictionary


    'AutoCAD events
    Public WithEvents DocEvents As Autodesk.AutoCAD.Interop.AcadDocument

    ''' <summary>
    ''' The viewer is created and docked after InitializeComponent and before ReLoadForm, because
    ''' Form_Load calls into the viewer and would fail on a Nothing field.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        UrbexViewer1 = New Global.Fentafen.Urbex.Controls.Ext.MultiMapFrame()

        Me.SuspendLayout()

        UrbexViewer1.Name = "UrbexViewer1"
        UrbexViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Controls.Add(Me.UrbexViewer1)
        Me.ResumeLayout(False)

        ReLoadForm(False)

    End Sub

    ''' <summary>
    ''' Reruns Form_Load, which resets the outlines, the selection and the overlay flag, and
    ''' registers the document-manager handlers.
    ''' </summary>
    Public Sub ReLoadForm(ByVal addEvents As Boolean)
        Form_Load()
    End Sub

    ''' <summary>
    ''' Lets the user pick a drawing point and moves the viewer to it through SearchImage. Errors
    ''' numbered -2147352567 are dropped silently; any other error is shown.
    ''' </summary>
    Public Sub CenterViewer()
        On Error GoTo Err_Handler
        SearchImage()
        Exit Sub
Err_Handler:
        If Err.Number <> -2147352567 Then
            System.Windows.Forms.MessageBox.Show("Exception: CenterViewer " & Err.Number & ", " & Err.Description & ", " & Err.Source, System.Windows.Forms.Application.ProductName)
        End If
    End Sub

    ''' <summary>
    ''' Each entry lists a save method first and its sub-options after it, separated by commas.
    ''' SaveMeasurement tests the same literal method names, so changing a label here needs the
    ''' matching change there.
    ''' </summary>
    Public Sub SetTableInfo()

        On Error GoTo Err_Handler

        UrbexViewer1.RemoveAllTableInfo()
        UrbexViewer1.AddTableInfo("<Save as text>,<Save as text>")
        UrbexViewer1.AddTableInfo("<Save as dimension>,Linear dimension,Angular dimension")
        UrbexViewer1.AddTableInfo("<Save as attribute>,Area,Distance,Bearing,Elevation,Height,X,Y")
        UrbexViewer1.AddTableInfo("<Save as extrusion (only for heights)>,<Save as extrusion (only for heights)>")

        Exit Sub
Err_Handler:
        If Err.Number Then
            Err.Raise(Err.Number, "SetTableInfo", Err.Description)
        End If
    End Sub

    ''' <summary>
    ''' All seven measurement handlers, from area through the Y location, pass the value and the
    ''' chosen method and sub-option to SaveMeasurement unchanged; an error raised there is shown
    ''' here in a message box.
    ''' </summary>
    Private Sub buvEvents_AreaMeasured(ByVal measure As Double, ByVal tablename As String, ByVal fieldname As String) Handles UrbexViewer1.AreaMeasured
        On Error GoTo Err_Handler

        SaveMeasurement(measure, tablename, fieldname)

        Exit Sub
Err_Handler:
        System.Windows.Forms.MessageBox.Show("Exception: buvEvents_AreaMeasured " & Err.Number & ", " & Err.Description & ", " & Err.Source, System.Windows.Forms.Application.ProductName)
    End Sub

    Private Sub buvEvents_BearingMeasured(ByVal measure As Double, ByVal tablename As String, ByVal fieldname As String) Handles UrbexViewer1.BearingMeasured
        On Error GoTo Err_Handler

        SaveMeasurement(measure, tablename, fieldname)

        Exit Sub
Err_Handler:
        System.Windows.Forms.MessageBox.Show("Exception: buvEvents_BearingMeasured " & Err.Number & ", " & Err.Description & ", " & Err.Source, System.Windows.Forms.Application.ProductName)
    End Sub

    Private Sub buvEvents_DistanceMeasured(ByVal measure As Double, ByVal tablename As String, ByVal fieldname As String) Handles UrbexViewer1.DistanceMeasured
        On Error GoTo Err_Handler

        SaveMeasurement(measure, tablename, fieldname)

        Exit Sub
Err_Handler:
        System.Windows.Forms.MessageBox.Show("Exception: buvEvents_DistanceMeasured " & Err.Number & ", " & Err.Description & ", " & Err.Source, System.Windows.Forms.Application.ProductName)
    End Sub

    Private Sub buvEvents_ElevationMeasured(ByVal measure As Double, ByVal tablename As String, ByVal fieldname As String) Handles UrbexViewer1.ElevationMeasured
        On Error GoTo Err_Handler

        SaveMeasurement(measure, tablename, fieldname)

        Exit Sub
Err_Handler:
        System.Windows.Forms.MessageBox.Show("Exception: buvEvents_ElevationMeasured " & Err.Number & ", " & Err.Description & ", " & Err.Source, System.Windows.Forms.Application.ProductName)
    End Sub

    Private Sub buvEvents_HeightMeasured(ByVal measure As Double, ByVal tablename As String, ByVal fieldname As String) Handles UrbexViewer1.HeightMeasured
        On Error GoTo Err_Handler

        SaveMeasurement(measure, tablename, fieldname)

        Exit Sub
Err_Handler:
        System.Windows.Forms.MessageBox.Show("Exception: buvEvents_HeightMeasured " & Err.Number & ", " & Err.Description & ", " & Err.Source, System.Windows.Forms.Application.ProductName)
    End Sub

    Private Sub buvEvents_LocationXMeasured(ByVal measure As Double, ByVal tablename As String, ByVal fieldname As String) Handles UrbexViewer1.LocationXMeasured
        On Error GoTo Err_Handler

        SaveMeasurement(measure, tablename, fieldname)

        Exit Sub
Err_Handler:
        System.Windows.Forms.MessageBox.Show("Exception: buvEvents_LocationXMeasured " & Err.Number & ", " & Err.Description & ", " & Err.Source, System.Windows.Forms.Application.ProductName)
    End Sub

    Private Sub buvEvents_LocationYMeasured(ByVal measure As Double, ByVal tablename As String, ByVal fieldname As String) Handles UrbexViewer1.LocationYMeasured
        On Error GoTo Err_Handler

        SaveMeasurement(measure, tablename, fieldname)

        Exit Sub
Err_Handler:
        System.Windows.Forms.MessageBox.Show("Exception: buvEvents_LocationYMeasured " & Err.Number & ", " & Err.Description & ", " & Err.Source, System.Windows.Forms.Application.ProductName)
    End Sub

    ''' <summary>
    ''' A layout change rebuilds everything. All ten bound slots are cleared before the active views
    ''' are read, so a view that is no longer active loses its outline. Then the outline layers are
    ''' redrawn and every viewer layer is removed. With overlays allowed, the layer list is read
    ''' again and added once for view 0, and each active view gets its features.
    ''' </summary>
    Private Sub buvEvents_LayoutChanged(ByVal layout_Renamed As String) Handles UrbexViewer1.LayoutChanged
        On Error GoTo Err_Handler

        InitializeAllBounds()
        UpdateAllBounds()

        RefreshMap()

        UrbexViewer1.RemoveLayers(0, True, True, True)

        If overlays Then
            InitLayerNames()
            GetLayerNames()

            AddLayers(0, False)
            For i = 1 To 5
                If UrbexViewer1.IsViewActive(i) Then

                    AddFeatures(i, True)

                    ' The view type must equal DISCRETE exactly to take TransformFeatures; any
                    ' other type string takes the DrawLayer branch.
                    Dim discrete As Boolean = UrbexViewer1.GetViewType(i) = "DISCRETE"
                    For Each layername As String In layernames.Values
                        If discrete Then
                            UrbexViewer1.TransformFeatures(layername, i, True)
                        Else
                            UrbexViewer1.DrawLayer(layername, i, True)
                        End If
                    Next

                    UrbexViewer1.RepaintViewer(i)
                End If
            Next i
        End If

        Exit Sub
Err_Handler:
        System.Windows.Forms.MessageBox.Show("Exception: buvEvents_LayoutChanged " & Err.Number & ", " & Err.Description & ", " & Err.Source, System.Windows.Forms.Application.ProductName)
    End Sub

    ''' <summary>
    ''' Unlike ObliqueLoaded, this clears the bounds first, so only views active under the new mode
    ''' keep an outline; overlays are not reloaded here.
    ''' </summary>
    Private Sub buvEvents_ModeChanged(ByVal mode As String, ByVal viewIndex As Integer) Handles UrbexViewer1.ModeChanged
        On Error GoTo Err_Handler

        InitializeAllBounds()
        UpdateAllBounds()
        RefreshMap()

        Exit Sub
Err_Handler:
        System.Windows.Forms.MessageBox.Show("Exception: buvEvents_ModeChanged " & Err.Number & ", " & Err.Description & ", " & Err.Source, System.Windows.Forms.Application.ProductName)
    End Sub

    ''' <summary>
    ''' Bounds are re-read from the viewer for every active view without being cleared, so the slots
    ''' of inactive views keep their last values. Only an active discrete view gets its overlay
    ''' features rebuilt here; mosaic views are rebuilt in the extent-changed handler instead.
    ''' </summary>
    Private Sub buvEvents_ObliqueLoaded(ByVal id As String, ByVal width As Integer, ByVal height As Integer, ByVal ULx As Double, ByVal ULy As Double, ByVal URx As Double, ByVal URy As Double, ByVal LLx As Double, ByVal LLy As Double, ByVal LRx As Double, ByVal LRy As Double, ByVal viewIndex As Integer) Handles UrbexViewer1.ObliqueLoaded
        On Error GoTo Err_Handler

        UpdateAllBounds()
        RefreshMap()

        If overlays AndAlso (UrbexViewer1.IsViewActive(viewIndex) And UrbexViewer1.GetViewType(viewIndex) = "DISCRETE") Then
            AddFeatures(viewIndex, True)

            For Each layername As String In layernames.Values
                UrbexViewer1.TransformFeatures(layername, viewIndex, True)
            Next

            UrbexViewer1.RepaintViewer(viewIndex)
        End If

        Exit Sub
Err_Handler:
        System.Windows.Forms.MessageBox.Show("Exception: buvEvents_ObliqueLoaded " & Err.Number & ", " & Err.Description & ", " & Err.Source, System.Windows.Forms.Application.ProductName)
    End Sub

    ''' <summary>
    ''' Stores the permission and then removes all viewer layers either way, so revoking permission
    ''' clears the overlays, and granting it runs the same rebuild as the reload button.
    ''' </summary>
    Private Sub buvEvents_OverlaysPermissionChanged(ByVal accept As Boolean) Handles UrbexViewer1.OverlaysPermissionChanged
        On Error GoTo Err_Handler

        overlays = accept

        UrbexViewer1.RemoveLayers(0, True, True, True)

        If overlays Then
            InitLayerNames()
            GetLayerNames()

            AddLayers(0, False)
            For i = 1 To 5
                If UrbexViewer1.IsViewActive(i) Then

                    AddFeatures(i, True)

                    Dim discrete As Boolean = UrbexViewer1.GetViewType(i) = "DISCRETE"
                    For Each layername As String In layernames.Values
                        If discrete Then
                            UrbexViewer1.TransformFeatures(layername, i, True)
                        Else
                            UrbexViewer1.DrawLayer(layername, i, True)
                        End If
                    Next

                    If discrete Then
                        UrbexViewer1.RedrawViewer(i)
                    Else
                        UrbexViewer1.RepaintViewer(i)
                    End If

                End If
            Next i
        End If

        Exit Sub
Err_Handler:
        System.Windows.Forms.MessageBox.Show("Exception: buvEvents_OverlaysPermissionChanged " & Err.Number & ", " & Err.Description & ", " & Err.Source, System.Windows.Forms.Application.ProductName)
    End Sub

    ''' <summary>
    ''' The drawing layers are rewritten only when the point actually moves; an unchanged X and Y
    ''' leaves the drawing untouched.
    ''' </summary>
    Private Sub buvEvents_SelectedPointChanged(ByVal X As Double, ByVal Y As Double) Handles UrbexViewer1.SelectedPointChanged
        On Error GoTo Err_Handler

        If selectedx <> X Or selectedy <> Y Then
            selectedx = X
            selectedy = Y
            RefreshMap()
        End If

        Exit Sub
Err_Handler:
        System.Windows.Forms.MessageBox.Show("Exception: buvEvents_SelectedPointChanged " & Err.Number & ", " & Err.Description & ", " & Err.Source, System.Windows.Forms.Application.ProductName)
    End Sub

    ''' <summary>
    ''' Runs whenever a view's extent changes. Bounds are refreshed, the drawing may be re-centred,
    ''' and mosaic views get their overlay features re-read from the new total extent. Discrete
    ''' views are not rebuilt here; the oblique-loaded handler does that.
    ''' </summary>
    Private Sub buvEvents_ExtentChanged(ByVal ULx As Double, ByVal ULy As Double, ByVal URx As Double, ByVal URy As Double, ByVal LRx As Double, ByVal LRy As Double, ByVal LLx As Double, ByVal LLy As Double, ByVal X As Double, ByVal Y As Double, ByVal viewIndex As Integer) Handles UrbexViewer1.ExtentChanged
        Try
            UpdateAllBounds()

            ' A failure while redrawing the outline layers is ignored, so the re-centring and
            ' overlay steps still run.
            Try
                RefreshMap()
            Catch ex As System.Exception
            End Try

            Dim point(2) As Double

            ' Re-centres only when the viewer asks for the map to follow it and the view that
            ' moved is synchronized.
            If UrbexViewer1.CenterMapAtView AndAlso UrbexViewer1.IsViewSynchronized(viewIndex) Then

                If selectedx <> X Or selectedy <> Y Then
                    selectedx = X
                    selectedy = Y
                End If

                SetActiveDocument()
                If Not doc Is Nothing Then
                    point(0) = X
                    point(1) = Y
                    point(2) = 0

                    ' Passing the drawing's current VIEWSIZE keeps the zoom height unchanged and
                    ' only moves the view centre to X, Y.
                    Dim viewsize As Double = doc.GetVariable("VIEWSIZE")
                    doc.Application.ZoomCenter(point, viewsize)

                End If
            End If

            If overlays Then

                For i = 1 To 5
                    ' Mosaic views need new features after every extent change, because
                    ' AddFeatures selects entities inside the view's current total extent.
                    If UrbexViewer1.IsViewActive(i) And UrbexViewer1.GetViewType(i) = "MOSAIC" Then

                        AddFeatures(i, True)

                        For Each layername As String In layernames.Values
                            UrbexViewer1.DrawLayer(layername, i, True)
                        Next

                        UrbexViewer1.RepaintViewer(i)


                    End If
                Next i

            End If

        Catch ex As System.Exception
            ' Inside Catch, Err reflects the caught exception, so its number can be tested; errors
            ' numbered -2145386301 are not shown.
            If Err.Number <> -2145386301 Then
                System.Windows.Forms.MessageBox.Show("Exception: buvEvents_ExtentChanged " & Err.Number & ", " & Err.Description & ", " & Err.Source, System.Windows.Forms.Application.ProductName)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Does nothing while overlays are not allowed. Otherwise it rebuilds the overlays in the same
    ''' way as a permission grant, without changing the flag.
    ''' </summary>
    Private Sub buvEvents_ReloadOverlaysClicked() Handles UrbexViewer1.ReloadOverlaysClicked
        On Error GoTo Err_Handler

        If Not overlays Then
            Exit Sub
        End If

        UrbexViewer1.RemoveLayers(0, True, True, True)

        InitLayerNames()
        GetLayerNames()

        AddLayers(0, False)
        For i = 1 To 5
            If UrbexViewer1.IsViewActive(i) Then

                AddFeatures(i, True)

                Dim discrete As Boolean = UrbexViewer1.GetViewType(i) = "DISCRETE"
                For Each layername As String In layernames.Values
                    If discrete Then
                        UrbexViewer1.TransformFeatures(layername, i, True)
                    Else
                        UrbexViewer1.DrawLayer(layername, i, True)
                    End If
                Next

                If discrete Then
                    UrbexViewer1.RedrawViewer(i)
                Else
                    UrbexViewer1.RepaintViewer(i)
                End If
            End If
        Next i

        Exit Sub
Err_Handler:
        System.Windows.Forms.MessageBox.Show("Exception: buvEvents_ReloadOverlaysClicked " & Err.Number & ", " & Err.Description & ", " & Err.Source, System.Windows.Forms.Application.ProductName)
    End Sub

    ''' <summary>
    ''' Clears all five slots of both arrays, so RefreshLayer draws nothing for a view until
    ''' UpdateAllBounds fills its slot again.
    ''' </summary>
    Private Sub InitializeAllBounds()
        On Error GoTo Err_Handler

        VisibleExtents(0) = Nothing
        VisibleExtents(1) = Nothing
        VisibleExtents(2) = Nothing
        VisibleExtents(3) = Nothing
        VisibleExtents(4) = Nothing

        TotalExtents(0) = Nothing
        TotalExtents(1) = Nothing
        TotalExtents(2) = Nothing
        TotalExtents(3) = Nothing
        TotalExtents(4) = Nothing

        Exit Sub
Err_Handler:
        If Err.Number Then
            Err.Raise(Err.Number, "InitializeAllBounds", Err.Description)
        End If
    End Sub

    ''' <summary>
    ''' For each active view from 1 to 5, the viewer's four total corners and four visible corners
    ''' are wrapped into new Bound objects at slot index - 1; inactive views keep whatever their
    ''' slots already hold.
    ''' </summary>
    Private Sub UpdateAllBounds()
        On Error GoTo Err_Handler

        For i = 1 To 5

            If UrbexViewer1.IsViewActive(i) Then
                ExtentChanged(UrbexViewer1.GetTotalULx(i), UrbexViewer1.GetTotalULy(i), UrbexViewer1.GetTotalURx(i), UrbexViewer1.GetTotalURy(i), UrbexViewer1.GetTotalLRx(i), UrbexViewer1.GetTotalLRy(i), UrbexViewer1.GetTotalLLx(i), UrbexViewer1.GetTotalLLy(i), TotalExtents, i)
                ExtentChanged(UrbexViewer1.GetVisibleULx(i), UrbexViewer1.GetVisibleULy(i), UrbexViewer1.GetVisibleURx(i), UrbexViewer1.GetVisibleURy(i), UrbexViewer1.GetVisibleLRx(i), UrbexViewer1.GetVisibleLRy(i), UrbexViewer1.GetVisibleLLx(i), UrbexViewer1.GetVisibleLLy(i), VisibleExtents, i)
            End If

        Next i

        Exit Sub
Err_Handler:
        If Err.Number Then
            Err.Raise(Err.Number, "UpdateAllBounds", Err.Description)
        End If
    End Sub

    ''' <summary>
    ''' Overwrites the slot with a fresh Bound instead of changing the old one. For view 3 the bound
    ''' goes into slot 2; a view index outside 1 to 5 falls outside the array, and the error is
    ''' re-raised under this method's name.
    ''' </summary>
    Private Sub ExtentChanged(ByVal ULx As Double, ByVal ULy As Double, ByVal URx As Double, ByVal URy As Double, ByVal LRx As Double, ByVal LRy As Double, ByVal LLx As Double, ByVal LLy As Double, ByRef bounds() As Bound, ByVal viewIndex As Integer)
        On Error GoTo Err_Handler

        Dim myBound As New Bound

        myBound.SetValues(ULx, ULy, URx, URy, LRx, LRy, LLx, LLy)
        bounds(viewIndex - 1) = myBound

        Exit Sub
Err_Handler:
        If Err.Number Then
            Err.Raise(Err.Number, "ExtentChanged", Err.Description)
        End If
    End Sub

    ''' <summary>
    ''' Matches the three drawing layers to the viewer's display switches: a switched-on layer is
    ''' rebuilt from the stored state, and a switched-off one is emptied and deleted. The point
    ''' layer stays while either outline switch is on; for example, visible off and total on still
    ''' shows the point.
    ''' </summary>
    Private Sub RefreshMap()

        On Error GoTo Err_Handler

        If UrbexViewer1.ShowVisibleExtents Then
            RefreshLayer("FentafenUrbExVisibleExtent")
        Else
            DeleteLayer("FentafenUrbExVisibleExtent")
        End If

        If UrbexViewer1.ShowTotalExtents Then
            RefreshLayer("FentafenUrbExTotalExtent")
        Else
            DeleteLayer("FentafenUrbExTotalExtent")
        End If

        If UrbexViewer1.ShowVisibleExtents Or UrbexViewer1.ShowTotalExtents Then
            RefreshLayer("FentafenUrbExSelectedPoint")
        Else
            DeleteLayer("FentafenUrbExSelectedPoint")
        End If

        Exit Sub
Err_Handler:
        If Err.Number Then
            Err.Raise(Err.Number, "RefreshMap", Err.Description)
        End If
    End Sub

    ''' <summary>
    ''' Unhooks the closing document's events; doc itself is cleared by the destroyed handler.
    ''' </summary>
    Private Sub DocEvents_BeginDocClose(ByRef Cancel As Boolean) Handles DocEvents.BeginDocClose
        DocEvents = Nothing
    End Sub

    ''' <summary>
    ''' After a ZOOM or PAN in the drawing, and only when the viewer is set to follow the map, moves
    ''' the viewer to the drawing's VIEWCTR. The error handler is empty, so any failure here is
    ''' dropped without a message.
    ''' </summary>
    Private Sub DocEvents_EndCommand(ByVal CommandName As String) Handles DocEvents.EndCommand
        On Error GoTo Err_Handler

        SetActiveDocument()

        ' Command names are compared exactly, in upper case.
        If Not (doc Is Nothing) And UrbexViewer1.CenterViewAtMap And (CommandName = "ZOOM" Or CommandName = "PAN") Then
            Dim position As Object = doc.GetVariable("VIEWCTR")
            ' Skips the move when the viewer reports the centre as near its last coordinate,
            ' called with the argument 30, so a small change does not trigger navigation.
            If UrbexViewer1.IsNearToLastCoord(position.GetValue(0), position.GetValue(1), 30) Then
                Exit Sub
            End If
            UrbexViewer1.GoToCoord(position.GetValue(0), position.GetValue(1))
        End If

        Exit Sub
Err_Handler:


    End Sub

    ''' <summary>
    ''' Rebinds the cached document and its event hookup to the newly active document; if that
    ''' fails, doc becomes Nothing and the next SetActiveDocument tries again.
    ''' </summary>
    Private Sub ActivatedDocumentChanged(ByVal sender As System.Object, ByVal e As Autodesk.AutoCAD.ApplicationServices.DocumentCollectionEventArgs)
        On Error GoTo Err_Handler
        doc = acadApp.ActiveDocument
        DocEvents = acadApp.ActiveDocument

        Exit Sub

Err_Handler:
        doc = Nothing

    End Sub

    ''' <summary>
    ''' Clearing doc makes the next SetActiveDocument read ActiveDocument again instead of using the
    ''' destroyed document.
    ''' </summary>
    Private Sub OnDocumentDestroyed(ByVal sender As System.Object, ByVal e As Autodesk.AutoCAD.ApplicationServices.DocumentDestroyedEventArgs)
        doc = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds one plug-in layer from the stored state: the layer is created if missing, emptied,
    ''' then refilled. A layer that exists but is turned off is returned from untouched, so its
    ''' contents stay as they were while it is off.
    ''' </summary>
    Private Sub RefreshLayer(ByRef layername As String)

        Dim myBound As Bound
        Dim ipPlineObj As AcadLWPolyline
        Dim ipPointObj As AcadPoint
        Dim Layer As AcadLayer

        On Error GoTo Err_Handler

        SetActiveDocument()
        If doc Is Nothing Then
            Exit Sub
        End If

        Layer = FindLayer(layername)
        If Not (Layer Is Nothing) AndAlso Layer.LayerOn = False Then
            Exit Sub
        End If

        If Layer Is Nothing Then
            AddLayer(layername)
        End If
        DeleteAll(layername)

        ' Make a point
        Dim ipPoint(2) As Double

        ' A name other than the three plug-in layers matches no case, so that layer is only
        ' emptied.
        Select Case layername
            Case "FentafenUrbExVisibleExtent"
                For i = 1 To 5
                    If Not VisibleExtents(i - 1) Is Nothing Then
                        myBound = VisibleExtents(i - 1)
                        ' Each initialized bound among views 1 to 5 is handed to AsPolyline with
                        ' the document and layer name; the returned object is not kept.
                        If myBound.initialized Then
                            ipPlineObj = myBound.AsPolyline(doc, layername)
                        End If
                    End If
                Next i
            Case "FentafenUrbExTotalExtent"
                For i = 1 To 5
                    If Not TotalExtents(i - 1) Is Nothing Then
                        myBound = TotalExtents(i - 1)
                        If myBound.initialized Then
                            ipPlineObj = myBound.AsPolyline(doc, layername)
                        End If
                    End If
                Next i
            Case "FentafenUrbExSelectedPoint"
                ' Both coordinates must differ from -999, the load-time value that means no
                ' selection yet.
                If selectedx <> -999 And selectedy <> -999 Then
                    ipPoint(0) = selectedx
                    ipPoint(1) = selectedy
                    ipPoint(2) = 0

                    ' Add the point
                    ipPointObj = doc.ModelSpace.AddPoint(ipPoint)
                    ipPointObj.Layer = layername

                    ' PDMODE and PDSIZE are drawing-wide settings, so they change how every point
                    ' object in the drawing is displayed, not only this marker.
                    doc.SetVariable("PDMODE", 2)
                    doc.SetVariable("PDSIZE", 0)
                End If
        End Select
        Exit Sub
Err_Handler:
        If Err.Number Then
            Err.Raise(Err.Number, "RefreshLayer: " & Err.Source, Err.Description)
        End If
    End Sub

    ''' <summary>
    ''' Creates the layer in the active document and colours the two outline layers and the point
    ''' layer; any other name is created with the layer defaults.
    ''' </summary>
    Public Sub AddLayer(ByRef layername As String)
        Dim Layer As AcadLayer

        On Error GoTo Err_Handler

        SetActiveDocument()
        If doc Is Nothing Then
            Exit Sub
        End If

        ' Add the inner extent layer
        Layer = doc.Layers.Add(layername)
        If layername = "FentafenUrbExVisibleExtent" Then
            Layer.color = AcColor.acRed
            Exit Sub
        End If

        ' Add the outer extent layer
        If layername = "FentafenUrbExTotalExtent" Then
            Layer.color = AcColor.acBlue
            Exit Sub
        End If

        ' Add the selection layer
        If layername = "FentafenUrbExSelectedPoint" Then
            Layer.color = AcColor.acRed
            Exit Sub
        End If

        Exit Sub

Err_Handler:
        If Err.Number Then
            Err.Raise(Err.Number, "AddLayer", Err.Description)
        End If
    End Sub

    ''' <summary>
    ''' Linear, case-insensitive search by index; returns Nothing when there is no document or no
    ''' match.
    ''' </summary>
    Public Function FindLayer(ByRef layername As String) As AcadLayer
        Dim i As Integer
        Dim foundlayer As AcadLayer = Nothing

        On Error GoTo Err_Handler

        foundlayer = Nothing
        SetActiveDocument()
        If doc Is Nothing Then
            Return foundlayer
        End If

        For i = 0 To doc.Layers.Count - 1
            If doc.Layers.Item(i).Name.ToUpper = layername.ToUpper Then
                Return doc.Layers.Item(i)
            End If
        Next i

        Return foundlayer
Err_Handler:
        If Err.Number Then
            Err.Raise(Err.Number, "FindLayer", Err.Description)
        End If
        Return foundlayer
    End Function

    ''' <summary>
    ''' Deletes every model space entity whose layer name matches, ignoring case; entities in paper
    ''' space or inside block definitions are not visited.
    ''' </summary>
    Public Sub DeleteAll(ByRef layername As String)
        Dim entity As AcadEntity

        On Error GoTo Err_Handler

        SetActiveDocument()
        If doc Is Nothing Then
            Exit Sub
        End If

        For Each entity In doc.ModelSpace
            If entity.Layer.ToUpper = layername.ToUpper Then
                entity.Delete()
            End If
        Next

        Exit Sub

Err_Handler:
        If Err.Number Then
            Err.Raise(Err.Number, "DeleteAll", Err.Description)
        End If
    End Sub

    ''' <summary>
    ''' Empties the layer first, so it holds no model space objects when Delete is called, then
    ''' stops at the first case-insensitive match. A missing layer is not an error.
    ''' </summary>
    Public Sub DeleteLayer(ByRef layername As String)
        Dim i As Integer

        On Error GoTo Err_Handler

        SetActiveDocument()
        If doc Is Nothing Then
            Exit Sub
        End If

        For i = 0 To doc.Layers.Count - 1
            If doc.Layers.Item(i).Name.ToUpper = layername.ToUpper Then
                DeleteAll(layername)
                doc.Layers.Item(i).Delete()
                Exit Sub
            End If
        Next i

        Exit Sub
Err_Handler:
        If Err.Number Then
            Err.Raise(Err.Number, "DeleteLayer", Err.Description)
        End If
    End Sub

    ''' <summary>
    ''' The sub-option &lt;None&gt; means do not save. After the user confirms, the measure is
    ''' written by the method whose name equals tablename; any other tablename writes nothing.
    ''' </summary>
    Private Sub SaveMeasurement(ByVal measure As Double, ByVal tablename As String, ByVal fieldname As String)
        On Error GoTo Err_Handler

        If fieldname = "<None>" Then
            Exit Sub
        End If

        ' Ask user if he / she wants to save the measurement
        Dim r As DialogResult = System.Windows.Forms.MessageBox.Show("Saving measuring " & measure & " using method " & tablename & " and sub-option " & fieldname, "FentafenURBEX", MessageBoxButtons.YesNo)

        Dim height As String

        height = ""
        If r = DialogResult.Yes Then

            ' Extrusion keeps this 0 because it does not use a height. Other methods ask for the
            ' height with 10 proposed; the string reply is converted to Double when passed on, so
            ' a non-numeric or empty (cancelled) reply raises an error that reaches the handler's
            ' message box.
            height = 0

            If tablename <> "<Save as extrusion (only for heights)>" Then
                height = InputBox("Default text height in map units:", "FentafenURBEX", "10")
            End If

            Select Case tablename
                Case "<Save as text>"
                    AddText(measure, height)
                Case "<Save as dimension>"
                    AddDimension(measure, fieldname, height)
                Case "<Save as attribute>"
                    AddAttribute(measure, fieldname, height)
                Case "<Save as extrusion (only for heights)>"
                    ExtrudeEntity(measure)
            End Select
        End If

        Exit Sub
Err_Handler:
        If Err.Number Then
            Err.Raise(Err.Number, "SaveMeasurement", Err.Description)
        End If
    End Sub

    ''' <summary>
    ''' Asks for an insertion point and adds the measure as text at the given height; the picked
    ''' point comes back as a three-element array and is used directly as the insertion point.
    ''' </summary>
    Private Sub AddText(ByVal measure As Double, ByVal height As Double)
        Dim txt As AcadText
        On Error GoTo Err_Handler

        SetActiveDocument()
        If doc Is Nothing Then
            Exit Sub
        End If

        Dim textorg = doc.Utility.GetPoint(, "Enter a point for text position: ")
        txt = doc.ModelSpace.AddText(CStr(measure), textorg, height)
        txt.Update()
        Exit Sub
Err_Handler:
        If Err.Number Then
            Err.Raise(Err.Number, "AddText", Err.Description)
        End If
    End Sub

    ''' <summary>
    ''' Linear dimension asks for three points and makes an aligned dimension; Angular dimension
    ''' asks for the vertex, two reference points and a position. In both, the text override shows
    ''' the viewer's measure rather than the distance or angle between the picked points. Any other
    ''' sub-option adds nothing.
    ''' </summary>
    Private Sub AddDimension(ByVal measure As Double, ByVal fieldname As String, ByVal height As Double)
        On Error GoTo Err_Handler

        SetActiveDocument()
        If doc Is Nothing Then
            Exit Sub
        End If

        If fieldname = "Linear dimension" Then
            Dim firstpoint = doc.Utility.GetPoint(, "Enter a point for dimension fisrt point: ")
            Dim secondpoint = doc.Utility.GetPoint(, "Enter a point for dimension second point: ")
            Dim dimLocation = doc.Utility.GetPoint(, "Enter a point for dimension position: ")
            Dim AcadObj As AcadDimAligned
            AcadObj = doc.ModelSpace.AddDimAligned(firstpoint, secondpoint, dimLocation)
            AcadObj.TextOverride = measure
            AcadObj.TextHeight = height
            AcadObj.ArrowheadSize = 0
            AcadObj.Update()
        ElseIf fieldname = "Angular dimension" Then
            Dim apexPt = doc.Utility.GetPoint(, "Enter a point for angular vertex: ")
            Dim firstPt = doc.Utility.GetPoint(, "Enter a point for first reference point: ")
            Dim secondPt = doc.Utility.GetPoint(, "Enter a point for second reference point: ")
            Dim locationPt = doc.Utility.GetPoint(, "Enter a point for dimension position: ")
            Dim AcadObj As AcadDimAngular
            AcadObj = doc.ModelSpace.AddDimAngular(apexPt, firstPt, secondPt, locationPt)
            AcadObj.TextOverride = measure
            AcadObj.TextHeight = height
            AcadObj.ArrowheadSize = 0
            AcadObj.Update()
        End If

        Exit Sub
Err_Handler:
        If Err.Number Then
            Err.Raise(Err.Number, "AddDimension", Err.Description)
        End If
    End Sub

    ''' <summary>
    ''' Uses a block named after the sub-option, for example Area, to carry the value; the lookup by
    ''' name is case-sensitive. The block is made once, with one attribute definition, on first use;
    ''' later calls reuse it and insert another reference.
    ''' </summary>
    Private Sub AddAttribute(ByVal measure As Double, ByVal fieldname As String, ByVal height As Double)
        On Error GoTo Err_Handler

        Dim Attr As AcadAttribute
        Dim attribute As Boolean
        Dim blk As AcadBlock = Nothing
        Dim BlkRef As AcadBlockReference

        Dim pt(2) As Double
        Dim prompt As String = ""

        SetActiveDocument()
        If doc Is Nothing Then
            Exit Sub
        End If

        pt(0) = 0
        pt(1) = 0
        pt(2) = 0

        attribute = False
        For i As Integer = 0 To doc.Blocks.Count() - 1
            blk = doc.Blocks.Item(i)
            If blk.Name = fieldname Then
                attribute = True
                Exit For
            End If
        Next

        If Not (attribute) Then
            blk = doc.Blocks.Add(pt, fieldname)
        End If

        Dim Flags As AcAttributeMode
        Flags = AcAttributeMode.acAttributeModeNormal
        prompt = ""

        Dim pick = doc.Utility.GetPoint(, "Enter a point for block with attribute: ")
        If Not (attribute) Then
            ' The attribute definition sits at the block origin, 0,0,0, and is added once, when the
            ' block is made; the block is then inserted at the picked point with scale 1 and no
            ' rotation, and its attribute takes this measure and height.
            Attr = blk.AddAttribute(height, Flags, prompt, pt, fieldname, measure)
        End If
        BlkRef = doc.ModelSpace.InsertBlock(pick, fieldname, 1, 1, 1, 0)
        ' The first attribute reference is overwritten with this call's measure and height,
        ' because a reused block keeps the default from its first creation. If a block with this
        ' name already existed without attributes, the index fails and the error is re-raised.
        Dim AttRef As AcadAttributeReference = BlkRef.GetAttributes()(0)
        AttRef.TextString = measure : AttRef.Height = height
        Exit Sub
Err_Handler:
        If Err.Number Then
            Err.Raise(Err.Number, "AddAttribute", Err.Description)
        End If
    End Sub

    ''' <summary>
    ''' The user selects objects on screen; each region among them is extruded by measure, with
    ''' taper angle 0, into a new solid. Other object types are ignored.
    ''' </summary>
    Private Sub ExtrudeEntity(ByVal measure As Double)
        Dim AcadObj As AcadEntity
        Dim SSObj As AcadSelectionSet
        Dim Reg As AcadRegion
        Dim Solid As Acad3DSolid

        On Error GoTo Err_Handler

        SetActiveDocument()
        If doc Is Nothing Then
            Exit Sub
        End If


        ' Selection set names must be unique within the document, hence the time-stamped name.
        SSObj = doc.SelectionSets.Add("Fentafen" & System.DateTime.Now)

        SSObj.SelectOnScreen()

        If SSObj.Count = 0 Then
            Exit Sub
        End If

        Dim i As Integer
        For i = 0 To SSObj.Count - 1
            AcadObj = SSObj.Item(i)
            If AcadObj.ObjectName = "AcDbRegion" Then
                Reg = AcadObj
                Solid = doc.ModelSpace.AddExtrudedSolid(Reg, measure, 0)
            End If
        Next i

        SSObj.Delete()
        Exit Sub
Err_Handler:
        If Err.Number Then
            Err.Raise(Err.Number, "ExtrudeEntity", Err.Description)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the dictionary instead of clearing it; it must run before GetLayerNames, which only
    ''' adds.
    ''' </summary>
    Private Sub InitLayerNames()
        layernames = New System.Collections.Specialized.OrderedDictionary()
    End Sub

    ''' <summary>
    ''' Collects every layer that is on, except the three plug-in layers, in the drawing's layer
    ''' order; each gets a new GUID key, so Add never fails on a duplicate key.
    ''' </summary>
    Private Sub GetLayerNames()
        Dim layername As String = ""
        Dim layer As AcadLayer

        On Error GoTo Err_Handler

        SetActiveDocument()
        If doc Is Nothing Then
            Exit Sub
        End If

        If UrbexViewer1 Is Nothing Then
            Exit Sub
        End If

        For Each layer In doc.Layers
            layername = layer.Name
            If layername.ToUpper <> "FentafenUrbExVisibleExtent".ToUpper And _
                layername.ToUpper <> "FentafenUrbExTotalExtent".ToUpper And _
                layername.ToUpper <> "FentafenUrbExSelectedPoint".ToUpper And _
                layer.LayerOn Then
                layernames.Add(Guid.NewGuid.ToString(), layername)
            End If
        Next layer

        Exit Sub

Err_Handler:
        If Err.Number Then
            Err.Raise(Err.Number, "GetLayerNames", Err.Description)
        End If
    End Sub

    ''' <summary>
    ''' Adds the collected layers to the viewer in reverse order; for example, drawing layers A, B,
    ''' C are added as C, B, A. Item(i - 1) reads by position, not by key.
    ''' </summary>
    Private Sub AddLayers(ByVal viewIndex As Integer, ByVal activeViews As Boolean)
        On Error GoTo Err_Handler

        For i = layernames.Count To 1 Step -1
            UrbexViewer1.AddVectorLayer(layernames.Item(i - 1), viewIndex, activeViews, False, False)
        Next

        Exit Sub
Err_Handler:
        If Err.Number Then
            Err.Raise(Err.Number, "AddLayers", Err.Description)
        End If
    End Sub

    ''' <summary>
    ''' The same case-insensitive search as FindLayer but done with For Each; any error yields
    ''' Nothing instead of being re-raised.
    ''' </summary>
    Private Function GetLayerByName(ByVal name_Renamed As String) As AcadLayer
        Dim foundName As String = ""
        Dim layer As AcadLayer

        Dim foundlayer As AcadLayer
        foundlayer = Nothing

        On Error GoTo Err_Handler

        SetActiveDocument()
        If doc Is Nothing Then
            Return Nothing
        End If

        For Each layer In doc.Layers
            foundName = layer.Name
            If foundName.ToUpper = name_Renamed.ToUpper Then
                Return layer
            End If
        Next layer

        Return Nothing

Err_Handler:
        Return Nothing
    End Function

    ''' <summary>
    ''' Works in two phases. First, each collected layer's features are optionally removed from the
    ''' view and its style is reset to one pen built from the layer's colour and lineweight. Then
    ''' every entity crossing the view's total extent is sent to the viewer.
    ''' </summary>
    Private Sub AddFeatures(ByVal viewIndex As Integer, ByVal removePrevious As Boolean)
        On Error GoTo Err_Handler


        Dim ByLayer As Boolean
        Dim nLayer As AcadLayer
        Dim ULx As Double, ULy As Double, URx As Double, URy As Double, LRx As Double, LRy As Double, LLx As Double, LLy As Double
        Dim Vertexes(11) As Double
        Dim Source As AcadSelectionSet
        Dim SelType As AcSelect
        Dim type As Integer

        For Each layerName As String In layernames.Values
            If removePrevious Then
                UrbexViewer1.RemoveAllFeatures(layerName, viewIndex, True)
            End If

            nLayer = GetLayerByName(layerName)
            If Not (nLayer Is Nothing) Then
                UrbexViewer1.ClearSymbolsInLayerStyle(layerName, 0, False)
                UrbexViewer1.ClearPensInLayerStyle(layerName, 0, False)
                UrbexViewer1.ClearBrushesInLayerStyle(layerName, 0, False)
                SetLayerStyle(nLayer, viewIndex)
            End If

        Next

        type = 0
        SetActiveDocument()
        If doc Is Nothing Then
            Exit Sub
        End If

        ' Time-stamped name, for the same uniqueness reason as in ExtrudeEntity.
        Source = doc.SelectionSets.Add("Fentafen" & System.DateTime.Now)
        SelType = AcSelect.acSelectionSetCrossingPolygon

        ULx = UrbexViewer1.GetTotalULx(viewIndex)
        ULy = UrbexViewer1.GetTotalULy(viewIndex)

        URx = UrbexViewer1.GetTotalURx(viewIndex)
        URy = UrbexViewer1.GetTotalURy(viewIndex)

        LLx = UrbexViewer1.GetTotalLLx(viewIndex)
        LLy = UrbexViewer1.GetTotalLLy(viewIndex)

        LRx = UrbexViewer1.GetTotalLRx(viewIndex)
        LRy = UrbexViewer1.GetTotalLRy(viewIndex)

        ' Four corners in the order upper left, upper right, lower right, lower left, each as x, y
        ' and a z of 0, give the 12 values of the crossing polygon; going round the outline keeps
        ' the polygon from crossing itself.
        Vertexes(0) = ULx
        Vertexes(1) = ULy
        Vertexes(2) = 0

        Vertexes(3) = URx
        Vertexes(4) = URy
        Vertexes(5) = 0

        Vertexes(6) = LRx
        Vertexes(7) = LRy
        Vertexes(8) = 0

        Vertexes(9) = LLx
        Vertexes(10) = LLy
        Vertexes(11) = 0

        Source.SelectByPolygon(SelType, Vertexes)

        Dim Ent As AcadEntity
        For Each Ent In Source

            ByLayer = IsByLayer(Ent)

            ' An entity with its own colour or lineweight gets its feature pen set before
            ' AddVectorFeature2 adds it; a fully by-layer entity relies on the layer pen set
            ' above.
            If Not ByLayer Then
                SetFeatureStyle(Ent)
            End If

            AddVectorFeature2(Ent, viewIndex, ByLayer)

        Next Ent
        Source.Delete()

        Exit Sub

Err_Handler:
        If Err.Number Then
            Err.Raise(Err.Number, "AddFeatures", Err.Description)
        End If
    End Sub

    ''' <summary>
    ''' Resets all plug-in state to its start values, binds to the running AutoCAD application,
    ''' caches the active document, and subscribes to activation and destruction events so doc
    ''' follows the active drawing.
    ''' </summary>
    Private Sub Form_Load()
        On Error GoTo Err_Handler

        UrbexViewer1.SetProductNameAndVersion("FentafenURBEX plug-in for AutoCAD", "4.0.0")
        selectionCount = 0

        overlays = False

        VisibleExtents(0) = Nothing
        VisibleExtents(1) = Nothing
        VisibleExtents(2) = Nothing
        VisibleExtents(3) = Nothing
        VisibleExtents(4) = Nothing

        TotalExtents(0) = Nothing
        TotalExtents(1) = Nothing
        TotalExtents(2) = Nothing
        TotalExtents(3) = Nothing
        TotalExtents(4) = Nothing


        ' -999 in both marks no selected point; RefreshLayer checks for it.
        selectedx = -999
        selectedy = -999

        aColors = New AcadColors()
        acadApp = Autodesk.AutoCAD.ApplicationServices.Application.AcadApplication
        SetActiveDocument()

        AddHandler Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.DocumentActivated, AddressOf ActivatedDocumentChanged
        AddHandler Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.DocumentDestroyed, AddressOf OnDocumentDestroyed


        Exit Sub
Err_Handler:
        System.Windows.Forms.MessageBox.Show("UserControl_Show error " & Err.Description & " " & Err.Source, System.Windows.Forms.Application.ProductName)
    End Sub


    ''' <summary>
    ''' Drops the WithEvents reference, so the document's events are no longer handled.
    ''' </summary>
    Private Sub UserControl_Terminate()
        'Cleanup AutoCAD Events
        DocEvents = Nothing

    End Sub

    ''' <summary>
    ''' With no document it shows a message and returns; otherwise the user picks a point, and the
    ''' viewer goes to its X and Y.
    ''' </summary>
    Private Sub SearchImage()
        On Error GoTo Err_Handler

        Dim position As Object
        SetActiveDocument()
        If doc Is Nothing Then
            System.Windows.Forms.MessageBox.Show("No active document present")
            Exit Sub
        End If
        position = doc.Utility.GetPoint()
        UrbexViewer1.GoToCoord(position.GetValue(0), position.GetValue(1))

        Exit Sub
Err_Handler:
        If Err.Number Then
            Err.Raise(Err.Number, "SearchImage", Err.Description)
        End If
    End Sub

    ''' <summary>
    ''' Feeds one entity to the viewer as vertexes on the entity's layer name. A lightweight
    ''' polyline becomes one polyline, a line becomes a two-vertex polyline, and a point becomes a
    ''' single point. Other object types start a vertex batch but add nothing.
    ''' </summary>
    Private Sub AddVectorFeature2(ByRef elem As AcadEntity, ByVal viewIndex As Integer, ByVal IsByLayer As Boolean)

        Dim layername As String = ""
        Dim Entity As AcadEntity
        Dim Line As AcadLine
        Dim point As AcadPoint
        Dim Points() As Double
        Dim Pline As AcadLWPolyline
        Dim X As Double
        Dim Y As Double

        On Error GoTo Err_Handler

        Entity = elem

        UrbexViewer1.StartAddingVertexes()

        If Entity.ObjectName = "AcDbPolyline" Then

            Pline = Entity
            layername = Pline.Layer
            ' Coordinates holds x, y pairs with no z, so the loop steps by 2; for example,
            ' 0,0,10,0,10,5 becomes the vertexes (0,0), (10,0) and (10,5).
            Points = Pline.Coordinates
            Dim i As Integer
            For i = Points.GetLowerBound(0) To Points.GetUpperBound(0) Step 2
                X = Points(i)
                Y = Points(i + 1)

                UrbexViewer1.AddVertex(X, Y)

            Next i

            UrbexViewer1.AddPolylineFromVertexes(layername, viewIndex, True, IsByLayer)
        ElseIf Entity.ObjectName = "AcDbLine" Then 'if it is a line

            Line = Entity
            layername = Line.Layer

            UrbexViewer1.AddVertex(Line.StartPoint(0), Line.StartPoint(1))
            UrbexViewer1.AddVertex(Line.EndPoint(0), Line.EndPoint(1))
            UrbexViewer1.AddPolylineFromVertexes(layername, viewIndex, True, IsByLayer)

        ElseIf Entity.ObjectName = "AcDbPoint" Then 'if it is a point

            point = Entity
            layername = point.Layer

            UrbexViewer1.AddVertex(point.Coordinates(0), point.Coordinates(1))
            UrbexViewer1.AddPointsFromVertexes(layername, viewIndex, True, IsByLayer)
        End If
        Exit Sub

Err_Handler:
        If Err.Number Then
            Err.Raise(Err.Number, "AddVectorFeature", Err.Description)
        End If
    End Sub

    ''' <summary>
    ''' Converts the layer's true colour to red, green and blue through aColors, and its lineweight
    ''' to a pen width, then adds one pen for that layer in the given view. Any error is swallowed,
    ''' leaving the layer without this pen.
    ''' </summary>
    Private Sub SetLayerStyle(ByRef layer As AcadLayer, ByVal viewIndex As Integer)
        Dim red As Integer, green As Integer, blue As Integer
        Dim width As Integer
        Dim color As AcadAcCmColor
        Dim weight As AcLineWeight

        On Error GoTo Err_Handler

        color = layer.TrueColor

        weight = layer.Lineweight

        red = aColors.AcadColorToRed(color)
        green = aColors.AcadColorToGreen(color)
        blue = aColors.AcadColorToBlue(color)
        width = LineWeightToWidth(weight)

        UrbexViewer1.AddPenInLayerStyle(layer.Name, viewIndex, True, red, green, blue, 255, "Flat", 0, "Solid", "Flat", "Flat", "Miter", width)
        Exit Sub

Err_Handler:
        Exit Sub
    End Sub

    ''' <summary>
    ''' Does the same conversion for a single entity and adds the result as the feature style rather
    ''' than tying it to a layer; errors are swallowed.
    ''' </summary>
    Private Sub SetFeatureStyle(ByRef elem As AcadEntity)
        Dim red As Integer, green As Integer, blue As Integer
        Dim width As Integer
        Dim color As AcadAcCmColor
        Dim weight As AcLineWeight

        On Error GoTo Err_Handler

        width = 2

        color = elem.TrueColor
        ' A colour set by layer, index 256, has no row in the colour table; the layer's colour is used.
        If color.ColorMethod = AcColorMethod.acColorMethodByLayer Then color = GetLayerByName(elem.Layer).TrueColor

        red = aColors.AcadColorToRed(color)
        green = aColors.AcadColorToGreen(color)
        blue = aColors.AcadColorToBlue(color)

        weight = elem.Lineweight

        width = LineWeightToWidth(weight)

        UrbexViewer1.AddPenInFeatureStyle(red, green, blue, 255, "Flat", 0, "Solid", "Flat", "Flat", "Miter", width)

        Exit Sub

Err_Handler:

        Exit Sub
    End Sub

    ''' <summary>
    ''' True only when both colour and lineweight come from the layer; one explicit value is enough
    ''' for the entity to get its own pen.
    ''' </summary>
    Private Function IsByLayer(ByRef elem As AcadEntity) As Boolean
        Return (elem.TrueColor.ColorMethod = AcColorMethod.acColorMethodByLayer And elem.Lineweight = ACAD_LWEIGHT.acLnWtByLayer)
    End Function

    ''' <summary>
    ''' Maps each listed lineweight to a width that grows with it, from 2 for acLnWt000 up to 26 for
    ''' acLnWt211; for example, acLnWt050 gives 13. Any other value, such as by layer or by block,
    ''' falls to 2.
    ''' </summary>
    Private Function LineWeightToWidth(ByVal LineWeight As AcLineWeight) As Integer
        ' Adjust the width
        Select Case LineWeight
            Case AcLineWeight.acLnWt000
                LineWeightToWidth = 2
            Case AcLineWeight.acLnWt005
                LineWeightToWidth = 3
            Case AcLineWeight.acLnWt009
                LineWeightToWidth = 4
            Case AcLineWeight.acLnWt013
                LineWeightToWidth = 5
            Case AcLineWeight.acLnWt015
                LineWeightToWidth = 6
            Case AcLineWeight.acLnWt018
                LineWeightToWidth = 7
            Case AcLineWeight.acLnWt020
                LineWeightToWidth = 8
            Case AcLineWeight.acLnWt025
                LineWeightToWidth = 9
            Case AcLineWeight.acLnWt030
                LineWeightToWidth = 10
            Case AcLineWeight.acLnWt035
                LineWeightToWidth = 11
            Case AcLineWeight.acLnWt040
                LineWeightToWidth = 12
            Case AcLineWeight.acLnWt050
                LineWeightToWidth = 13
            Case AcLineWeight.acLnWt053
                LineWeightToWidth = 14
            Case AcLineWeight.acLnWt060
                LineWeightToWidth = 15
            Case AcLineWeight.acLnWt070
                LineWeightToWidth = 16
            Case AcLineWeight.acLnWt080
                LineWeightToWidth = 17
            Case AcLineWeight.acLnWt090
                LineWeightToWidth = 18
            Case AcLineWeight.acLnWt100
                LineWeightToWidth = 20
            Case AcLineWeight.acLnWt106
                LineWeightToWidth = 21
            Case AcLineWeight.acLnWt120
                LineWeightToWidth = 22
            Case AcLineWeight.acLnWt140
                LineWeightToWidth = 23
            Case AcLineWeight.acLnWt158
                LineWeightToWidth = 24
            Case AcLineWeight.acLnWt200
                LineWeightToWidth = 25
            Case AcLineWeight.acLnWt211
                LineWeightToWidth = 26
            Case Else
                LineWeightToWidth = 2
        End Select
    End Function

    ''' <summary>
    ''' Fills doc only when it is Nothing and documents are open, hooking its events at the same
    ''' time; with no open documents, doc is cleared. The attribute lets the Catch also take
    ''' corrupted-state exceptions from the COM calls, and these clear doc too.
    ''' </summary>
    <System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()> _
    Private Sub SetActiveDocument()

        Try
            If acadApp.Documents.Count > 0 Then
                If doc Is Nothing Then
                    doc = acadApp.ActiveDocument
                    DocEvents = doc
                End If
            Else
                doc = Nothing
            End If
        Catch ex As System.Exception
            doc = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Reads the editor through the managed document manager's MdiActiveDocument rather than
    ''' through the cached COM doc.
    ''' </summary>
    Private Shared ReadOnly Property AcadEditor As Autodesk.AutoCAD.EditorInput.Editor
        Get
            Return Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
        End Get
    End Property

End Class
End Namespace

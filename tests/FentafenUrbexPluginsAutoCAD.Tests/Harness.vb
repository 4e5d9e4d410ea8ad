' Shared start-up and helpers: the host with the plug-in loaded, a fresh drawing and a reset viewer for each test.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

<CollectionDefinition("Host")>
Public Class HostCollection
    Implements ICollectionFixture(Of Session)
End Class

' The program's start, as the CAD program runs it: the palette is Shared in Commands, so what comes before the first ShowUrbexViewer is seen here only.
Public Class Session
    Public ReadOnly BeforeShow, ShowLog As String, PalettesBeforeShow, PalettesAfterShow As Integer, EnvAfterInit As String
    Sub New()
        Environment.SetEnvironmentVariable("GDAL_DATA", Nothing)
        Host.Start(HostTest.Drawing(HostTest.Base))
        Host.Load(GetType(Commands).Assembly)
        Host.Type("CenterUrbexViewer") : Host.Type("RefreshUrbexViewerInfo")
        BeforeShow = Host.History : PalettesBeforeShow = PaletteSet.All.Count
        Host.Type("InitUrbexViewer")
        EnvAfterInit = Environment.GetEnvironmentVariable("GDAL_DATA")
        Host.Type("ShowUrbexViewer")
        PalettesAfterShow = PaletteSet.All.Count : ShowLog = Host.History
    End Sub
End Class

<Collection("Host")>
Public MustInherit Class HostTest
    Public Shared ReadOnly Base As String() = {"VAR VIEWCTR 500,500", "VAR VIEWSIZE 777",
        "LAYER A 1 25 on", "LAYER B 5 13 off", "LAYER C 0,128,255 100 on",
        "PLINE A 100,100 400,150 700,120", "LINE A -100,500 100,500", "POINT A 1500,1500", "LINE A 1100,100 1200,200", "LINE A -100,-50 1100,1050",
        "LINE B 200,200 300,300", "POINT C 500,500", "PLINE C c=11 w=25 200,800 300,900", "POINT C c=10,200,30 600,600", "REGION 0 600,600 750,600 750,720 600,720"}

    Sub New()
        Host.Start(Drawing(Base))
        V.ViewBox.Value = 1 : V.DiscreteBox.Checked = False : V.SyncBox.Checked = True
        For Each b In {V.VisibleBox, V.TotalBox, V.MapAtViewBox, V.ViewAtMapBox}
            b.Checked = True
        Next
        V.OverlaysBox.Checked = False : V.LayoutBox.SelectedIndex = 0
    End Sub

    Shared Function Drawing(lines As String()) As String
        Dim p = IO.Path.Combine(IO.Path.GetTempPath(), "urbex-test.dwgtxt")
        IO.File.WriteAllLines(p, lines)
        Return p
    End Function

    Shared ReadOnly Property Dock As DockControl
        Get
            Return PaletteSet.All(0)(0)
        End Get
    End Property

    Shared ReadOnly Property V As MultiMapFrame
        Get
            Return Dock.Controls("UrbexViewer1")
        End Get
    End Property

    Shared Function Ents(Of T)(Optional layer As String = Nothing, Optional d As AcadDocument = Nothing) As T()
        Return (If(d, Host.ActiveDocument)).ModelSpace.OfType(Of T).Where(Function(e) layer Is Nothing OrElse CObj(e).Layer = layer).ToArray()
    End Function

    Shared Function Layer(name As String) As AcadLayer
        Return Host.ActiveDocument.Layers.Cast(Of AcadLayer).FirstOrDefault(Function(l) l.Name = name)
    End Function

    Shared Function Xy(p As IEnumerable(Of Double)) As String
        Return String.Join(" ", p)
    End Function

    ' Lays the view's corners out as the closed outline the plug-in draws, UL UR LR LL UL.
    Shared Function Outlines(total As Boolean) As String()
        Return Enumerable.Range(1, 5).Where(Function(i) V.Views(i).Active).Select(Function(i) If(total, V.Views(i).Total, V.Views(i).Visible)).Select(Function(e) Xy(e.Concat(e.Take(2)))).ToArray()
    End Function

    Shared Function Drawn(layerName As String) As String()
        Return Ents(Of AcadLWPolyline)(layerName).Select(Function(p) Xy(p.Coordinates)).ToArray()
    End Function

    ' Answers the modal dialogs opened while act runs, in turn: a button's text, or the text typed into an input box before OK.
    ' A dialog with no answer left is closed, so none stays open. Returns each dialog's message (an input box's prompt).
    Shared Function Dialogs(act As Action, ParamArray answers As String()) As List(Of String)
        Dim seen As New List(Of String), q As New Queue(Of String)(answers)
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToArray()
                                       Dim cs = All(f), tb = cs.OfType(Of TextBox).FirstOrDefault(), a = If(q.Count > 0, q.Dequeue(), Nothing)
                                       Dim msg = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(f)
                                       seen.Add(If(msg, cs.OfType(Of Label).Select(Function(l) l.Text).FirstOrDefault()))
                                       If tb IsNot Nothing AndAlso a IsNot Nothing Then tb.Text = a : a = "OK"
                                       Dim b = cs.OfType(Of Button).FirstOrDefault(Function(x) x.Text.Replace("&", "") = a)
                                       If b Is Nothing Then f.Close() Else b.PerformClick()
                                   Next
                               End Sub
            t.Start()
            act()
        End Using
        Return seen
    End Function

    Shared Function All(c As Control) As Control()
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) All(x).Concat({x})).ToArray()
    End Function
End Class

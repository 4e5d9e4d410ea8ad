' Holds a quadrilateral as four named corners and draws it into AutoCAD model space through the
' COM interop API. The result is a closed lightweight polyline on a given layer.
Imports Autodesk.AutoCAD.DatabaseServices
Imports System.Runtime.ExceptionServices

Public Class Bound

    Public ULx As Double
    Public ULy As Double
    Public URx As Double
    Public URy As Double
    Public LRx As Double
    Public LRy As Double
    Public LLx As Double
    Public LLy As Double
    ''' <summary>
    ''' False from the constructor until SetValues has stored all eight coordinates.
    ''' </summary>
    Public initialized As Boolean

    Public Sub SetValues(ByVal dULx As Double, ByVal dULy As Double, ByVal dURx As Double, ByVal dURy As Double, ByVal dLRx As Double, ByVal dLRy As Double, ByVal dLLx As Double, ByVal dLLy As Double)
        Me.ULx = dULx
        Me.ULy = dULy
        Me.URx = dURx
        Me.URy = dURy
        Me.LRx = dLRx
        Me.LRy = dLRy
        Me.LLx = dLLx
        Me.LLy = dLLy
        Me.initialized = True
    End Sub

    ''' <summary>
    ''' The attribute lets the catch below also receive corrupted-state exceptions such as access
    ''' violations, so a failure while drawing yields Nothing instead of ending the process.
    ''' </summary>
    <HandleProcessCorruptedStateExceptions()> _
    Public Function AsPolyline(ByRef doc As Autodesk.AutoCAD.Interop.AcadDocument, ByRef layername As String) As Autodesk.AutoCAD.Interop.Common.AcadLWPolyline

        Dim pline As Autodesk.AutoCAD.Interop.Common.AcadLWPolyline = Nothing

        Try

            ' Ten doubles hold five x,y vertices in the order UL, UR, LR, LL, UL. Repeating the
            ' first corner at the end closes the outline.
            Dim arrEx(9) As Double
            arrEx(0) = Me.ULx
            arrEx(1) = Me.ULy
            arrEx(2) = Me.URx
            arrEx(3) = Me.URy
            arrEx(4) = Me.LRx
            arrEx(5) = Me.LRy
            arrEx(6) = Me.LLx
            arrEx(7) = Me.LLy
            arrEx(8) = Me.ULx
            arrEx(9) = Me.ULy
            pline = doc.ModelSpace.AddLightWeightPolyline(arrEx)
            pline.color = Autodesk.AutoCAD.Interop.Common.ACAD_COLOR.acByLayer
            pline.Layer = layername
            pline.Update()

        Catch ex As System.Exception

            Return Nothing

        End Try
        Return pline

    End Function

    Sub New()
        Me.initialized = False
    End Sub

End Class

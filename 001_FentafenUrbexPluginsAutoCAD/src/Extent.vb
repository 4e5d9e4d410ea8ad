' Keeps an axis-aligned bounding rectangle and grows it from four corner points on each MergeBound
' call. Until the first merge, initialized stays False and IsInside rejects every point; after
' that it passes the stored bounds to IsInsideExtent. IsGeometryPartiallyInside tests the vertices
' of AutoCAD lightweight polylines, lines and points against the rectangle, returning True at the
' first vertex inside and False otherwise or on any error.
Imports Autodesk.AutoCad.Interop
Imports Autodesk.AutoCad.Interop.Common

Public Class Extent
    Public Minx As Double
    Public Miny As Double
    Public Maxx As Double
    Public Maxy As Double

    ''' <summary>
    ''' Stays False until the first MergeBound, so zero-valued bounds are never mistaken for a real
    ''' extent.
    ''' </summary>
    Public initialized As Boolean = False


    Friend Sub New()

    End Sub

    Public Sub MergeBound(ByVal dULx As Double, ByVal dULy As Double, _
                          ByVal dURx As Double, ByVal dURy As Double, _
                          ByVal dLRx As Double, ByVal dLRy As Double, _
                          ByVal dLLx As Double, ByVal dLLy As Double)


        ' The current bounds join the four corners as two extra entries, so the result is the
        ' union. Example: stored Minx=0, Maxx=10 and corner x values 5..20 give Minx=0, Maxx=20.
        If initialized Then
            'Read existing
            Dim xCoordinates(5) As Double
            Dim yCoordinates(5) As Double
            'Determine lower left and upper right
            xCoordinates(0) = dULx
            xCoordinates(1) = dURx
            xCoordinates(2) = dLLx
            xCoordinates(3) = dLRx

            xCoordinates(4) = Minx
            xCoordinates(5) = Maxx

            yCoordinates(0) = dULy
            yCoordinates(1) = dURy
            yCoordinates(2) = dLLy
            yCoordinates(3) = dLRy

            yCoordinates(4) = Miny
            yCoordinates(5) = Maxy

            Minx = Minimum(xCoordinates)
            Miny = Minimum(yCoordinates)
            Maxx = Maximum(xCoordinates)
            Maxy = Maximum(yCoordinates)
        Else

            ' On the first merge only the corners count, so the default zero fields cannot stretch
            ' the box toward the origin.
            Dim xCoordinates(3) As Double
            Dim yCoordinates(3) As Double
            'Determine lower left and upper right
            xCoordinates(0) = dULx
            xCoordinates(1) = dURx
            xCoordinates(2) = dLLx
            xCoordinates(3) = dLRx

            yCoordinates(0) = dULy
            yCoordinates(1) = dURy
            yCoordinates(2) = dLLy
            yCoordinates(3) = dLRy

            Minx = Minimum(xCoordinates)
            Miny = Minimum(yCoordinates)
            Maxx = Maximum(xCoordinates)
            Maxy = Maximum(yCoordinates)

            initialized = True
        End If
    End Sub

    ''' <summary>
    ''' Determines if the coordinate is inside the minimum and maximum values.
    ''' </summary>
    ''' <param name="X">X coordinate</param>
    ''' <param name="Y">Y coordinate</param>
    Public Function IsInside(ByVal X As Double, ByVal Y As Double) As Boolean
        ' An extent that has never been merged contains no point.
        If initialized = False Then
            Return False
        End If
        Return IsInsideExtent(X, Y, Minx, Miny, Maxx, Maxy)
    End Function

    Public Function IsGeometryPartiallyInside(ByRef elem As AcadEntity) As Boolean
        ' Any runtime error, such as a failed cast or a failing COM property, jumps to
        ' Catch_Statement and yields False.
        On Error GoTo Catch_Statement
        With elem
            If .ObjectName = "AcDbPolyline" Then

                'Cast to polyline
                Dim lnElement As AcadLWPolyline = CType(elem, AcadLWPolyline)
                'Fetch the coordinate array of the lwPolyline
                Dim dCoord As Double() = lnElement.Coordinates

                ' Coordinates is a flat list of x,y pairs, so stepping by 2 puts y at index+1.
                ' Example: {1,2,3,4} is tested as (1,2), then (3,4).
                For index As Integer = dCoord.GetLowerBound(0) To dCoord.GetUpperBound(0) Step 2
                    Dim x As Double = dCoord(index)
                    Dim y As Double = dCoord(index + 1)
                    If IsInside(x, y) Then Return True
                Next

            ElseIf .ObjectName = "AcDbLine" Then
                Dim lnElement As AcadLine = CType(elem, AcadLine)

                ' Only the endpoints are tested, so a line crossing the extent with both ends
                ' outside gives False. Or evaluates both calls.
                If IsInside(lnElement.StartPoint(0), lnElement.StartPoint(1)) _
                    Or IsInside(lnElement.EndPoint(0), lnElement.EndPoint(1)) Then
                    Return True
                End If
            ElseIf .ObjectName = "AcDbPoint" Then
                'Fetch the point type entity
                Dim ptElement As AcadPoint = CType(elem, AcadPoint)

                If IsInside(ptElement.Coordinates(0), ptElement.Coordinates(1)) Then Return True
            End If
        End With

        'If the type of the entity is not covered for the moment then do not comply
Catch_Statement:
        ' Also reached by fall-through, for other entity types or when no vertex is inside.
        Return False
    End Function

End Class

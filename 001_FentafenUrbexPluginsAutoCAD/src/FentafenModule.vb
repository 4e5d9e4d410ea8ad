''' <summary>
''' Small numeric helpers that find the lowest or highest value in a Double array and test whether a
''' point lies in an axis-aligned extent.
''' </summary>
Friend Module FentafenModule

    Public Function Minimum(ByRef values() As Double) As Double

        Dim ret As Double = 0.0
        ' Scanning starts at values(1), so an array whose upper bound is below 1 makes this read
        ' throw.
        ret = values(1)
        For idx As Integer = 2 To values.GetUpperBound(0)
            If values(idx) < ret Then ret = values(idx)
        Next

        Return ret

    End Function

    Public Function Maximum(ByRef values() As Double) As Double

        Dim ret As Double = 0.0

        ret = values(1)

        For idx As Integer = 2 To values.GetUpperBound(0)
            If values(idx) > ret Then ret = values(idx)
        Next

        Return ret

    End Function

    ''' <summary>
    ''' Bounds are inclusive, so a point with X = Maxx counts as inside.
    ''' </summary>
    Public Function IsInsideExtent(ByRef X As Double, ByRef Y As Double, ByRef Minx As Double, ByRef Miny As Double, ByRef Maxx As Double, ByRef Maxy As Double) As Boolean

        If X < Minx Or X > Maxx Then
            Return False
        End If

        If Y < Miny Or Y > Maxy Then
            Return False
        End If

        Return True

    End Function

End Module 'FentafenModule

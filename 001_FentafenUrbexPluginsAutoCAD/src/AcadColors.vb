' Converts an AutoCAD interop color object into separate red, green and blue integer components.
' Colors stored as explicit RGB are read straight from the color object, while colors given by
' index, or marked ByLayer, are resolved through a 255-row lookup table that the constructor fills
' once per instance. The three accessor methods repeat the same branch on the color method and
' differ only in which RGB property or table column they read, so a change to one branch usually
' needs the same change in the other two. Any color method outside the three handled ones yields 0
' for every component.
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

''' <summary>
''' The private table has rows 0 to 254 and columns 0 to 2. Row r holds the entry for color index r
''' + 1, and columns 0, 1 and 2 are read by the red, green and blue accessors. It is filled once in
''' the constructor and only read afterwards. Because New is Friend, only code in this assembly can
''' create an instance.
''' </summary>
Public Class AcadColors
    '---------------------------------------------------------------------------------------------------------------------
    ' ---  Private field ---
    '---------------------------------------------------------------------------------------------------------------------
    Private m_cacad_Color_Table(0 To 254, 0 To 2) As Byte 'AutoCAD colortable
    '---------------------------------------------------------------------------------------------------------------------
    ' --- Returns acadcolor's red component ---
    '--------------------------------------------------------------------------------------------------------------------- 
    Public Function AcadColorToRed(ByRef acadColor As AcadAcCmColor) As Integer
        ' Starts at 0, so a color method that matches neither branch falls through and returns 0,
        ' which a caller cannot tell apart from a genuine zero red component.
        Dim _colorRed As Integer = 0
        If acadColor.ColorMethod = AcColorMethod.acColorMethodByRGB Then
            ' The RGB path bypasses the table entirely, so it is the only path on which ColorIndex
            ' is not read and the array access below cannot throw.
            _colorRed = acadColor.Red
        ElseIf acadColor.ColorMethod = AcColorMethod.acColorMethodByACI Or acadColor.ColorMethod = AcColorMethod.acColorMethodByLayer Then
            ' The lookup uses ColorIndex minus one because the table rows start at 0 while the
            ' indexes they serve start at 1; for example ColorIndex 10 reads row 9, column 0,
            ' giving 255. ColorIndex must lie between 1 and 255: 0 becomes row -1 and 256 becomes
            ' row 255, and either raises IndexOutOfRangeException from the array access.
            _colorRed = m_cacad_Color_Table(acadColor.ColorIndex - 1, 0)
        End If
        ' On the table path the Byte widens to Integer, so the result lies between 0 and 255.
        Return _colorRed
    End Function
    '--------------------------------------------------------------------------------------------------------------------- 
    ' --- Returns acadcolor's Green component --- 
    Public Function AcadColorToGreen(ByRef acadColor As AcadAcCmColor) As Integer
        ' Same default-to-0 rule as the red accessor: any color method other than RGB, ACI or
        ' ByLayer returns 0.
        Dim _colorGreen As Integer = 0
        If acadColor.ColorMethod = AcColorMethod.acColorMethodByRGB Then
            _colorGreen = acadColor.Green
        ElseIf acadColor.ColorMethod = AcColorMethod.acColorMethodByACI Or acadColor.ColorMethod = AcColorMethod.acColorMethodByLayer Then
            ' Column 1 is read here. For example, ColorIndex 2 reads row 1 and returns 255, and
            ' ColorIndex 21 reads row 20 and returns 159. The same 1 to 255 range on ColorIndex
            ' applies as in the red accessor.
            _colorGreen = m_cacad_Color_Table(acadColor.ColorIndex - 1, 1)
        End If
        Return _colorGreen
    End Function
    '--------------------------------------------------------------------------------------------------------------------- 
    ' --- Returns acadcolor's Blue component --- 
    Public Function AcadColorToBlue(ByRef acadColor As AcadAcCmColor) As Integer
        ' Defaults to 0 under the same rule as the other two accessors.
        Dim _colorBlue As Integer = 0
        If acadColor.ColorMethod = AcColorMethod.acColorMethodByRGB Then
            _colorBlue = acadColor.Blue
        ElseIf acadColor.ColorMethod = AcColorMethod.acColorMethodByACI Or acadColor.ColorMethod = AcColorMethod.acColorMethodByLayer Then
            ' Column 2 is read here. ColorIndex 5 reads row 4 and returns 255, while ColorIndex 1
            ' reads row 0 and returns 0.
            _colorBlue = m_cacad_Color_Table(acadColor.ColorIndex - 1, 2)
        End If
        Return _colorBlue
    End Function
    '--------------------------------------------------------------------------------------------------------------------- 
    ' --- AutoCAD color Table (255 Colors)--- 
    '--------------------------------------------------------------------------------------------------------------------- 
    Friend Sub New()
        ' Fills every row from 0 to 254 with three explicit bytes, so no lookup lands on an entry
        ' left at the array's default of zero. Rows 0 to 6 serve indexes 1 to 7, and each of their
        ' components is either 0 or 255. Rows 9 to 248 follow in blocks of ten, and rows 249 to
        ' 254 close the table.
        m_cacad_Color_Table(0, 0) = 255 : m_cacad_Color_Table(0, 1) = 0 : m_cacad_Color_Table(0, 2) = 0
        m_cacad_Color_Table(1, 0) = 255 : m_cacad_Color_Table(1, 1) = 255 : m_cacad_Color_Table(1, 2) = 0
        m_cacad_Color_Table(2, 0) = 0 : m_cacad_Color_Table(2, 1) = 255 : m_cacad_Color_Table(2, 2) = 0
        m_cacad_Color_Table(3, 0) = 0 : m_cacad_Color_Table(3, 1) = 255 : m_cacad_Color_Table(3, 2) = 255
        m_cacad_Color_Table(4, 0) = 0 : m_cacad_Color_Table(4, 1) = 0 : m_cacad_Color_Table(4, 2) = 255
        m_cacad_Color_Table(5, 0) = 255 : m_cacad_Color_Table(5, 1) = 0 : m_cacad_Color_Table(5, 2) = 255
        m_cacad_Color_Table(6, 0) = 255 : m_cacad_Color_Table(6, 1) = 255 : m_cacad_Color_Table(6, 2) = 255

        ' Rows 7 and 8 serve indexes 8 and 9 with three equal components of 128 and 192, breaking
        ' from the 0-or-255 pattern of the rows above.
        m_cacad_Color_Table(7, 0) = 128 : m_cacad_Color_Table(7, 1) = 128 : m_cacad_Color_Table(7, 2) = 128
        m_cacad_Color_Table(8, 0) = 192 : m_cacad_Color_Table(8, 1) = 192 : m_cacad_Color_Table(8, 2) = 192
        ' Rows 9 to 18 serve indexes 10 to 19 and set the layout that every later block of ten
        ' repeats. Even offsets step down through maxima of 255, 204, 153, 127 and 76. Each odd
        ' offset raises every component of the row before it to the truncated midpoint with that
        ' maximum, so row 10 is (255, 127, 127), built from row 9's (255, 0, 0) with 127.5
        ' truncated to 127.
        m_cacad_Color_Table(9, 0) = 255 : m_cacad_Color_Table(9, 1) = 0 : m_cacad_Color_Table(9, 2) = 0
        m_cacad_Color_Table(10, 0) = 255 : m_cacad_Color_Table(10, 1) = 127 : m_cacad_Color_Table(10, 2) = 127
        m_cacad_Color_Table(11, 0) = 204 : m_cacad_Color_Table(11, 1) = 0 : m_cacad_Color_Table(11, 2) = 0
        m_cacad_Color_Table(12, 0) = 204 : m_cacad_Color_Table(12, 1) = 102 : m_cacad_Color_Table(12, 2) = 102
        m_cacad_Color_Table(13, 0) = 153 : m_cacad_Color_Table(13, 1) = 0 : m_cacad_Color_Table(13, 2) = 0
        m_cacad_Color_Table(14, 0) = 153 : m_cacad_Color_Table(14, 1) = 76 : m_cacad_Color_Table(14, 2) = 76
        m_cacad_Color_Table(15, 0) = 127 : m_cacad_Color_Table(15, 1) = 0 : m_cacad_Color_Table(15, 2) = 0
        m_cacad_Color_Table(16, 0) = 127 : m_cacad_Color_Table(16, 1) = 63 : m_cacad_Color_Table(16, 2) = 63
        m_cacad_Color_Table(17, 0) = 76 : m_cacad_Color_Table(17, 1) = 0 : m_cacad_Color_Table(17, 2) = 0
        m_cacad_Color_Table(18, 0) = 76 : m_cacad_Color_Table(18, 1) = 38 : m_cacad_Color_Table(18, 2) = 38

        ' Rows 19 to 28 serve indexes 20 to 29. The leading row carries 63 in its middle
        ' component, and the darker even rows shrink it with the maximum as 51, 38, 31 and 19,
        ' keeping about a quarter of each step's top value.
        m_cacad_Color_Table(19, 0) = 255 : m_cacad_Color_Table(19, 1) = 63 : m_cacad_Color_Table(19, 2) = 0
        m_cacad_Color_Table(20, 0) = 255 : m_cacad_Color_Table(20, 1) = 159 : m_cacad_Color_Table(20, 2) = 127
        m_cacad_Color_Table(21, 0) = 204 : m_cacad_Color_Table(21, 1) = 51 : m_cacad_Color_Table(21, 2) = 0
        m_cacad_Color_Table(22, 0) = 204 : m_cacad_Color_Table(22, 1) = 127 : m_cacad_Color_Table(22, 2) = 102
        m_cacad_Color_Table(23, 0) = 153 : m_cacad_Color_Table(23, 1) = 38 : m_cacad_Color_Table(23, 2) = 0
        m_cacad_Color_Table(24, 0) = 153 : m_cacad_Color_Table(24, 1) = 95 : m_cacad_Color_Table(24, 2) = 76
        m_cacad_Color_Table(25, 0) = 127 : m_cacad_Color_Table(25, 1) = 31 : m_cacad_Color_Table(25, 2) = 0
        m_cacad_Color_Table(26, 0) = 127 : m_cacad_Color_Table(26, 1) = 79 : m_cacad_Color_Table(26, 2) = 63
        m_cacad_Color_Table(27, 0) = 76 : m_cacad_Color_Table(27, 1) = 19 : m_cacad_Color_Table(27, 2) = 0
        m_cacad_Color_Table(28, 0) = 76 : m_cacad_Color_Table(28, 1) = 47 : m_cacad_Color_Table(28, 2) = 38

        ' Rows 29 to 38 serve indexes 30 to 39. The leading row's middle component is now 127, so
        ' ColorIndex 30 yields 255, 127 and 0, and row 30 lifts 127 to (127 + 255) / 2 = 191.
        m_cacad_Color_Table(29, 0) = 255 : m_cacad_Color_Table(29, 1) = 127 : m_cacad_Color_Table(29, 2) = 0
        m_cacad_Color_Table(30, 0) = 255 : m_cacad_Color_Table(30, 1) = 191 : m_cacad_Color_Table(30, 2) = 127
        m_cacad_Color_Table(31, 0) = 204 : m_cacad_Color_Table(31, 1) = 102 : m_cacad_Color_Table(31, 2) = 0
        m_cacad_Color_Table(32, 0) = 204 : m_cacad_Color_Table(32, 1) = 153 : m_cacad_Color_Table(32, 2) = 102
        m_cacad_Color_Table(33, 0) = 153 : m_cacad_Color_Table(33, 1) = 76 : m_cacad_Color_Table(33, 2) = 0
        m_cacad_Color_Table(34, 0) = 153 : m_cacad_Color_Table(34, 1) = 114 : m_cacad_Color_Table(34, 2) = 76
        m_cacad_Color_Table(35, 0) = 127 : m_cacad_Color_Table(35, 1) = 63 : m_cacad_Color_Table(35, 2) = 0
        m_cacad_Color_Table(36, 0) = 127 : m_cacad_Color_Table(36, 1) = 95 : m_cacad_Color_Table(36, 2) = 63
        m_cacad_Color_Table(37, 0) = 76 : m_cacad_Color_Table(37, 1) = 38 : m_cacad_Color_Table(37, 2) = 0
        m_cacad_Color_Table(38, 0) = 76 : m_cacad_Color_Table(38, 1) = 57 : m_cacad_Color_Table(38, 2) = 38

        ' Rows 39 to 48 serve indexes 40 to 49, with a leading middle component of 191. In row 42,
        ' row 41's 153 and 0 rise toward the 204 maximum as 178 and 102, both truncated midpoints.
        m_cacad_Color_Table(39, 0) = 255 : m_cacad_Color_Table(39, 1) = 191 : m_cacad_Color_Table(39, 2) = 0
        m_cacad_Color_Table(40, 0) = 255 : m_cacad_Color_Table(40, 1) = 223 : m_cacad_Color_Table(40, 2) = 127
        m_cacad_Color_Table(41, 0) = 204 : m_cacad_Color_Table(41, 1) = 153 : m_cacad_Color_Table(41, 2) = 0
        m_cacad_Color_Table(42, 0) = 204 : m_cacad_Color_Table(42, 1) = 178 : m_cacad_Color_Table(42, 2) = 102
        m_cacad_Color_Table(43, 0) = 153 : m_cacad_Color_Table(43, 1) = 114 : m_cacad_Color_Table(43, 2) = 0
        m_cacad_Color_Table(44, 0) = 153 : m_cacad_Color_Table(44, 1) = 133 : m_cacad_Color_Table(44, 2) = 76
        m_cacad_Color_Table(45, 0) = 127 : m_cacad_Color_Table(45, 1) = 95 : m_cacad_Color_Table(45, 2) = 0
        m_cacad_Color_Table(46, 0) = 127 : m_cacad_Color_Table(46, 1) = 111 : m_cacad_Color_Table(46, 2) = 63
        m_cacad_Color_Table(47, 0) = 76 : m_cacad_Color_Table(47, 1) = 57 : m_cacad_Color_Table(47, 2) = 0
        m_cacad_Color_Table(48, 0) = 76 : m_cacad_Color_Table(48, 1) = 66 : m_cacad_Color_Table(48, 2) = 38

        ' Rows 49 to 58 serve indexes 50 to 59, and the first two components are equal at every
        ' step. The third step's maximum is 152 here and in every later block, against 153 in rows
        ' 9 to 48, so row 54 raises only the third component, to 76.
        m_cacad_Color_Table(49, 0) = 255 : m_cacad_Color_Table(49, 1) = 255 : m_cacad_Color_Table(49, 2) = 0
        m_cacad_Color_Table(50, 0) = 255 : m_cacad_Color_Table(50, 1) = 255 : m_cacad_Color_Table(50, 2) = 127
        m_cacad_Color_Table(51, 0) = 204 : m_cacad_Color_Table(51, 1) = 204 : m_cacad_Color_Table(51, 2) = 0
        m_cacad_Color_Table(52, 0) = 204 : m_cacad_Color_Table(52, 1) = 204 : m_cacad_Color_Table(52, 2) = 102
        m_cacad_Color_Table(53, 0) = 152 : m_cacad_Color_Table(53, 1) = 152 : m_cacad_Color_Table(53, 2) = 0
        m_cacad_Color_Table(54, 0) = 152 : m_cacad_Color_Table(54, 1) = 152 : m_cacad_Color_Table(54, 2) = 76
        m_cacad_Color_Table(55, 0) = 127 : m_cacad_Color_Table(55, 1) = 127 : m_cacad_Color_Table(55, 2) = 0
        m_cacad_Color_Table(56, 0) = 127 : m_cacad_Color_Table(56, 1) = 127 : m_cacad_Color_Table(56, 2) = 63
        m_cacad_Color_Table(57, 0) = 76 : m_cacad_Color_Table(57, 1) = 76 : m_cacad_Color_Table(57, 2) = 0
        m_cacad_Color_Table(58, 0) = 76 : m_cacad_Color_Table(58, 1) = 76 : m_cacad_Color_Table(58, 2) = 38

        ' Rows 59 to 68 serve indexes 60 to 69. The middle component now holds 255 while the first
        ' drops to 191 in the leading row, and row 64 lifts row 63's 114 and 0 to 133 and 76
        ' against the 152 maximum.
        m_cacad_Color_Table(59, 0) = 191 : m_cacad_Color_Table(59, 1) = 255 : m_cacad_Color_Table(59, 2) = 0
        m_cacad_Color_Table(60, 0) = 223 : m_cacad_Color_Table(60, 1) = 255 : m_cacad_Color_Table(60, 2) = 127
        m_cacad_Color_Table(61, 0) = 153 : m_cacad_Color_Table(61, 1) = 204 : m_cacad_Color_Table(61, 2) = 0
        m_cacad_Color_Table(62, 0) = 178 : m_cacad_Color_Table(62, 1) = 204 : m_cacad_Color_Table(62, 2) = 102
        m_cacad_Color_Table(63, 0) = 114 : m_cacad_Color_Table(63, 1) = 152 : m_cacad_Color_Table(63, 2) = 0
        m_cacad_Color_Table(64, 0) = 133 : m_cacad_Color_Table(64, 1) = 152 : m_cacad_Color_Table(64, 2) = 76
        m_cacad_Color_Table(65, 0) = 95 : m_cacad_Color_Table(65, 1) = 127 : m_cacad_Color_Table(65, 2) = 0
        m_cacad_Color_Table(66, 0) = 111 : m_cacad_Color_Table(66, 1) = 127 : m_cacad_Color_Table(66, 2) = 63
        m_cacad_Color_Table(67, 0) = 57 : m_cacad_Color_Table(67, 1) = 76 : m_cacad_Color_Table(67, 2) = 0
        m_cacad_Color_Table(68, 0) = 66 : m_cacad_Color_Table(68, 1) = 76 : m_cacad_Color_Table(68, 2) = 38

        ' Rows 69 to 78 serve indexes 70 to 79, with a leading row of (127, 255, 0). ColorIndex 74
        ' reads row 73 and returns 76, 152 and 0 from the three accessors.
        m_cacad_Color_Table(69, 0) = 127 : m_cacad_Color_Table(69, 1) = 255 : m_cacad_Color_Table(69, 2) = 0
        m_cacad_Color_Table(70, 0) = 191 : m_cacad_Color_Table(70, 1) = 255 : m_cacad_Color_Table(70, 2) = 127
        m_cacad_Color_Table(71, 0) = 102 : m_cacad_Color_Table(71, 1) = 204 : m_cacad_Color_Table(71, 2) = 0
        m_cacad_Color_Table(72, 0) = 153 : m_cacad_Color_Table(72, 1) = 204 : m_cacad_Color_Table(72, 2) = 102
        m_cacad_Color_Table(73, 0) = 76 : m_cacad_Color_Table(73, 1) = 152 : m_cacad_Color_Table(73, 2) = 0
        m_cacad_Color_Table(74, 0) = 114 : m_cacad_Color_Table(74, 1) = 152 : m_cacad_Color_Table(74, 2) = 76
        m_cacad_Color_Table(75, 0) = 63 : m_cacad_Color_Table(75, 1) = 127 : m_cacad_Color_Table(75, 2) = 0
        m_cacad_Color_Table(76, 0) = 95 : m_cacad_Color_Table(76, 1) = 127 : m_cacad_Color_Table(76, 2) = 63
        m_cacad_Color_Table(77, 0) = 38 : m_cacad_Color_Table(77, 1) = 76 : m_cacad_Color_Table(77, 2) = 0
        m_cacad_Color_Table(78, 0) = 57 : m_cacad_Color_Table(78, 1) = 76 : m_cacad_Color_Table(78, 2) = 38

        ' Rows 79 to 88 serve indexes 80 to 89. The first component is down to 63 in the leading
        ' row and scales through 51, 38, 31 and 19 in the darker even rows.
        m_cacad_Color_Table(79, 0) = 63 : m_cacad_Color_Table(79, 1) = 255 : m_cacad_Color_Table(79, 2) = 0
        m_cacad_Color_Table(80, 0) = 159 : m_cacad_Color_Table(80, 1) = 255 : m_cacad_Color_Table(80, 2) = 127
        m_cacad_Color_Table(81, 0) = 51 : m_cacad_Color_Table(81, 1) = 204 : m_cacad_Color_Table(81, 2) = 0
        m_cacad_Color_Table(82, 0) = 127 : m_cacad_Color_Table(82, 1) = 204 : m_cacad_Color_Table(82, 2) = 102
        m_cacad_Color_Table(83, 0) = 38 : m_cacad_Color_Table(83, 1) = 152 : m_cacad_Color_Table(83, 2) = 0
        m_cacad_Color_Table(84, 0) = 95 : m_cacad_Color_Table(84, 1) = 152 : m_cacad_Color_Table(84, 2) = 76
        m_cacad_Color_Table(85, 0) = 31 : m_cacad_Color_Table(85, 1) = 127 : m_cacad_Color_Table(85, 2) = 0
        m_cacad_Color_Table(86, 0) = 79 : m_cacad_Color_Table(86, 1) = 127 : m_cacad_Color_Table(86, 2) = 63
        m_cacad_Color_Table(87, 0) = 19 : m_cacad_Color_Table(87, 1) = 76 : m_cacad_Color_Table(87, 2) = 0
        m_cacad_Color_Table(88, 0) = 47 : m_cacad_Color_Table(88, 1) = 76 : m_cacad_Color_Table(88, 2) = 38

        ' Rows 89 to 98 serve indexes 90 to 99. Only the middle component is non-zero in the even
        ' rows, so their paler partners raise the other two together, as in row 96 with (63, 127,
        ' 63).
        m_cacad_Color_Table(89, 0) = 0 : m_cacad_Color_Table(89, 1) = 255 : m_cacad_Color_Table(89, 2) = 0
        m_cacad_Color_Table(90, 0) = 127 : m_cacad_Color_Table(90, 1) = 255 : m_cacad_Color_Table(90, 2) = 127
        m_cacad_Color_Table(91, 0) = 0 : m_cacad_Color_Table(91, 1) = 204 : m_cacad_Color_Table(91, 2) = 0
        m_cacad_Color_Table(92, 0) = 102 : m_cacad_Color_Table(92, 1) = 204 : m_cacad_Color_Table(92, 2) = 102
        m_cacad_Color_Table(93, 0) = 0 : m_cacad_Color_Table(93, 1) = 152 : m_cacad_Color_Table(93, 2) = 0
        m_cacad_Color_Table(94, 0) = 76 : m_cacad_Color_Table(94, 1) = 152 : m_cacad_Color_Table(94, 2) = 76
        m_cacad_Color_Table(95, 0) = 0 : m_cacad_Color_Table(95, 1) = 127 : m_cacad_Color_Table(95, 2) = 0
        m_cacad_Color_Table(96, 0) = 63 : m_cacad_Color_Table(96, 1) = 127 : m_cacad_Color_Table(96, 2) = 63
        m_cacad_Color_Table(97, 0) = 0 : m_cacad_Color_Table(97, 1) = 76 : m_cacad_Color_Table(97, 2) = 0
        m_cacad_Color_Table(98, 0) = 38 : m_cacad_Color_Table(98, 1) = 76 : m_cacad_Color_Table(98, 2) = 38

        ' Rows 99 to 108 serve indexes 100 to 109. The third component now climbs from 0 and
        ' reaches 63 in the leading row, and row 100 becomes (127, 255, 159) by the midpoint rule.
        m_cacad_Color_Table(99, 0) = 0 : m_cacad_Color_Table(99, 1) = 255 : m_cacad_Color_Table(99, 2) = 63
        m_cacad_Color_Table(100, 0) = 127 : m_cacad_Color_Table(100, 1) = 255 : m_cacad_Color_Table(100, 2) = 159
        m_cacad_Color_Table(101, 0) = 0 : m_cacad_Color_Table(101, 1) = 204 : m_cacad_Color_Table(101, 2) = 51
        m_cacad_Color_Table(102, 0) = 102 : m_cacad_Color_Table(102, 1) = 204 : m_cacad_Color_Table(102, 2) = 127
        m_cacad_Color_Table(103, 0) = 0 : m_cacad_Color_Table(103, 1) = 152 : m_cacad_Color_Table(103, 2) = 38
        m_cacad_Color_Table(104, 0) = 76 : m_cacad_Color_Table(104, 1) = 152 : m_cacad_Color_Table(104, 2) = 95
        m_cacad_Color_Table(105, 0) = 0 : m_cacad_Color_Table(105, 1) = 127 : m_cacad_Color_Table(105, 2) = 31
        m_cacad_Color_Table(106, 0) = 63 : m_cacad_Color_Table(106, 1) = 127 : m_cacad_Color_Table(106, 2) = 79
        m_cacad_Color_Table(107, 0) = 0 : m_cacad_Color_Table(107, 1) = 76 : m_cacad_Color_Table(107, 2) = 19
        m_cacad_Color_Table(108, 0) = 38 : m_cacad_Color_Table(108, 1) = 76 : m_cacad_Color_Table(108, 2) = 47


        ' Rows 109 to 118 serve indexes 110 to 119, with the leading row's third component at 127.
        ' ColorIndex 116 reads row 115 and returns 0, 127 and 63.
        m_cacad_Color_Table(109, 0) = 0 : m_cacad_Color_Table(109, 1) = 255 : m_cacad_Color_Table(109, 2) = 127
        m_cacad_Color_Table(110, 0) = 127 : m_cacad_Color_Table(110, 1) = 255 : m_cacad_Color_Table(110, 2) = 191
        m_cacad_Color_Table(111, 0) = 0 : m_cacad_Color_Table(111, 1) = 204 : m_cacad_Color_Table(111, 2) = 102
        m_cacad_Color_Table(112, 0) = 102 : m_cacad_Color_Table(112, 1) = 204 : m_cacad_Color_Table(112, 2) = 153
        m_cacad_Color_Table(113, 0) = 0 : m_cacad_Color_Table(113, 1) = 152 : m_cacad_Color_Table(113, 2) = 76
        m_cacad_Color_Table(114, 0) = 76 : m_cacad_Color_Table(114, 1) = 152 : m_cacad_Color_Table(114, 2) = 114
        m_cacad_Color_Table(115, 0) = 0 : m_cacad_Color_Table(115, 1) = 127 : m_cacad_Color_Table(115, 2) = 63
        m_cacad_Color_Table(116, 0) = 63 : m_cacad_Color_Table(116, 1) = 127 : m_cacad_Color_Table(116, 2) = 95
        m_cacad_Color_Table(117, 0) = 0 : m_cacad_Color_Table(117, 1) = 76 : m_cacad_Color_Table(117, 2) = 38
        m_cacad_Color_Table(118, 0) = 38 : m_cacad_Color_Table(118, 1) = 76 : m_cacad_Color_Table(118, 2) = 57

        ' Rows 119 to 128 serve indexes 120 to 129, with the leading third component at 191. In
        ' row 122 the third component, 178, is the truncated midpoint of row 121's 153 and the 204
        ' maximum.
        m_cacad_Color_Table(119, 0) = 0 : m_cacad_Color_Table(119, 1) = 255 : m_cacad_Color_Table(119, 2) = 191
        m_cacad_Color_Table(120, 0) = 127 : m_cacad_Color_Table(120, 1) = 255 : m_cacad_Color_Table(120, 2) = 223
        m_cacad_Color_Table(121, 0) = 0 : m_cacad_Color_Table(121, 1) = 204 : m_cacad_Color_Table(121, 2) = 153
        m_cacad_Color_Table(122, 0) = 102 : m_cacad_Color_Table(122, 1) = 204 : m_cacad_Color_Table(122, 2) = 178
        m_cacad_Color_Table(123, 0) = 0 : m_cacad_Color_Table(123, 1) = 152 : m_cacad_Color_Table(123, 2) = 114
        m_cacad_Color_Table(124, 0) = 76 : m_cacad_Color_Table(124, 1) = 152 : m_cacad_Color_Table(124, 2) = 133
        m_cacad_Color_Table(125, 0) = 0 : m_cacad_Color_Table(125, 1) = 127 : m_cacad_Color_Table(125, 2) = 95
        m_cacad_Color_Table(126, 0) = 63 : m_cacad_Color_Table(126, 1) = 127 : m_cacad_Color_Table(126, 2) = 111
        m_cacad_Color_Table(127, 0) = 0 : m_cacad_Color_Table(127, 1) = 76 : m_cacad_Color_Table(127, 2) = 57
        m_cacad_Color_Table(128, 0) = 38 : m_cacad_Color_Table(128, 1) = 76 : m_cacad_Color_Table(128, 2) = 66

        ' Rows 129 to 138 serve indexes 130 to 139. The second and third components are equal at
        ' every step, so each paler row changes only the first component; for example, row 130 is
        ' (127, 255, 255).
        m_cacad_Color_Table(129, 0) = 0 : m_cacad_Color_Table(129, 1) = 255 : m_cacad_Color_Table(129, 2) = 255
        m_cacad_Color_Table(130, 0) = 127 : m_cacad_Color_Table(130, 1) = 255 : m_cacad_Color_Table(130, 2) = 255
        m_cacad_Color_Table(131, 0) = 0 : m_cacad_Color_Table(131, 1) = 204 : m_cacad_Color_Table(131, 2) = 204
        m_cacad_Color_Table(132, 0) = 102 : m_cacad_Color_Table(132, 1) = 204 : m_cacad_Color_Table(132, 2) = 204
        m_cacad_Color_Table(133, 0) = 0 : m_cacad_Color_Table(133, 1) = 152 : m_cacad_Color_Table(133, 2) = 152
        m_cacad_Color_Table(134, 0) = 76 : m_cacad_Color_Table(134, 1) = 152 : m_cacad_Color_Table(134, 2) = 152
        m_cacad_Color_Table(135, 0) = 0 : m_cacad_Color_Table(135, 1) = 127 : m_cacad_Color_Table(135, 2) = 127
        m_cacad_Color_Table(136, 0) = 63 : m_cacad_Color_Table(136, 1) = 127 : m_cacad_Color_Table(136, 2) = 127
        m_cacad_Color_Table(137, 0) = 0 : m_cacad_Color_Table(137, 1) = 76 : m_cacad_Color_Table(137, 2) = 76
        m_cacad_Color_Table(138, 0) = 38 : m_cacad_Color_Table(138, 1) = 76 : m_cacad_Color_Table(138, 2) = 76

        ' Rows 139 to 148 serve indexes 140 to 149. The third component now holds the maximum
        ' while the middle one falls from 191, so ColorIndex 143 reads row 142 and returns 102,
        ' 178 and 204.
        m_cacad_Color_Table(139, 0) = 0 : m_cacad_Color_Table(139, 1) = 191 : m_cacad_Color_Table(139, 2) = 255
        m_cacad_Color_Table(140, 0) = 127 : m_cacad_Color_Table(140, 1) = 223 : m_cacad_Color_Table(140, 2) = 255
        m_cacad_Color_Table(141, 0) = 0 : m_cacad_Color_Table(141, 1) = 153 : m_cacad_Color_Table(141, 2) = 204
        m_cacad_Color_Table(142, 0) = 102 : m_cacad_Color_Table(142, 1) = 178 : m_cacad_Color_Table(142, 2) = 204
        m_cacad_Color_Table(143, 0) = 0 : m_cacad_Color_Table(143, 1) = 114 : m_cacad_Color_Table(143, 2) = 152
        m_cacad_Color_Table(144, 0) = 76 : m_cacad_Color_Table(144, 1) = 133 : m_cacad_Color_Table(144, 2) = 152
        m_cacad_Color_Table(145, 0) = 0 : m_cacad_Color_Table(145, 1) = 95 : m_cacad_Color_Table(145, 2) = 127
        m_cacad_Color_Table(146, 0) = 63 : m_cacad_Color_Table(146, 1) = 111 : m_cacad_Color_Table(146, 2) = 127
        m_cacad_Color_Table(147, 0) = 0 : m_cacad_Color_Table(147, 1) = 57 : m_cacad_Color_Table(147, 2) = 76
        m_cacad_Color_Table(148, 0) = 38 : m_cacad_Color_Table(148, 1) = 66 : m_cacad_Color_Table(148, 2) = 76

        ' Rows 149 to 158 serve indexes 150 to 159. The leading row has 127 in the middle and 255
        ' in the third component, and in the darker even rows the middle component scales to 102,
        ' 76, 63 and 38.
        m_cacad_Color_Table(149, 0) = 0 : m_cacad_Color_Table(149, 1) = 127 : m_cacad_Color_Table(149, 2) = 255
        m_cacad_Color_Table(150, 0) = 127 : m_cacad_Color_Table(150, 1) = 191 : m_cacad_Color_Table(150, 2) = 255
        m_cacad_Color_Table(151, 0) = 0 : m_cacad_Color_Table(151, 1) = 102 : m_cacad_Color_Table(151, 2) = 204
        m_cacad_Color_Table(152, 0) = 102 : m_cacad_Color_Table(152, 1) = 153 : m_cacad_Color_Table(152, 2) = 204
        m_cacad_Color_Table(153, 0) = 0 : m_cacad_Color_Table(153, 1) = 76 : m_cacad_Color_Table(153, 2) = 152
        m_cacad_Color_Table(154, 0) = 76 : m_cacad_Color_Table(154, 1) = 114 : m_cacad_Color_Table(154, 2) = 152
        m_cacad_Color_Table(155, 0) = 0 : m_cacad_Color_Table(155, 1) = 63 : m_cacad_Color_Table(155, 2) = 127
        m_cacad_Color_Table(156, 0) = 63 : m_cacad_Color_Table(156, 1) = 95 : m_cacad_Color_Table(156, 2) = 127
        m_cacad_Color_Table(157, 0) = 0 : m_cacad_Color_Table(157, 1) = 38 : m_cacad_Color_Table(157, 2) = 76
        m_cacad_Color_Table(158, 0) = 38 : m_cacad_Color_Table(158, 1) = 57 : m_cacad_Color_Table(158, 2) = 76

        ' Rows 159 to 168 serve indexes 160 to 169. The leading row's middle component is 63, and
        ' the last row of the block, row 168, holds (38, 47, 76).
        m_cacad_Color_Table(159, 0) = 0 : m_cacad_Color_Table(159, 1) = 63 : m_cacad_Color_Table(159, 2) = 255
        m_cacad_Color_Table(160, 0) = 127 : m_cacad_Color_Table(160, 1) = 159 : m_cacad_Color_Table(160, 2) = 255
        m_cacad_Color_Table(161, 0) = 0 : m_cacad_Color_Table(161, 1) = 51 : m_cacad_Color_Table(161, 2) = 204
        m_cacad_Color_Table(162, 0) = 102 : m_cacad_Color_Table(162, 1) = 127 : m_cacad_Color_Table(162, 2) = 204
        m_cacad_Color_Table(163, 0) = 0 : m_cacad_Color_Table(163, 1) = 38 : m_cacad_Color_Table(163, 2) = 152
        m_cacad_Color_Table(164, 0) = 76 : m_cacad_Color_Table(164, 1) = 95 : m_cacad_Color_Table(164, 2) = 152
        m_cacad_Color_Table(165, 0) = 0 : m_cacad_Color_Table(165, 1) = 31 : m_cacad_Color_Table(165, 2) = 127
        m_cacad_Color_Table(166, 0) = 63 : m_cacad_Color_Table(166, 1) = 79 : m_cacad_Color_Table(166, 2) = 127
        m_cacad_Color_Table(167, 0) = 0 : m_cacad_Color_Table(167, 1) = 19 : m_cacad_Color_Table(167, 2) = 76
        m_cacad_Color_Table(168, 0) = 38 : m_cacad_Color_Table(168, 1) = 47 : m_cacad_Color_Table(168, 2) = 76

        ' Rows 169 to 178 serve indexes 170 to 179. Only the third component is non-zero in the
        ' even rows, so ColorIndex 174 reads row 173 and yields 0, 0 and 152.
        m_cacad_Color_Table(169, 0) = 0 : m_cacad_Color_Table(169, 1) = 0 : m_cacad_Color_Table(169, 2) = 255
        m_cacad_Color_Table(170, 0) = 127 : m_cacad_Color_Table(170, 1) = 127 : m_cacad_Color_Table(170, 2) = 255
        m_cacad_Color_Table(171, 0) = 0 : m_cacad_Color_Table(171, 1) = 0 : m_cacad_Color_Table(171, 2) = 204
        m_cacad_Color_Table(172, 0) = 102 : m_cacad_Color_Table(172, 1) = 102 : m_cacad_Color_Table(172, 2) = 204
        m_cacad_Color_Table(173, 0) = 0 : m_cacad_Color_Table(173, 1) = 0 : m_cacad_Color_Table(173, 2) = 152
        m_cacad_Color_Table(174, 0) = 76 : m_cacad_Color_Table(174, 1) = 76 : m_cacad_Color_Table(174, 2) = 152
        m_cacad_Color_Table(175, 0) = 0 : m_cacad_Color_Table(175, 1) = 0 : m_cacad_Color_Table(175, 2) = 127
        m_cacad_Color_Table(176, 0) = 63 : m_cacad_Color_Table(176, 1) = 63 : m_cacad_Color_Table(176, 2) = 127
        m_cacad_Color_Table(177, 0) = 0 : m_cacad_Color_Table(177, 1) = 0 : m_cacad_Color_Table(177, 2) = 76
        m_cacad_Color_Table(178, 0) = 38 : m_cacad_Color_Table(178, 1) = 38 : m_cacad_Color_Table(178, 2) = 76

        ' Rows 179 to 188 serve indexes 180 to 189. The first component now climbs from 0 to 63 in
        ' the leading row while the third stays at the maximum.
        m_cacad_Color_Table(179, 0) = 63 : m_cacad_Color_Table(179, 1) = 0 : m_cacad_Color_Table(179, 2) = 255
        m_cacad_Color_Table(180, 0) = 159 : m_cacad_Color_Table(180, 1) = 127 : m_cacad_Color_Table(180, 2) = 255
        m_cacad_Color_Table(181, 0) = 51 : m_cacad_Color_Table(181, 1) = 0 : m_cacad_Color_Table(181, 2) = 204
        m_cacad_Color_Table(182, 0) = 127 : m_cacad_Color_Table(182, 1) = 102 : m_cacad_Color_Table(182, 2) = 204
        m_cacad_Color_Table(183, 0) = 38 : m_cacad_Color_Table(183, 1) = 0 : m_cacad_Color_Table(183, 2) = 152
        m_cacad_Color_Table(184, 0) = 95 : m_cacad_Color_Table(184, 1) = 76 : m_cacad_Color_Table(184, 2) = 152
        m_cacad_Color_Table(185, 0) = 31 : m_cacad_Color_Table(185, 1) = 0 : m_cacad_Color_Table(185, 2) = 127
        m_cacad_Color_Table(186, 0) = 79 : m_cacad_Color_Table(186, 1) = 63 : m_cacad_Color_Table(186, 2) = 127
        m_cacad_Color_Table(187, 0) = 19 : m_cacad_Color_Table(187, 1) = 0 : m_cacad_Color_Table(187, 2) = 76
        m_cacad_Color_Table(188, 0) = 47 : m_cacad_Color_Table(188, 1) = 38 : m_cacad_Color_Table(188, 2) = 76

        ' Rows 189 to 198 serve indexes 190 to 199, with a leading row of (127, 0, 255). Row 190's
        ' first component, 191, is the midpoint of 127 and 255.
        m_cacad_Color_Table(189, 0) = 127 : m_cacad_Color_Table(189, 1) = 0 : m_cacad_Color_Table(189, 2) = 255
        m_cacad_Color_Table(190, 0) = 191 : m_cacad_Color_Table(190, 1) = 127 : m_cacad_Color_Table(190, 2) = 255
        m_cacad_Color_Table(191, 0) = 102 : m_cacad_Color_Table(191, 1) = 0 : m_cacad_Color_Table(191, 2) = 204
        m_cacad_Color_Table(192, 0) = 153 : m_cacad_Color_Table(192, 1) = 102 : m_cacad_Color_Table(192, 2) = 204
        m_cacad_Color_Table(193, 0) = 76 : m_cacad_Color_Table(193, 1) = 0 : m_cacad_Color_Table(193, 2) = 152
        m_cacad_Color_Table(194, 0) = 114 : m_cacad_Color_Table(194, 1) = 76 : m_cacad_Color_Table(194, 2) = 152
        m_cacad_Color_Table(195, 0) = 63 : m_cacad_Color_Table(195, 1) = 0 : m_cacad_Color_Table(195, 2) = 127
        m_cacad_Color_Table(196, 0) = 95 : m_cacad_Color_Table(196, 1) = 63 : m_cacad_Color_Table(196, 2) = 127
        m_cacad_Color_Table(197, 0) = 38 : m_cacad_Color_Table(197, 1) = 0 : m_cacad_Color_Table(197, 2) = 76
        m_cacad_Color_Table(198, 0) = 57 : m_cacad_Color_Table(198, 1) = 38 : m_cacad_Color_Table(198, 2) = 76

        ' Rows 199 to 208 serve indexes 200 to 209, and the leading first component reaches 191.
        ' Row 204 lifts row 203's 114 and 0 to 133 and 76 against the 152 maximum.
        m_cacad_Color_Table(199, 0) = 191 : m_cacad_Color_Table(199, 1) = 0 : m_cacad_Color_Table(199, 2) = 255
        m_cacad_Color_Table(200, 0) = 223 : m_cacad_Color_Table(200, 1) = 127 : m_cacad_Color_Table(200, 2) = 255
        m_cacad_Color_Table(201, 0) = 153 : m_cacad_Color_Table(201, 1) = 0 : m_cacad_Color_Table(201, 2) = 204
        m_cacad_Color_Table(202, 0) = 178 : m_cacad_Color_Table(202, 1) = 102 : m_cacad_Color_Table(202, 2) = 204
        m_cacad_Color_Table(203, 0) = 114 : m_cacad_Color_Table(203, 1) = 0 : m_cacad_Color_Table(203, 2) = 152
        m_cacad_Color_Table(204, 0) = 133 : m_cacad_Color_Table(204, 1) = 76 : m_cacad_Color_Table(204, 2) = 152
        m_cacad_Color_Table(205, 0) = 95 : m_cacad_Color_Table(205, 1) = 0 : m_cacad_Color_Table(205, 2) = 127
        m_cacad_Color_Table(206, 0) = 111 : m_cacad_Color_Table(206, 1) = 63 : m_cacad_Color_Table(206, 2) = 127
        m_cacad_Color_Table(207, 0) = 57 : m_cacad_Color_Table(207, 1) = 0 : m_cacad_Color_Table(207, 2) = 76
        m_cacad_Color_Table(208, 0) = 66 : m_cacad_Color_Table(208, 1) = 38 : m_cacad_Color_Table(208, 2) = 76

        ' Rows 209 to 218 serve indexes 210 to 219. The first and third components are equal at
        ' every step, so each paler row raises only the middle one, as in row 210 with (255, 127,
        ' 255).
        m_cacad_Color_Table(209, 0) = 255 : m_cacad_Color_Table(209, 1) = 0 : m_cacad_Color_Table(209, 2) = 255
        m_cacad_Color_Table(210, 0) = 255 : m_cacad_Color_Table(210, 1) = 127 : m_cacad_Color_Table(210, 2) = 255
        m_cacad_Color_Table(211, 0) = 204 : m_cacad_Color_Table(211, 1) = 0 : m_cacad_Color_Table(211, 2) = 204
        m_cacad_Color_Table(212, 0) = 204 : m_cacad_Color_Table(212, 1) = 102 : m_cacad_Color_Table(212, 2) = 204
        m_cacad_Color_Table(213, 0) = 152 : m_cacad_Color_Table(213, 1) = 0 : m_cacad_Color_Table(213, 2) = 152
        m_cacad_Color_Table(214, 0) = 152 : m_cacad_Color_Table(214, 1) = 76 : m_cacad_Color_Table(214, 2) = 152
        m_cacad_Color_Table(215, 0) = 127 : m_cacad_Color_Table(215, 1) = 0 : m_cacad_Color_Table(215, 2) = 127
        m_cacad_Color_Table(216, 0) = 127 : m_cacad_Color_Table(216, 1) = 63 : m_cacad_Color_Table(216, 2) = 127
        m_cacad_Color_Table(217, 0) = 76 : m_cacad_Color_Table(217, 1) = 0 : m_cacad_Color_Table(217, 2) = 76
        m_cacad_Color_Table(218, 0) = 76 : m_cacad_Color_Table(218, 1) = 38 : m_cacad_Color_Table(218, 2) = 76

        ' Rows 219 to 228 serve indexes 220 to 229. The first component holds the maximum while
        ' the third falls back from 191, so ColorIndex 223 reads row 222 and returns 204, 102 and
        ' 178.
        m_cacad_Color_Table(219, 0) = 255 : m_cacad_Color_Table(219, 1) = 0 : m_cacad_Color_Table(219, 2) = 191
        m_cacad_Color_Table(220, 0) = 255 : m_cacad_Color_Table(220, 1) = 127 : m_cacad_Color_Table(220, 2) = 223
        m_cacad_Color_Table(221, 0) = 204 : m_cacad_Color_Table(221, 1) = 0 : m_cacad_Color_Table(221, 2) = 153
        m_cacad_Color_Table(222, 0) = 204 : m_cacad_Color_Table(222, 1) = 102 : m_cacad_Color_Table(222, 2) = 178
        m_cacad_Color_Table(223, 0) = 152 : m_cacad_Color_Table(223, 1) = 0 : m_cacad_Color_Table(223, 2) = 114
        m_cacad_Color_Table(224, 0) = 152 : m_cacad_Color_Table(224, 1) = 76 : m_cacad_Color_Table(224, 2) = 133
        m_cacad_Color_Table(225, 0) = 127 : m_cacad_Color_Table(225, 1) = 0 : m_cacad_Color_Table(225, 2) = 95
        m_cacad_Color_Table(226, 0) = 127 : m_cacad_Color_Table(226, 1) = 63 : m_cacad_Color_Table(226, 2) = 111
        m_cacad_Color_Table(227, 0) = 76 : m_cacad_Color_Table(227, 1) = 0 : m_cacad_Color_Table(227, 2) = 57
        m_cacad_Color_Table(228, 0) = 76 : m_cacad_Color_Table(228, 1) = 38 : m_cacad_Color_Table(228, 2) = 66

        ' Rows 229 to 238 serve indexes 230 to 239, with the third component at 127 in the leading
        ' row. It scales through 102, 76, 63 and 38 in the darker even rows.
        m_cacad_Color_Table(229, 0) = 255 : m_cacad_Color_Table(229, 1) = 0 : m_cacad_Color_Table(229, 2) = 127
        m_cacad_Color_Table(230, 0) = 255 : m_cacad_Color_Table(230, 1) = 127 : m_cacad_Color_Table(230, 2) = 191
        m_cacad_Color_Table(231, 0) = 204 : m_cacad_Color_Table(231, 1) = 0 : m_cacad_Color_Table(231, 2) = 102
        m_cacad_Color_Table(232, 0) = 204 : m_cacad_Color_Table(232, 1) = 102 : m_cacad_Color_Table(232, 2) = 153
        m_cacad_Color_Table(233, 0) = 152 : m_cacad_Color_Table(233, 1) = 0 : m_cacad_Color_Table(233, 2) = 76
        m_cacad_Color_Table(234, 0) = 152 : m_cacad_Color_Table(234, 1) = 76 : m_cacad_Color_Table(234, 2) = 114
        m_cacad_Color_Table(235, 0) = 127 : m_cacad_Color_Table(235, 1) = 0 : m_cacad_Color_Table(235, 2) = 63
        m_cacad_Color_Table(236, 0) = 127 : m_cacad_Color_Table(236, 1) = 63 : m_cacad_Color_Table(236, 2) = 95
        m_cacad_Color_Table(237, 0) = 76 : m_cacad_Color_Table(237, 1) = 0 : m_cacad_Color_Table(237, 2) = 38
        m_cacad_Color_Table(238, 0) = 76 : m_cacad_Color_Table(238, 1) = 38 : m_cacad_Color_Table(238, 2) = 57

        ' Rows 239 to 248 serve indexes 240 to 249 and close the blocks of ten. The third
        ' component is down to 63, one step short of the (255, 0, 0) leading row of rows 9 to 18.
        m_cacad_Color_Table(239, 0) = 255 : m_cacad_Color_Table(239, 1) = 0 : m_cacad_Color_Table(239, 2) = 63
        m_cacad_Color_Table(240, 0) = 255 : m_cacad_Color_Table(240, 1) = 127 : m_cacad_Color_Table(240, 2) = 159
        m_cacad_Color_Table(241, 0) = 204 : m_cacad_Color_Table(241, 1) = 0 : m_cacad_Color_Table(241, 2) = 51
        m_cacad_Color_Table(242, 0) = 204 : m_cacad_Color_Table(242, 1) = 102 : m_cacad_Color_Table(242, 2) = 127
        m_cacad_Color_Table(243, 0) = 152 : m_cacad_Color_Table(243, 1) = 0 : m_cacad_Color_Table(243, 2) = 38
        m_cacad_Color_Table(244, 0) = 152 : m_cacad_Color_Table(244, 1) = 76 : m_cacad_Color_Table(244, 2) = 95
        m_cacad_Color_Table(245, 0) = 127 : m_cacad_Color_Table(245, 1) = 0 : m_cacad_Color_Table(245, 2) = 31
        m_cacad_Color_Table(246, 0) = 127 : m_cacad_Color_Table(246, 1) = 63 : m_cacad_Color_Table(246, 2) = 79
        m_cacad_Color_Table(247, 0) = 76 : m_cacad_Color_Table(247, 1) = 0 : m_cacad_Color_Table(247, 2) = 19
        m_cacad_Color_Table(248, 0) = 76 : m_cacad_Color_Table(248, 1) = 38 : m_cacad_Color_Table(248, 2) = 47

        ' Rows 249 to 254 serve indexes 250 to 255 and break the block layout. All three
        ' components are equal in each row and rise by 40 or 41 from 51 to 255, so ColorIndex 250
        ' returns 51 from every accessor.
        m_cacad_Color_Table(249, 0) = 51 : m_cacad_Color_Table(249, 1) = 51 : m_cacad_Color_Table(249, 2) = 51
        m_cacad_Color_Table(250, 0) = 91 : m_cacad_Color_Table(250, 1) = 91 : m_cacad_Color_Table(250, 2) = 91
        m_cacad_Color_Table(251, 0) = 132 : m_cacad_Color_Table(251, 1) = 132 : m_cacad_Color_Table(251, 2) = 132
        m_cacad_Color_Table(252, 0) = 173 : m_cacad_Color_Table(252, 1) = 173 : m_cacad_Color_Table(252, 2) = 173
        m_cacad_Color_Table(253, 0) = 214 : m_cacad_Color_Table(253, 1) = 214 : m_cacad_Color_Table(253, 2) = 214
        ' Row 254 is the last row the array holds, so 255 is the highest ColorIndex the accessors
        ' can resolve. Adding rows would also require raising the field's declared upper bound.
        m_cacad_Color_Table(254, 0) = 255 : m_cacad_Color_Table(254, 1) = 255 : m_cacad_Color_Table(254, 2) = 255
    End Sub
End Class

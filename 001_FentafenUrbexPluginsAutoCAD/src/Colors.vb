' Converts colours between integers and six-character hex strings, writing the integer's lowest
' byte first as in Windows COLORREF values (0x00BBGGRR). Each converter works on UTF-16
' little-endian bytes, where the even indices hold one ASCII character per nibble and the odd
' indices stay zero.
Imports Autodesk.AutoCAD.Colors
Imports System.Runtime.InteropServices

Friend Module Colors
    Public Structure RGBA
        Dim Red As Byte
        Dim Green As Byte
        Dim Blue As Byte
        Dim Alpha As Byte
    End Structure

    <StructLayout(LayoutKind.Explicit)> Public Structure Long32
        <FieldOffset(0)> Dim Value As Integer
    End Structure

    Public Function ColorToHex(ByVal color As Integer) As String
        Dim objByte As Byte() = New Byte(11) {}
        ' 48 Or a nibble gives '0'..'9', or ':'..'?' for 10..15; adding 7 to anything above 57
        ' moves those to 'A'..'F'. For example, &H00FF8000 gives "0080FF".
        objByte(0) = CByte(48 Or (color And 240) \ &H10)
        objByte(2) = CByte(48 Or color And 15)
        objByte(4) = CByte(48 Or (color And 61440) \ &H1000)
        objByte(6) = CByte(48 Or (color And 3840) \ &H100)
        objByte(8) = CByte(48 Or (color And 15728640) \ &H100000)
        objByte(10) = CByte(48 Or (color And 983040) \ &H10000)
        If objByte(0) > 57 Then objByte(0) += 7
        If objByte(2) > 57 Then objByte(2) += 7
        If objByte(4) > 57 Then objByte(4) += 7
        If objByte(6) > 57 Then objByte(6) += 7
        If objByte(8) > 57 Then objByte(8) += 7
        If objByte(10) > 57 Then objByte(10) += 7
        Return System.Text.Encoding.Unicode.GetString(objByte)
    End Function

    Public Function HexRGB(ByVal Red As Byte, ByVal Green As Byte, ByVal Blue As Byte) As String
        Dim objByte As Byte() = New Byte(11) {}
        ' Uses the same encoding as ColorToHex with red first, so HexRGB(255, 128, 0) returns
        ' "FF8000".
        objByte(0) = CType(48 Or (Red And &HF0) \ 16, Byte)
        objByte(2) = CType(48 Or (Red And &HF), Byte)
        objByte(4) = CType(48 Or (Green And &HF0) \ 16, Byte)
        objByte(6) = CType(48 Or (Green And &HF), Byte)
        objByte(8) = CType(48 Or (Blue And &HF0) \ 16, Byte)
        objByte(10) = CType(48 Or (Blue And &HF), Byte)
        If objByte(0) > 57 Then objByte(0) += 7
        If objByte(2) > 57 Then objByte(2) += 7
        If objByte(4) > 57 Then objByte(4) += 7
        If objByte(6) > 57 Then objByte(6) += 7
        If objByte(8) > 57 Then objByte(8) += 7
        If objByte(10) > 57 Then objByte(10) += 7
        Return System.Text.Encoding.Unicode.GetString(objByte)
    End Function

    Public Function HexToColor(ByRef HexColor As String) As Integer
        Dim objByte As Byte()
        Dim dwClr As Integer = 0
        ' A string of any length other than six characters returns 0, the same value that "000000"
        ' decodes to.
        If System.Text.Encoding.Unicode.GetByteCount(HexColor) = 12 Then
            objByte = System.Text.Encoding.Unicode.GetBytes(HexColor)
            ' Subtracting 7 from characters above '9' and keeping only the low nibble also decodes
            ' lowercase letters: 'f' (102) becomes 95, whose low nibble is 15.
            If objByte(0) > 57 Then
                objByte(0) -= 7
            End If
            If objByte(2) > 57 Then
                objByte(2) -= 7
            End If
            If objByte(4) > 57 Then
                objByte(4) -= 7
            End If
            If objByte(6) > 57 Then
                objByte(6) -= 7
            End If
            If objByte(8) > 57 Then
                objByte(8) -= 7
            End If
            If objByte(10) > 57 Then
                objByte(10) -= 7
            End If
            ' Each character pair becomes one byte with the first pair lowest, so "0080FF" gives
            ' &H00FF8000, the inverse of ColorToHex.
            dwClr = ((objByte(0) And &HF) * 16 Or (objByte(2) And &HF)) Or (((objByte(4) And &HF) * 16 Or (objByte(6) And &HF)) * 256) Or (((objByte(8) And &HF) * 16 Or (objByte(10) And &HF)) * 65536)
        End If
        Return dwClr
    End Function

End Module

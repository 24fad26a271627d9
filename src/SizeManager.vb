''' <summary>
''' Converts save-size labels shown to the user into byte counts: SizeArray supplies the labels and
''' Size reads a chosen label back. Size relies on each label starting with a number, a space and a
''' unit word, so new labels must keep that shape.
''' </summary>
Public Class SizeManager
    ''' <summary>
    ''' Sixteen labels, the first being Auto Detect, which Size maps to 0.
    ''' </summary>
    Public Shared Function SizeArray() As String()
        Dim SaveSizes() As String = {"Auto Detect", _
                                    "0.5 Kilo-Bytes - 4 Kilo-Bits", _
                                    "8 Kilo-Bytes - 64 Kilo-Bits", _
                                    "32 Kilo-Bytes - 256 Kilo-Bits", _
                                    "64 Kilo-Bytes - 512 Kilo-Bits", _
                                    "128 Kilo-Bytes - 1 Mega-Bits", _
                                    "256 Kilo-Bytes - 2 Mega-Bits", _
                                    "512 Kilo-Bytes - 4 Mega-Bits", _
                                    "1 Mega-Bytes - 8 Mega-Bits", _
                                    "2 Mega-Bytes - 16 Mega-Bits", _
                                    "4 Mega-Bytes - 32 Mega-Bits", _
                                    "8 Mega-Bytes - 64 Mega-Bits", _
                                    "16 Mega-Bytes - 128 Mega-Bits", _
                                    "32 Mega-Bytes - 256 Mega-Bits", _
                                    "64 Mega-Bytes - 512 Mega-Bits", _
                                    "128 Mega-Bytes - 1 Giga-Bits"}
        Return SaveSizes
    End Function

    Public Shared Function Size(ByVal SizeString As String) As Integer
        If SizeString.StartsWith("Auto") Then Return 0
        ' A label without a space leaves no second word, and SizeWords(1) then throws
        ' IndexOutOfRangeException.
        Dim SizeWords() As String = SizeString.Split(" ")
        ' Decimal keeps the fraction in "0.5", giving 0.5 × 1024 = 512 bytes, read with a dot
        ' whatever the culture.
        Dim SizeValue As Decimal = Decimal.Parse(SizeWords(0), Globalization.CultureInfo.InvariantCulture)
        ' Only the unit's first letter sets the scale: "B" and any unlisted letter leave the
        ' number unchanged, "K" multiplies by 1024 and "M" by 1048576, so "128 Mega-Bytes" gives
        ' 134217728.
        Select Case SizeWords(1).Chars(0)
            Case "B"
            Case "K"
                SizeValue = SizeValue * 1024
            Case "M"
                SizeValue = SizeValue * 1024 * 1024
        End Select
        ' The largest label, 128 MB, stays below Int32.MaxValue, so the listed sizes convert
        ' without overflow.
        Return Convert.ToInt32(SizeValue)
    End Function
End Class

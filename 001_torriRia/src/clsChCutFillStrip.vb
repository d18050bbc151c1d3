' Holds cut, fill and strip values and their areas at one chainage. breakstring fills them from a
' seven-field comma-separated line, where Val reads unparsable fields as zero and fewer than seven
' fields throw.
Option Compare Text
Public Class clsChCutFillStrip
    Public chainage As Double
    Public cut As Double
    Public fill As Double
    Public strip As Double
    Public cutarea As Double
    Public fillarea As Double
    Public striparea As Double
    Public Sub breakstring(datastr As String)
        Dim bits() As String
        bits = Split(datastr, ",")
        chainage = Val(bits(0))
        cut = Val(bits(1))
        fill = Val(bits(2))
        strip = Val(bits(3))
        cutarea = Val(bits(4))
        fillarea = Val(bits(5))
        striparea = Val(bits(6))
    End Sub
End Class

' Writes a tag number as "T,<number>" and reads it back from the text after the first comma, so 12
' gives "T,12".
Option Compare Text
Public Class clsTextTag
    Public tagNumber As Integer

    Public Function makeARDString() As String
        Dim res As String
        res = "T,"
        res = res + Trim(Str(tagNumber))
        Return res
    End Function

    ''' <summary>
    ''' Text with no comma has no bits(1), so the lookup fails.
    ''' </summary>
    Public Sub breakString(ByRef param As String)
        Dim bits() As String
        bits = Split(param, ",")
        tagNumber = Val(bits(1))
    End Sub
End Class

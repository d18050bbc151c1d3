' Takes the first field of a delimited string, trimmed and upper-cased, into stringID; a comma is
' the separator unless another is given.
Option Compare Text
Public Class clsStringIdentifier
    Public stringID As String
    Public Sub splitString(ByRef param As String)
        Dim arComps() As String = Split(param, ",")
        ' If the assignment raises an error, it is skipped and stringID keeps its previous value.
        On Error Resume Next
        stringID = UCase(Trim(arComps(0)))
    End Sub
    Public Sub splitString(ByRef param As String, splitChar As String)
        Dim arComps() As String = Split(param, splitChar)
        On Error Resume Next
        stringID = UCase(Trim(arComps(0)))
    End Sub

End Class
Public Class clsStringIdentifiervbmgd2
    Public stringID As String
    Public Sub splitString(ByRef param As String)
        Dim arComps() As String = Split(param, ",")
        On Error Resume Next
        stringID = UCase(Trim(arComps(0)))
    End Sub
    Public Function firstItem(data As String, sep As String) As String

        ' Under Option Compare Text, InStr finds the separator without regard to case; e.g.
        ' firstItem("ab,cd", ",") returns "AB".
        Dim i As Integer = InStr(data, sep)
        If i = 0 Then i = Len(data) + 1
        ' Text before the first sep, upper-cased. If sep is absent, InStr returns 0 and the
        ' whole text is used.
        firstItem = UCase(Mid(data, 1, i - 1))

    End Function
End Class

' Parses one comma-separated road settings line into named fields, taking fields 1 to 9 and
' ignoring field 0. Blank numeric fields become -1.0E+30, the value that clsPrivevioBatters tests
' with < -1.0E+29 to mean not set.
Option Compare Text
Public Class clsAutoRoadSplitLine
    Public roadName As String
    Public template As String
    Public roadSubgrade As String
    Public kerbSubgrade As String
    Public cutbat As Double
    Public fillbat As Double
    Public vcCut As Double
    Public vcFill As Double
    Public vcMinLen As Double

    Public Sub breakString(ByRef tempStr As String)
        Dim splitString() As String
        splitString = Split(tempStr, ",")
        '1 road name
        '2 template
        '3 road subgrade
        '4 kerb subgrade
        '5 cut batter
        '6 fill batter
        '7 vc cut
        '8 vc fill
        '9 min vc length
        On Error Resume Next
        ' Under On Error Resume Next a short line does not stop parsing: each missing index fails
        ' silently and that field keeps its previous value.
        roadName = splitString(1)
        template = splitString(2)
        roadSubgrade = splitString(3)
        kerbSubgrade = splitString(4)
        cutbat = convert(splitString(5))
        fillbat = convert(splitString(6))
        vcCut = convert(splitString(7))
        vcFill = convert(splitString(8))
        vcMinLen = convert(splitString(9))
    End Sub
    Private Function convert(ByRef aStr As String) As Double
        If Trim(aStr) = "" Then
            Return -1.0E+30
        Else
            ' Val returns 0 for text without a leading number, so a non-numeric field reads as 0,
            ' not as the unset value.
            Return Val(aStr)
        End If
    End Function


End Class

' Keeps one point-file column layout (file name, labels for up to seven columns, separator and
' heading flag) and saves it to and restores it from a pipe-delimited string. searchFor finds
' which columns hold X, Y, Z, PN and C.
Option Compare Text
Public Class clsDTMPointFiles
    Public fileName As String
    Public f1 As String
    Public f2 As String
    Public f3 As String
    Public f4 As String
    Public f5 As String
    Public f6 As String
    Public f7 As String
    Public separator As String
    Public hasHeading As String

    Public Function makestring() As String
        Return fileName & "|" & f1 & "|" & f2 & "|" & f3 & "|" & f4 & "|" & f5 & "|" & f6 & "|" & f7 & "|" & separator & "|" & hasHeading
    End Function
    Public Sub breakString(data As String)
        Dim bits() As String = Split(data, "|")
        ' A string with fewer than ten fields loads what it has. Assignments past its end are
        ' skipped, and those fields keep their previous values.
        On Error Resume Next
        fileName = bits(0)
        f1 = bits(1)
        f2 = bits(2)
        f3 = bits(3)
        f4 = bits(4)
        f5 = bits(5)
        f6 = bits(6)
        f7 = bits(7)
        separator = bits(8)
        hasHeading = bits(9)
    End Sub

    Public Function searchFor(ByRef xPos As Integer, ByRef yPos As Integer, ByRef zPos As Integer, ByRef pnPos As Integer, ByRef codePos As Integer)
        Dim data As String = makestring()
        Dim bits() As String = Split(data, "|")
        xPos = searchVar(bits, "X")
        yPos = searchVar(bits, "Y")
        zPos = searchVar(bits, "Z")
        pnPos = searchVar(bits, "PN")
        codePos = searchVar(bits, "C")
        '-- subtract 1
    End Function
    Private Function searchVar(aVar() As String, lookfor As String) As Integer
        For count = 0 To UBound(aVar)
            ' Index 0 holds the file name, so subtracting 1 gives a zero-based column, and a match
            ' in f1 returns 0. Option Compare Text makes the match ignore case; no match returns
            ' -1.
            If aVar(count) = lookfor Then Return count - 1
        Next
        Return -1
    End Function
End Class

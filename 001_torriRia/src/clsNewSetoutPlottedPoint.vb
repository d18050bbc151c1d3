' Keeps one plotted set-out point label, made up of its identity (page, road, label, chainage,
' surface) and its drawing attributes, and converts it to and from a pipe-delimited string. The
' string has two halves joined by the "\G#@" marker, and makeKey returns exactly the first half.
' Two points with the same identity therefore share a key whatever their drawing attributes.
Option Compare Text
Public Class clsNewSetoutPlottedPoint
    Public circleStr As String
    Public lineStr As String
    Public arrowSize As Double
    Public crossSize As Double
    Public textSize As Double
    Public textStyle As String
    Public xOfPt As Double
    Public yOfPt As Double
    Public pageID As Integer
    Public xPos As Double
    Public yPos As Double
    Public textAngle As Double
    Public label As String
    Public roadName As String
    Public chainage As Double
    Public surface As String
    Public Function makeString() As String
        Dim ss As String
        ss = "SET|" & pageID.ToString & "|" _
            & roadName & "|" _
            & label & "|" _
            & chainage.ToString & "|" _
            & surface & "|"
        ' The second half has no leading tag, so circleStr lands at index 0 of dataB, while the
        ' first half's "SET" occupies index 0 of dataA.
        ss = ss & "\G#@" _
            & circleStr & "|" _
            & lineStr & "|" _
            & arrowSize.ToString & "|" _
            & crossSize.ToString & "|" _
            & xOfPt.ToString & "|" _
            & yOfPt.ToString & "|" _
            & textSize.ToString & "|" _
            & textStyle & "|" _
            & xPos.ToString & "|" _
            & yPos.ToString & "|" _
            & textAngle.ToString
        Return ss
    End Function
    Public Function makeKey() As String
        Return "SET|" & pageID.ToString & "|" _
            & roadName & "|" _
            & label & "|" _
            & chainage.ToString & "|" _
            & surface & "|"
    End Function
    Public Sub breakString(ByVal data As String)
        ' The marker must be present: xx(1) is read before On Error Resume Next takes effect, so
        ' input without it raises an error here.
        Dim xx() As String = Split(data, "\G#@")
        Dim dataA() As String = Split(xx(0), "|")
        Dim dataB() As String = Split(xx(1), "|")

        ' From this point on, missing trailing fields are skipped and keep their earlier values.
        On Error Resume Next
        pageID = Val(dataA(1))
        roadName = dataA(2)
        label = dataA(3)
        chainage = Val(dataA(4))
        surface = dataA(5)


        circleStr = dataB(0)
        lineStr = dataB(1)
        arrowSize = Val(dataB(2))
        crossSize = Val(dataB(3))
        xOfPt = Val(dataB(4))
        yOfPt = Val(dataB(5))
        textSize = Val(dataB(6))
        textStyle = dataB(7)
        xPos = Val(dataB(8))
        yPos = Val(dataB(9))
        textAngle = Val(dataB(10))


    End Sub

End Class

' Holds one row of a driveway shape and turns it into a DRVWY-tagged pipe-delimited line, back
' again, or a spaced display string.
Option Compare Text
Public Class clsDrivewayShape0
    Public Code As String
    Public width As Double
    Public slope As Double
    Public height As Double
    Public Sub New()
        Code = ""
    End Sub
    Public Function makeString() As String
        Return fID() & "|" & Code & "|" & width.ToString & "|" & slope.ToString & "|" & height.ToString
    End Function
    Public Function makeFormString() As String
        ' Each number shows three decimals; code K, width 3, slope 0.025 and height 0.15 give K
        ' 3.000 0.025 0.150.
        Return Code & " " & Format(width, "###0.000") & " " & Format(slope, "###0.000") & " " & Format(height, "###0.000")
    End Function
    Public Sub breakString(ByVal data As String)
        Dim strArr() As String
        strArr = Split(data, "|")
        On Error Resume Next
        Code = strArr(1)
        width = Val(strArr(2))
        slope = Val(strArr(3))
        height = Val(strArr(4))
    End Sub

    Public Function fID() As String
        Return "DRVWY"
    End Function
End Class

''' <summary>
''' Records a triangle and side number, with a key naming an edge the same either way round:
''' key(7,3) and key(3,7) both give "3-7".
''' </summary>
Public Class clsDTMMatching
    Public sideNumber As Integer
    Public triNumber As Integer
    Public Shared Function key(pt1 As Integer, pt2 As Integer) As String
        If pt1 < pt2 Then
            Return pt1.ToString & "-" & pt2.ToString
        Else
            Return pt2.ToString & "-" & pt1.ToString
        End If
    End Function
End Class

' Describes one vertical curve. isOK fails only when governingStyle.minCurveLen exceeds vcLen, for
' example 60 against 50; equal lengths pass.
Option Explicit On
Public Class clsVerticalStandard0
    Public curveNumber As Integer
    Public ipChainage, vcLen, vcRadius, g1, g2 As Double
    Public styles As New List(Of clsVSightSyles)
    Public governingStyle As clsVSightSyles
    Public Function isOK() As Boolean
        isOK = True
        If Me.governingStyle.minCurveLen > Me.vcLen Then
            isOK = False
            Exit Function
        End If
    End Function
End Class

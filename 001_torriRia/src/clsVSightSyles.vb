' Holds one vertical sight style's design speed, sight distance and minimum curve values.
Option Explicit On
Public Class clsVSightSyles
    Public styleName As String
    Public styleSpeed, sightDist, minCurveRadius, minCurveLen, tableChainage As Double
End Class

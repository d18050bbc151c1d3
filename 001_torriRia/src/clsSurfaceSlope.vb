' Computes a gradient from vector as rise over horizontal length, plus a text angle from its
' bearing; slopeCal changes from 0 to 1 once calcslope has run.
Option Strict Off
Option Explicit On
Imports Teigha.Geometry
Public Class clsSurfaceSlope
    Public slope As Double
    Public textangle As Double
    Public vector As Vector3d
    Public slopeCal As Integer
    Public Sub calcslope()
        '1=> slope ok
        '-1=> slope wrong - going up
        '-2 => slope wrong - going down
        textangle = Math.PI / 2.0# - myUtility.calcbearing(0.0#, 0.0#, vector.X, vector.Y)

        Dim tval As Double
        tval = vector.X * vector.X + vector.Y * vector.Y
        ' A zero horizontal length gives a slope of 0.
        If (tval > 0) Then
            tval = Math.Sqrt(tval)
            slope = vector.Z / tval
        Else
            slope = 0
        End If
        slopeCal = 1
    End Sub
    Public Sub New()
        slopeCal = 0
    End Sub
End Class

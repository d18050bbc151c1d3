Namespace Global.grassedAreas
    ''' <summary>
    ''' The spiral (transition) of length Ls between a tangent and a circular arc of radius R, with
    ''' the series the alignment uses for a point d along it: x = d - d^5 / (40 R^2 Ls^2) and
    ''' y = d^3 / (6 R Ls).
    ''' </summary>
    Public Class clsSpiralCalc
        Public xValue As Double
        Public yValue As Double

        ''' <summary>
        ''' x along the tangent and y square to it of the point d along the spiral.
        ''' </summary>
        Public Sub computeSpiral(ByVal d As Double, ByVal Ls As Double, ByVal R As Double)
            xValue = d - d ^ 5 / (40 * R ^ 2 * Ls ^ 2)
            yValue = d ^ 3 / (6 * R * Ls)
        End Sub
    End Class

    ''' <summary>
    ''' What one spiral adds to the tangent length of a spiralled curve,
    ''' T = (R + shift) tan(delta / 2) + K: the shift of the arc from the tangent and K, the distance
    ''' along the tangent from the spiral's start to the shifted arc's tangent point.
    ''' </summary>
    Public Class clsSpiralParam
        Public computedShift As Double
        Public computedSpiralK As Double

        Public Sub computeSpiral2(ByVal Ls As Double, ByVal R As Double)
            computedShift = 0
            computedSpiralK = 0
            If Ls <= 0 Then Exit Sub
            Dim ends As New clsSpiralCalc
            ends.computeSpiral(Ls, Ls, R)
            ' The spiral turns through Ls / (2R) by its end.
            Dim theta As Double = Ls / (2 * R)
            computedShift = ends.yValue - R * (1 - Math.Cos(theta))
            computedSpiralK = ends.xValue - R * Math.Sin(theta)
        End Sub
    End Class
End Namespace

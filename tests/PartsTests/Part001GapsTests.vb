Imports Xunit
Imports torriRia
Imports RoadsDrainsCommunicator

Public Class Part001GapsTests

    ' A spiral of 50 into a radius of 200 shifts the arc by about Ls^2/(24R) and puts the shifted
    ' tangent point about Ls/2 along; a curve with no spiral gets neither.
    <Fact>
    Public Sub SpiralParam_GivesShiftAndKOfATransition()
        Dim s As New grassedAreas.clsSpiralParam
        s.computeSpiral2(50, 200)
        Assert.Equal(50.0 ^ 2 / (24 * 200), s.computedShift, 2)
        Assert.Equal(25.0, s.computedSpiralK, 1)
        s.computeSpiral2(0, 200)
        Assert.Equal(0.0, s.computedShift)
        Assert.Equal(0.0, s.computedSpiralK)
    End Sub

End Class

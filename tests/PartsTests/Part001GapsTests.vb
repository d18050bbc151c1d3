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

    ' The road side answers through the bridge's events; with no road side a lookup reports
    ' "not found" in the values the callers test for.
    <Fact>
    Public Sub RoadBridge_AnswersFromTheRoadSideElseNotFound()
        Dim bridge As New clsRoadBridge
        Assert.Equal(0, bridge.findRoad("Main"))
        Assert.Equal("GR-1", bridge.nameForGradingGUID("GR-1"))
        Dim x, y, z As Double
        bridge.returnXYZRoad("Main", "C.L.", 1, 2, x, y, z)
        Assert.True(z < -1.0E+29)
        Dim lv As New clsRoadLevels
        bridge.returnRoadLevels(lv)
        Assert.Equal(ERRORENUMS.ERP_RoadNotFound, lv.errorflag)

        AddHandler bridge.findRoadRequested, Sub(name As String, ByRef n As Integer) n = If(name = "Main", 3, 0)
        AddHandler bridge.returnRoadLevelsRequested, Sub(l As clsRoadLevels)
                                                         l.computedZ = 12.5
                                                         l.errorflag = ERRORENUMS.ERP_OK
                                                     End Sub
        Assert.Equal(3, bridge.findRoad("Main"))
        bridge.returnRoadLevels(lv)
        Assert.Equal(ERRORENUMS.ERP_OK, lv.errorflag)
        Assert.Equal(12.5, lv.computedZ)
    End Sub
End Class

Imports Xunit
Imports torriRia

Public Class Part001FittingsTests

    ' A node at 0,0 with one straight pipe to each far point, as createNodeList lists them.
    Private Shared Function arrangements(node As clsDrainPits, ParamArray far() As Double) As List(Of clsPipeforFittings1)
        ' Each x,y pair in far becomes one pipe that drains into the node (ds1Pit) from a new
        ' upstream pit at those coordinates, so every pipe meets at the origin.
        Dim nodePipes As New clsDrainNodePipes With {.node = node}
        For i As Integer = 0 To far.Length - 1 Step 2
            Dim pipe As New clsDrainPipes
            pipe.ds1Pit = node
            pipe.us2Pit = New clsDrainPits With {.x = far(i), .y = far(i + 1)}
            nodePipes.incomingPipes.Add(pipe)
        Next
        ' The fitter reads the node's pipes, computes test points on them and then spawns the
        ' arrangements that findAFitting is given.
        Dim fit As New clsPipeforFittings1
        fit.fillList(nodePipes)
        fit.computeTestPointsOnRealPipes()
        Return fit.spawnLists()
    End Function

    ' A lateral: the branch leaves 45 degrees off the run.
    Private Shared Function laterals() As clsXFitting2
        Dim fitting As New clsXFitting2(modEnums.pipeFittings.LFitting6)
        ' A single fitting entry: prefix L, angles 45 and 180 between pipes, tolerance 2.
        fitting.allFittings.Add(New clsXFitting1 With {.txtSName = "45", .txtSReportPrefix = "L", .txtSAngles = "45,180", .txtSTolerance = "2"})
        Return fitting
    End Function

    <Fact>
    Public Sub Lateral_FitsItsMirrorImageAndAnyPipeOrder()
        ' With branchY 7 and -7 the branch is mirrored about the run. Pipe (10,0) and pipe
        ' (-10,0.1) are about 179.4 degrees apart, and the branch is 45 degrees from (10,0).
        For Each branchY In {7.0, -7.0}
            Dim pit As New clsDrainPits
            Assert.True(laterals().findAFitting(arrangements(pit, 7, branchY, -10, 0.1, 10, 0), pit))
            Assert.Equal("L", pit.fittingType.fittingPrefix)
        Next
    End Sub

    <Fact>
    Public Sub Lateral_DoesNotFitPipesOutsideTheTolerance()
        Dim pit As New clsDrainPits
        ' The pipes are 120 degrees apart (8.66/5 is about tan 60), so no pair comes near 45 or
        ' 180. No fitting is found and fittingType stays Nothing.
        Assert.False(laterals().findAFitting(arrangements(pit, 10, 0, -5, 8.66, -5, -8.66), pit))
        Assert.Null(pit.fittingType)
    End Sub
End Class

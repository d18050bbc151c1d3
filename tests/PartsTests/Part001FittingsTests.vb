Imports Xunit
Imports torriRia

Public Class Part001FittingsTests

    ' A node at 0,0 with one straight pipe to each far point, as createNodeList lists them.
    Private Shared Function arrangements(node As clsDrainPits, ParamArray far() As Double) As List(Of clsPipeforFittings1)
        Dim nodePipes As New clsDrainNodePipes With {.node = node}
        For i As Integer = 0 To far.Length - 1 Step 2
            Dim pipe As New clsDrainPipes
            pipe.ds1Pit = node
            pipe.us2Pit = New clsDrainPits With {.x = far(i), .y = far(i + 1)}
            nodePipes.incomingPipes.Add(pipe)
        Next
        Dim fit As New clsPipeforFittings1
        fit.fillList(nodePipes)
        fit.computeTestPointsOnRealPipes()
        Return fit.spawnLists()
    End Function

    Private Shared Function tees() As clsXFitting2
        Dim fitting As New clsXFitting2(modEnums.pipeFittings.tFitting3)
        fitting.allFittings.Add(New clsXFitting1 With {.txtSName = "Equal", .txtSReportPrefix = "T", .txtSAngles = "90,180", .txtSTolerance = "2"})
        Return fitting
    End Function

    <Fact>
    Public Sub Tee_FitsWhicheverSideTheBranchLeavesAndInAnyPipeOrder()
        For Each branchY In {10.0, -10.0}
            Dim pit As New clsDrainPits
            Assert.True(tees().findAFitting(arrangements(pit, 0, branchY, 10, 0.1, -10, 0), pit))
            Assert.Equal("T", pit.fittingType.fittingPrefix)
        Next
    End Sub

    <Fact>
    Public Sub Tee_DoesNotFitPipesOutsideTheTolerance()
        Dim pit As New clsDrainPits
        Assert.False(tees().findAFitting(arrangements(pit, 10, 0, -5, 8.66, -5, -8.66), pit))
        Assert.Null(pit.fittingType)
    End Sub
End Class

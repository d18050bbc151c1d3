Imports Xunit
Imports Teigha.Geometry
Imports RoadsDrainsCommunicator

Public Class Part001CommunicatorTests

    Private Shared Function polyline(ParamArray xy() As Double) As clsAutocadEntityReturn
        Dim e As New clsAutocadEntityReturn With {.objectMoved = "P"}
        For i As Integer = 0 To xy.Length - 1 Step 2
            e.coords.Add(New Point2d(xy(i), xy(i + 1)))
        Next
        Return e
    End Function

    ' A VC leader is re-ended beside edited details: the details' top (bottom when flipped) plus a
    ' shift gives the new end level, and the last two vertices follow the details' x.
    <Fact>
    Public Sub EntityReturn_LeaderFollowsMovedDetails()
        Dim details = polyline(100, 50, 104, 58, 98, 55)
        Assert.Equal(58, details.highestY(False), 9)
        Assert.Equal(50, details.highestY(True), 9)
        Assert.Equal(100, details.firstx(), 9)
        Assert.Equal(98, details.lastx(), 9)

        Dim line = polyline(0, 0, 4, 3, 4, 5)
        line.adjustLastY(details.highestY(False) + 5, False, 2)
        line.adjustLast2X(details.firstx(), False)
        Assert.Equal({New Point2d(0, 0), New Point2d(100, 3), New Point2d(100, 63)}, line.coords.ToArray())
    End Sub

    ' Only the end that is set moves; -1.0E+30 marks an unset end.
    <Fact>
    Public Sub EntityReturn_HorizontalLineMovesOnlyTheSetEnd()
        Dim line = polyline(10, 7, 20, 7, 30, 7)
        line.adjustEndXHorizontal(-1.0E+30, False, 42, False)
        Assert.Equal({New Point2d(10, 7), New Point2d(20, 7), New Point2d(42, 7)}, line.coords.ToArray())
        line.adjustEndXHorizontal(2, True, -1.0E+30, False)
        Assert.Equal(12, line.firstx(), 9)
    End Sub

End Class

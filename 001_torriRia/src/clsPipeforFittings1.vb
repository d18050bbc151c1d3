''' <summary>
''' The pipes meeting at one node with the direction each leaves it in (radians), used to fit a
''' pipe fitting to the node. spawnLists gives the arrangements a fitting is tried against.
''' </summary>
Public Class clsPipeforFittings1
    Public node As clsDrainPits
    Public pipes As New List(Of clsDrainPipes)
    Public angles As New List(Of Double)

    Public Sub fillList(ByVal nodePipes As clsDrainNodePipes)
        node = nodePipes.node
        pipes.Clear()
        pipes.AddRange(nodePipes.incomingPipes)
        angles.Clear()
    End Sub

    ''' <summary>
    ''' The test point of each pipe is its pit at the far end from the node; pipes are straight,
    ''' so the direction to it is the direction of the pipe.
    ''' </summary>
    Public Sub computeTestPointsOnRealPipes()
        angles.Clear()
        For Each pipe In pipes
            Dim far As clsDrainPits = If(pipe.ds1Pit Is node, pipe.us2Pit, pipe.ds1Pit)
            angles.Add(Math.Atan2(far.y - node.y, far.x - node.x))
        Next
    End Sub

    ''' <summary>The turn from the first pipe's direction to pipe i's, from 0 to 2 pi.</summary>
    Public Function turnFromFirst(ByVal i As Integer) As Double
        Dim turn As Double = (angles(i) - angles(0)) Mod (2 * Math.PI)
        If turn < 0 Then turn += 2 * Math.PI
        Return turn
    End Function

    ''' <summary>
    ''' Every arrangement of the pipes in order round the node: each pipe in turn first, going
    ''' anticlockwise, then the same going clockwise, so a fitting also fits its mirror image.
    ''' </summary>
    Public Function spawnLists() As List(Of clsPipeforFittings1)
        Dim order As New List(Of Integer)
        For i As Integer = 0 To pipes.Count - 1
            order.Add(i)
        Next
        order.Sort(Function(a, b) angles(a).CompareTo(angles(b)))
        Dim lists As New List(Of clsPipeforFittings1)
        For Each mirror In {False, True}
            For first As Integer = 0 To order.Count - 1
                Dim alist As New clsPipeforFittings1 With {.node = node}
                For k As Integer = 0 To order.Count - 1
                    Dim j As Integer = order((first + If(mirror, order.Count - k, k)) Mod order.Count)
                    alist.pipes.Add(pipes(j))
                    alist.angles.Add(If(mirror, -angles(j), angles(j)))
                Next
                lists.Add(alist)
            Next
        Next
        Return lists
    End Function
End Class

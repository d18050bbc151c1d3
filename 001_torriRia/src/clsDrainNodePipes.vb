''' <summary>
''' Links a pit to its incoming pipes and single outlet pipe, with a visited flag for traversals;
''' minimumlevel returns the lowest downstream invert level among incoming pipes, skipping any with
''' the outlet's globalPipeID, or 10^30 when none remain.
''' </summary>
Public Class clsDrainNodePipes
    Public node As clsDrainPits


    Public incomingPipes As New List(Of clsDrainPipes)
    Public outpipe As clsDrainPipes
    Public visited As Boolean
    Public Function minimumlevel() As Double
        Dim m As Double = 10 ^ 30
        If outpipe Is Nothing Then
            For Each apipe As clsDrainPipes In incomingPipes
                m = Math.Min(apipe.ds1PipeLevels.InvertLevel, m)
            Next
            Return m
        Else
            For Each apipe As clsDrainPipes In incomingPipes
                If apipe.globalPipeID = outpipe.globalPipeID Then

                Else
                    m = Math.Min(apipe.ds1PipeLevels.InvertLevel, m)
                End If
            Next
            Return m
        End If
    End Function
End Class

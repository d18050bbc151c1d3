''' <summary>
''' The link between the pipe networks and the roads (pipeBridge, pipeCollectionRoads). Nothing
''' calls a member of it or handles an event of it yet.
''' </summary>
Public Class clsCommunicatePipes
End Class

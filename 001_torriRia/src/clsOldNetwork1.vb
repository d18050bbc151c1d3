''' <summary>
''' Holds a list of drainage networks that share one base-data object. addIndex pushes the base data
''' into each network and then runs its findPipes. The two lookups scan the list in order and return
''' the first match, or Nothing.
''' </summary>
Public Class clsOldNetwork1
    Public networks As New List(Of oldDrainNetwork0)
    Public baseData As clsOLDDrainage
    Public Sub addIndex()
        For Each network As oldDrainNetwork0 In networks
            network.baseData = Me.baseData
            network.findPipes()
        Next
    End Sub
    Public Function findNetwrokFromPipe(ByVal pipeNo As Integer) As oldDrainNetwork0
        For Each dn As oldDrainNetwork0 In networks
            If dn.hasPipe(pipeNo) Then Return dn
        Next
        Return Nothing
    End Function
    Public Function findnetworkFromID(ByVal id As Integer) As oldDrainNetwork0
        For Each dn As oldDrainNetwork0 In networks
            If dn.networkID = id Then Return dn
        Next
        Return Nothing
    End Function
End Class

Option Compare Text
''' <summary>
''' Only pipeID, networkID and plotsetting are saved. The pipe, network and positions are filled in
''' by clsPipeRoadProfile1.
''' </summary>
Public Class clsPipeRoadProfile0
  Public pipeID As Integer   'need the USER key from the network
    Public networkID As Integer ' of network in which contained
    Public plotsetting As pipesOnRoadProfile
Public thepipe As clsDrainPipeOnBranch  'not saved... just set when pipe loaded from the network
Public theNetwork As clsDrainBranchingNetwork1NOGOOD 

    Public dsPosition As clsPipePositionOnRoad
Public usPosition As clsPipePositionOnRoad

    Public Function makestring() As Object
        Dim str As New System.Text.StringBuilder()
        appendItem(str, pipeID)
        appendItem(str, networkID)
        appendItem(str, plotsetting)
        makestring = str.ToString
    End Function
    Public Sub breakstring(ByVal data As String)
        Dim bits As String() = Split(data, "|")
        ' Missing fields are skipped, leaving those members at 0.
        On Error Resume Next
        Me.pipeID = Val(bits(0))
        Me.networkID = Val(bits(1))
        Me.plotsetting = Val(bits(2))
    End Sub

End Class

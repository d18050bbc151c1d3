''' <summary>
''' ?? pipe info and road info details necessary for plotting pipes on profile
''' </summary>
''' <remarks></remarks>
Public Class clsPipeProfileRoadData
    Public pipeIDInfo As clsPipeForPlotting0
    Public plotsetting As pipesOnRoadProfile
    Public thePipe As clsOldPipe0
    Public theNetwork As oldDrainNetwork0
    Public isLastPipe As Boolean
    ''' <summary>
    ''' Both positions are created with the instance. The other fields start as Nothing.
    ''' </summary>
    Public dsPosition As New clsPipePositionOnRoad
    Public usPosition As New clsPipePositionOnRoad
End Class

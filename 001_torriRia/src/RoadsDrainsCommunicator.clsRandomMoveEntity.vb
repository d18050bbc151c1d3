Namespace Global.RoadsDrainsCommunicator
    ''' <summary>
    ''' One entity the user moved in the drawing: its xdata string (key parts split by "\G#@",
    ''' fields by "|"), its kind ("T" text, "B" block, "P" polyline) and what was read back from it.
    ''' </summary>
    Public Class clsRandomMoveEntity
        Public xdata As String
        Public entitytype As String
        Public entityXYFound As clsAutocadEntityReturn
    End Class
End Namespace

Imports torriRia

Namespace Global.RoadsDrainsCommunicator

    ''' <summary>
    ''' Labels that can redraw themselves from their stored data.
    ''' </summary>
    Public Interface IRedrawLabels
        Property alignmentName As String
        Property descriptionINT As String
        Property hasAlignment As Boolean
        Property NOxData As Boolean
        Sub deleteXDATA()
        Function labelsDirectory() As String
        Sub redrawLabels()
    End Interface

End Namespace

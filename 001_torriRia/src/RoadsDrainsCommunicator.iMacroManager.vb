Imports torriRia

Namespace Global.RoadsDrainsCommunicator

    ''' <summary>
    ''' An entry of the macro manager, written to its grid.
    ''' </summary>
    Public Interface iMacroManager
        Property rowNumber As Integer
        Sub addEntry(newData As RoadsDrainsCommunicator.iMacroManager)
        Sub writeToFlex(flex As DataGridView, ByRef rowCounter As Integer, heading As String, visible As Boolean)
    End Interface

End Namespace

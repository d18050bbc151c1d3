Imports torriRia

Namespace Global.RoadsDrainsCommunicator

    ''' <summary>
    ''' One model manager step: its tag, road, saved strings and the trimming it performs.
    ''' </summary>
    Public Interface ITrimming
        Function active() As String
        Function fidTrim() As String
        Function makeStr1() As String
        Function makeStr1Form() As String
        Sub performTrimming(roadNum As Integer)
        Function roadName() As String
    End Interface

End Namespace

Namespace Global.RoadsDrainsCommunicator
    Public Module Module1
        ''' <summary>
        ''' One vertical curve IP as passed between profiles: chainage, level and curve length,
        ''' with its protection flag and curve type id.
        ''' </summary>
        Public Structure makeVCIPType
            Dim chainage As Double
            Dim level As Double
            Dim length As Double
            Dim IPprotection As Integer
            Dim vcID As Integer
        End Structure
    End Module
End Namespace

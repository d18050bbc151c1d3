Imports torriRia

Namespace Global.RoadsDrainsCommunicator
    ''' <summary>
    ''' A level asked of a road near x, y: at a code (plus an additional offset from it) or at an
    ''' offset, at the given chainage when chainageSpecified. The lookup fills the road point offx,
    ''' offy, its computedZ and errorflag (ERP_OK when found).
    ''' </summary>
    Public Class clsRoadLevels
        Public roadname As String
        Public x As Double
        Public y As Double
        Public chainage As Double
        Public chainageSpecified As Boolean
        Public code As String
        Public additionalCodeOffset As Double
        Public offset As Double
        Public offx As Double
        Public offy As Double
        Public computedZ As Double
        Public errorflag As ERRORENUMS
    End Class
End Namespace

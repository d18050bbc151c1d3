''' <summary>
''' One drainage catchment's data as the rational and SWMM screens read and write it.
''' </summary>
Public Interface iCatchment
    Property Area As Double
    Property catchmentID As Integer
    Property connectsTo As String
    Property Length As Double
    Property LenPolyID As String
    Property PitID As Integer
    Property polyID As String
    Property PolySlope As Double
    Property Roughness As Double
    Property userID As String
    Property UserSlope As Double
    Sub breakstring(data As String)
    Function FID() As String
    Function makeString() As String
End Interface

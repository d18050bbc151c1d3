Namespace Global.RoadsDrainsCommunicator
    ''' <summary>
    ''' A point picked near a road and what the road lookup found there: the road, the chainage and
    ''' offset of the point, and the nearest code. selection tells the lookup what is wanted ("R"
    ''' for a road); somethingpicked stays False when no road was found.
    ''' </summary>
    Public Class clsRoadPick
        Public pickx As Double
        Public picky As Double
        Public selection As String
        Public somethingpicked As Boolean
        Public roadGUID As String
        Public roadChainage As Double
        Public roadOffset As Double
        Public roadCode As String
    End Class
End Namespace

Namespace Global.RoadsDrainsCommunicator
    ''' <summary>
    ''' Chainages that come from other sources than the road itself, one list per kind, for the
    ''' chainage lists to add as single stations.
    ''' </summary>
    Public Class clsChainageLists
        Public layers As New List(Of Double)
        Public points As New List(Of Double)
        Public otherRoads As New List(Of Double)
        Public kerbs As New List(Of Double)
        Public knuckles As New List(Of Double)
        Public cds As New List(Of Double)
        Public intersections As New List(Of Double)
        Public design As New List(Of Double)
        Public additional As New List(Of Double)
    End Class
End Namespace

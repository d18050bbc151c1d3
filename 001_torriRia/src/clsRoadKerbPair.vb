''' <summary>
''' Pairs an alignment name with a road number and holds data only.
''' </summary>
Public Class clsRoadKerbPair
    Public alignmentName As String
    Public roadNo As Integer
End Class

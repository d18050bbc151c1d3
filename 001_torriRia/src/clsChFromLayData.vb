''' <summary>
''' Plain record of per-layer chainage settings: width, merge, use and layer name.
''' </summary>
Public Class clsChFromLayData
    Public chainageFromLayersUsed As Boolean
    Public width_Renamed As Double
    Public merge As Integer
    Public use As Integer
    Public layName As String
End Class

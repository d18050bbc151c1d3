''' <summary>
''' A plain holder that pairs a road name with a drawing name.
''' </summary>
Public Class cls2ndDrawingRoadName
    Public roadname As String
    Public drawingName As String
End Class

''' <summary>
''' Labelled, ordered list of points, with a notForDrawing flag.
''' </summary>
Public Class clsJoinLines1
    Public label As String = ""
    Public points As New List(Of clsJoinLines0)
    Public notForDrawing As Boolean
End Class

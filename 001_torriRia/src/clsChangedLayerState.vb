''' <summary>
''' Saved locked and frozen state for one named layer.
''' </summary>
Public Class clsCHangedLayerSTate
    Public layerName As String
    Public locked As Boolean
    Public frozen As Boolean
End Class

''' <summary>
''' Holds a transparency byte and whether a layer was turned on.
''' </summary>
Public Class clsSaveTransparency
    Public transp As Byte
    Public LayerTurnedOn As Boolean
    Public Sub New()
    End Sub

End Class

''' <summary>
''' Ten-word groups of up to eleven slope-depth rows with two labels.
''' </summary>
Public Class clsSubNetDepthTable00
    Public list(10) As clsSubNetSlopeDepthTable0
    Public label1 As String
    Public label2 As String

End Class

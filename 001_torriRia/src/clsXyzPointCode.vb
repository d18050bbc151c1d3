''' <summary>
''' A point with three coordinates and a free-text code; it holds data only.
''' </summary>
Public Class clsXyzPointCode
    Public x, y, z As Double
    Public code As String
    Public Sub New()

    End Sub
End Class

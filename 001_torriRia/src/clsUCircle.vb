''' <summary>
''' Circle given by a radius and a centre point that is created with the instance.
''' </summary>
Public Class clsUCircle
    Public radius As Double
    Public centre As clsXYPoint
    Public Sub New()
        centre = New clsXYPoint
    End Sub
End Class

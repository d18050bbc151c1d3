''' <summary>
''' Line segment between two points, both created with the instance.
''' </summary>
Public Class clsULine
    Public point1, point2 As clsXYPoint
    Public Sub New()
        point1 = New clsXYPoint
        point2 = New clsXYPoint
    End Sub
End Class

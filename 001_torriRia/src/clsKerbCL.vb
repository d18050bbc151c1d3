''' <summary>
''' Wraps a list of clsXYPoint in cl, which the constructor creates empty.
''' </summary>
Public Class clsKerbCL
    Public cl As List(Of clsXYPoint)

    Sub New()
        cl = New List(Of clsXYPoint)
    End Sub

End Class

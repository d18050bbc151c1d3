''' <summary>
''' Groups a code with a list of points, which starts empty.
''' </summary>
Public Class clsSAContainer
    Public code As String
    Public pts As Generic.List(Of clsSAPoints)
    Public Sub New()
        pts = New Generic.List(Of clsSAPoints)
    End Sub
End Class

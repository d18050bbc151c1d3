''' <summary>
''' Holds a numbered triangle with three point numbers and three side values.
''' </summary>
Public Class clsSATriangle
    Public triNo As Integer
    Public p1 As Integer
    Public p2 As Integer
    Public p3 As Integer
    Public side1 As Integer
    Public side2 As Integer
    Public side3 As Integer
    Public Sub New()
    End Sub
End Class

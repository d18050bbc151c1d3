''' <summary>
''' Pairs a text with an integer timing value.
''' </summary>
Public Class testtiming0
    Public text As String
    Public timing As Integer
End Class

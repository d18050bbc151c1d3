''' <summary>
''' Holds one editable text part with a 0 or 1 edited flag.
''' </summary>
Public Class clsTextEdit
    Public text As String
    Public isedited As Integer
End Class

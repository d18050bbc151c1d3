''' <summary>
''' Holds an old and a new name string, both set by the constructor.
''' </summary>
Public Class clsMatchedStrings

    Public oldName As String
    Public newName As String
    Public Sub New(old1 As String, new2 As String)
        oldName = old1
        newName = new2
    End Sub

End Class

''' <summary>
''' Keeps a prefix string with its length taken once at construction.
''' </summary>
Public Class clsdeletestar
    Public prefix As String
    Public length As Integer
    Sub New(ByVal theitem As String)
        prefix = theitem
        length = Len(prefix)
    End Sub
End Class

''' <summary>
''' Wraps a list of sectionTYPEQZ, created empty in the constructor.
''' </summary>
Public Class clsMySectionList
    Public myList As List(Of sectionTYPEQZ)
    Sub New()
        myList = New List(Of sectionTYPEQZ)
    End Sub
End Class

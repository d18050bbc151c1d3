''' <summary>
''' Something that follows a renamed road or surface.
''' </summary>
Public Interface IRename
    Sub rename(oldName As String, newName As String)
End Interface

''' <summary>
''' The key of a profile plot item.
''' </summary>
Public Interface IProfileKey
    Function makestring() As String
End Interface

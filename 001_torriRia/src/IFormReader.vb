''' <summary>
''' Settings read from and written to a form, and saved as a string.
''' </summary>
Public Interface IFormReader
    Sub breakString(param As String)
    Function makeARDString() As String
    Sub readFromForm(ByRef aForm As Form)
    Sub writeToForm(ByRef aform As Form)
End Interface

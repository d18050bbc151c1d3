''' <summary>
''' A table entity setting saved and read as a string, keyed to its drawn object.
''' </summary>
Public Interface IMakeBreak
    Property ObjectHandle As String
    Sub breakString(tSTr As String)
    Function makeARDString() As String
    Function makeKey() As String
End Interface

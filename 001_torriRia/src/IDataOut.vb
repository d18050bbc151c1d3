''' <summary>
''' What a form-data row gives out: its id, GUID, description and the strings for the form and
''' macros.
''' </summary>
Public Interface IDataOut
    Function displayVar() As List(Of clsDataStorage)
    Function FID() As String
    Function formString() As String
    Function getGUID() As String
    Function itemDescription() As String
    Function macroString() As String
    Sub setGUID(guidVal As String)
End Interface

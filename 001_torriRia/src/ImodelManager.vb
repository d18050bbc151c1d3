''' <summary>
''' A model manager step.
''' </summary>
Public Interface ImodelManager
    Function fid() As String
End Interface

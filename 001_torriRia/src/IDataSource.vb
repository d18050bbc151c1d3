''' <summary>
''' One stored form value: the control it came from, its text and its computed value.
''' </summary>
Public Interface IDataSource
    Property controlProp As String
    Property textProp As String
    Sub clone(oldclass As clsDataStorage)
    Sub computeVal(Optional defaultV As Double = 0)
End Interface

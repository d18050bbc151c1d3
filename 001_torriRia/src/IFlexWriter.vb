''' <summary>
''' An item written to and read from a grid row.
''' </summary>
Public Interface IFlexWriter
    Property Flexwriter As Object
    Property list As List(Of IDataSource)
    Function makeString() As String
End Interface

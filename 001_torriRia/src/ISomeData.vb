''' <summary>
''' A form-data row shown in a grid and saved to a list of strings.
''' </summary>
Public Interface ISomeData
    Property GridRow As Integer
    Property GroupHide As Boolean
    Sub makestring(output As List(Of String))
End Interface

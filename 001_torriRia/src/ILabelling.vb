''' <summary>
''' One label of a lot: computed when first inserted or moved, shown in a grid row and saved as a
''' string.
''' </summary>
Public Interface ILabelling
    Sub breakstring(data As String)
    Sub computeDataFirstInsert()
    Sub computeDataMoved()
    Function entNumber() As Integer
    Function makeARDstring() As String
    Sub readfromflex(flex As DataGridView, rownumber As Integer)
    Sub writetoflex(flex As DataGridView, rownumber As Integer)
End Interface

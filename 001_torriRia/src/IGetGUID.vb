''' <summary>
''' An item found by its GUID.
''' </summary>
Public Interface IGetGUID
    Sub guidMatches(testGUID As String, gather As System.Collections.Generic.List(Of String))
    Function returnGUID() As String
End Interface

''' <summary>
''' One item of the design data (kerb returns and variations): its type, index and stored string.
''' </summary>
Public Interface IAJEBDesignData
    Property dataString As String
    Property index As Integer
    Property type As BELVETECDesignDataEnums.BELVETECDesignData
    Sub copy(objCopy As Object)
    Sub create(param As String)
    Sub prepare()
End Interface

''' <summary>
''' The xdata an overrule keeps on a drawn entity.
''' </summary>
Public Interface ORIOverRuleXData
    Sub breakString(data As String)
    Function bucketKey() As String
    Function makeString() As String
    Function objectKey() As String
    Function partialKey() As String
    Sub print()
End Interface

''' <summary>
''' Plain holder for a chainage range, trigger and labels, up to two tests joined by a logic value,
''' and a delete range.
''' </summary>
Public Class clsVariationsConditionalDelete
    Public startChainage As Double
    Public endChainage As Double
    Public TriggerLabel As String
    Public Label1 As String
    Public testCondition1 As String
    Public testValue1 As Double
    Public logic As String
    Public Label2 As String
    Public testCondition2 As String
    Public testValue2 As Double
    Public deleteFrom As String
    Public deleteTo As String
End Class

''' <summary>
''' The entities drawn for one overruled object: the marker points that carry its data.
''' </summary>
Public Class clsMyOverRuleObjectCollection
    Public points As New List(Of dtmOverRuleLIB.clsAutocadDbPoint)
End Class

' Pairs a data item with its units and round-trips them through a line split on "|", with the item
' at position 0 and the units at position 1.
Option Compare Text
Public Class clsPipeDataorder0
    Public dataItem As String
    Public units As String

    Public Function makestring() As String
        Dim s As New System.Text.StringBuilder
        appendItem(s, dataItem)
        appendItem(s, units)
        makestring = s.ToString
    End Function
    Public Sub breakstring(ByVal data As String)
        Dim b As String() = Split(data, "|")
        dataItem = b(0)
        units = b(1)
    End Sub
End Class

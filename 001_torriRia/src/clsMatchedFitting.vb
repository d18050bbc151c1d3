''' <summary>
''' The fitting found for a pit: the report prefix of its fitting group and the pit's number
''' within that prefix. Saved as the tag 17 record after the pit.
''' </summary>
Public Class clsMatchedFitting
    Public fittingPrefix As String = ""
    Public fittingNumber As Integer

    Public Function makestring() As String
        Dim sb As New System.Text.StringBuilder
        appendItem(sb, fittingPrefix)
        appendItem(sb, fittingNumber)
        Return sb.ToString
    End Function

    Public Sub breakstring(ByVal data As String)
        Dim s() As String = Split(data, "|")
        fittingPrefix = s(0)
        If s.Length > 1 Then fittingNumber = Val(s(1))
    End Sub
End Class

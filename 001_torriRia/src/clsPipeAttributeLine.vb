''' <summary>
''' Keeps coded attribute lines, each a code with a list of XY points, in a dictionary keyed by the
''' trimmed upper-case code, so lookups ignore case and surrounding spaces.
''' </summary>
Public Class clsPipeAttributeLine0
    Public Code As String
    Public value As List(Of clsXYPoint)
End Class
Public Class clsPipeAttributeLine1
    Public attributes As New Dictionary(Of String, clsPipeAttributeLine0)

    Public Sub addItem(ByVal item As clsPipeAttributeLine0)
        Dim c As String = Trim(UCase(item.Code))
        If Not attributes.ContainsKey(c) Then
            attributes.Add(c, item)
        Else
            ' A repeated code replaces the earlier entry, so the last item added wins.
            attributes.Remove(c)
            attributes.Add(c, item)
        End If
    End Sub
    Public Function returnItem(ByVal code As String) As clsPipeAttributeLine0
        Dim c As String = Trim(UCase(code))
        If Not attributes.ContainsKey(c) Then
            Return Nothing
        Else
            Return attributes(c)
        End If
    End Function
End Class

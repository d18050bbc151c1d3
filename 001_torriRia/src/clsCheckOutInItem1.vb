''' <summary>
''' Groups the entries that share one tag. nameInList reports whether any entry's name equals the
''' given road name, ignoring case and surrounding spaces.
''' </summary>
Public Class clsCheckOutInItem1
    Public tagList As New List(Of clsCheckOutInItem0)
    Public tagkey As String
    Public Function nameInList(roadname As String) As Boolean
        roadname = Trim(roadname)
        For Each chItem In Me.tagList
            If Trim(chItem.name).Equals(roadname, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function
End Class

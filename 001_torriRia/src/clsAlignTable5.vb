' Tracks strings without regard to case, reporting whether each was seen before and recording it
' the first time.
Option Strict Off
Option Explicit On


Public Class clsAlignTable5
    Dim usedItems As New Dictionary(Of String, String)

    Public Function itemExists(item As String) As Boolean
        item = item.ToUpper
        If usedItems.ContainsKey(item) Then Return True
        usedItems.Add(item, item)
        Return False
    End Function
End Class

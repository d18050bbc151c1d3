''' <summary>
''' Merges two string lists, drops duplicates that differ only in case, and returns the result
''' sorted.
''' </summary>
Public Class clsMergeLists
    Private checklist As Dictionary(Of String, String)
    Public Sub New()

    End Sub

    Public Function mergelists(list1 As List(Of String), list2 As List(Of String)) As List(Of String)
        checklist = New Dictionary(Of String, String)
        Dim cap As String
        For Each item In list1
            ' Upper-cased keys make the dictionary check ignore case, and the first spelling seen,
            ' list1 before list2, is the one kept: Road, ROAD and road yield Road.
            cap = UCase(item)
            If checklist.ContainsKey(cap) = False Then checklist.Add(cap, item)
        Next
        For Each item In list2
            cap = UCase(item)
            If checklist.ContainsKey(cap) = False Then checklist.Add(cap, item)
        Next
        Dim finalList As New List(Of String)
        For Each item In checklist
            finalList.Add(item.Value)
        Next
        finalList.Sort()
        Return finalList
    End Function
End Class

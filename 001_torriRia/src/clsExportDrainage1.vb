''' <summary>
''' A drainage export template (name.pipecsv): the items exported, one column each, in order.
''' </summary>
Public Class clsExportDrainage1
    Public name As String = ""
    Public items As New List(Of clsExportDrainage0)

    ''' <summary>
    ''' Reads name.pipecsv, from the data folder when it is there, else from the common folder;
    ''' each line is one clsExportDrainage0.
    ''' </summary>
    Public Sub readData()
        items = New List(Of clsExportDrainage0)
        Dim file As String = pbFixed(zdat.filePaths.datafolder) & name & ".pipecsv"
        If Not PBFileExists(file) Then file = pbFixed(zdat.filePaths.commonFolder) & name & ".pipecsv"
        If Not PBFileExists(file) Then Exit Sub
        For Each line As String In System.IO.File.ReadAllLines(file)
            If Trim(line) = "" Then Continue For
            Dim item As New clsExportDrainage0
            item.breakString(line)
            items.Add(item)
        Next
    End Sub

    ''' <summary>The position of the item with this name (case ignored), or -1.</summary>
    Public Function findItem(ByVal itemName As String) As Integer
        For i As Integer = 0 To items.Count - 1
            If String.Equals(Trim(items(i).item), Trim(itemName), StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function
End Class

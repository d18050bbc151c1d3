' Collects label names from the text files in a labelling folder and maps a label ID back to its
' file path and type. readfiles builds clsUpdateLabel0 groups that keep the folder path in ID, and
' filenameForID searches those groups.
Option Compare Text

Public Class clsUpdateLabel0
    Public labels As List(Of String)
    Public ID As String
    Public labeltype As String
    Public Sub New()
        labels = New List(Of String)
    End Sub

End Class

Public Class clsUpdateLabel1
    Public allLabels As List(Of clsUpdateLabel0)

    Public Sub New()
        allLabels = New List(Of clsUpdateLabel0)
    End Sub

    Public Sub readfiles()
        allLabels = New List(Of clsUpdateLabel0)
        ' Only the RandomPoints folder is read, so there is at most one group.
        Dim onefolder As String = "RandomPoints"
        Dim baseFolderName As String = pbFixed(zdat.filePaths.baseFolder) + "Labelling\" + onefolder + "\"
        Dim fileList() As String
        loadDirectory(baseFolderName + "*.txt", fileList)
        ' fileList is read from index 1, so a group is added only when a name sits at index 1 or
        ' above.
        If UBound(fileList) > 0 Then
            Dim thislabel As New clsUpdateLabel0
            thislabel.ID = baseFolderName
            thislabel.labeltype = UCase(onefolder)
            allLabels.Add(thislabel)
            For lc = 1 To UBound(fileList)
                ' Stored names drop .txt so that filenameForID can match bare IDs.
                thislabel.labels.Add(Replace(fileList(lc), ".txt", ""))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Searches the groups in order and uses the first one whose labels contain id. On a match it
    ''' sets labeltype and returns folder + id + .txt; otherwise it returns an empty string and
    ''' leaves labeltype unchanged.
    ''' </summary>
    Public Function filenameForID(id As String, ByRef labeltype As String) As String
        For Each runner As clsUpdateLabel0 In allLabels
            If runner.labels.Contains(id) Then
                labeltype = runner.labeltype
                'get the file in linebasedfolder
                filenameForID = runner.ID + id + ".txt"
                Exit Function
            End If
        Next
        filenameForID = ""
    End Function

End Class

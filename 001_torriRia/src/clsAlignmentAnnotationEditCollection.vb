' Keeps alignment annotation edits in a dictionary keyed by alignment id and chainage rounded to
' four decimals. It saves them to alignAnnotationEdit.txt in the data folder, one pipe-delimited
' line per edit, and reads them back from that file. The lookup and delete methods rebuild the key
' with the same format as clsALignmentAnnotationEdit.key, so the two formats must stay in step or
' lookups will miss.
Imports System.IO
Public Class clsAlignmentAnnotationEditCollection
    Private editCollection As Dictionary(Of String, clsALignmentAnnotationEdit) = New Dictionary(Of String, clsALignmentAnnotationEdit)
    Public Sub New()
        editCollection = New Dictionary(Of String, clsALignmentAnnotationEdit)
    End Sub

    Public Sub deletealignannoedit(alignId As Integer, chainage As Double)
        Dim akey As String = alignId.ToString + "-" + Format(chainage, "#######0.0000")
        If editCollection.ContainsKey(akey) Then editCollection.Remove(akey)
    End Sub
    Public Sub addAlignAnnoEdit(data As clsALignmentAnnotationEdit)
        Dim akey As String = data.key
        ' Adding replaces any earlier edit under the same key, so the latest edit for a chainage
        ' wins.
        If editCollection.ContainsKey(akey) Then editCollection.Remove(akey)
        editCollection.Add(akey, data)
    End Sub
    Public Function returnAnnotationEdit(alignID As Integer, chainage As Double, ByRef editAnno As clsALignmentAnnotationEdit) As Boolean
        Dim akey As String = alignID.ToString + "-" + Format(chainage, "#######0.0000")
        If editCollection.ContainsKey(akey) Then
            editAnno = editCollection(akey)
            Return True
        Else
            ' The ByRef result is cleared on a miss, so callers should test the Boolean rather
            ' than reuse an old object.
            editAnno = Nothing
            Return False
        End If
    End Function
    Public Sub saveEdits()
        Dim lines As New List(Of String)
        For Each v In editCollection
            Dim aline As String = v.Value.makeString
            lines.Add(aline)
        Next
        System.IO.File.WriteAllLines(pbFixed(zdat.filePaths.datafolder) + "alignAnnotationEdit.txt", lines.ToArray)
    End Sub
    Public Sub readInEdits()
        ' The dictionary is emptied before reading, so a missing or unreadable file leaves no
        ' edits loaded.
        editCollection = New Dictionary(Of String, clsALignmentAnnotationEdit)
        Dim lines() As String
        Try
            lines = System.IO.File.ReadAllLines(pbFixed(zdat.filePaths.datafolder) + "alignAnnotationEdit.txt")
        Catch ex As Exception
            Exit Sub
        End Try
        Dim n As Integer = UBound(lines)
        For i As Integer = 0 To n
            Dim aline As String = lines(i)
            Dim adata As New clsALignmentAnnotationEdit
            adata.breakString(aline)

            Dim akey As String = adata.key
            ' When the file holds duplicate keys, the first line read is kept, which is the
            ' opposite of addAlignAnnoEdit, where the latest edit wins.
            If editCollection.ContainsKey(akey) = False Then
                editCollection.Add(akey, adata)
            End If
        Next
    End Sub


End Class

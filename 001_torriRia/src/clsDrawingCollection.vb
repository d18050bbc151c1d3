' Keeps one clsALLData per drawing, keyed by its trimmed upper-case full path, so calling addnew
' again for the same drawing returns the existing data instead of a new copy.
#Region "Imports"

#End Region
Public Class clsDrawingCollection
#Region "Variables"
    Public drawings As New Dictionary(Of String, clsALLData)
#End Region
#Region "Methods"
    ''' <summary>
    ''' Paths that differ only in case or in surrounding spaces share a single entry.
    ''' </summary>
    Public Function addnew(draw As clsDrawingLocation) As clsALLData
        Dim path As String = Trim(UCase(draw.fullPath))
        If drawings.ContainsKey(path) Then
            Return drawings.Item(path)
        Else
            Dim adata As New clsALLData(draw)
            drawings.Add(path, adata)
            Return adata
        End If
    End Function
    Public Sub fillcomboWithOpenedDrawings(cbo As ComboBox)
        cbo.Items.Clear()
        For Each item As KeyValuePair(Of String, clsALLData) In drawings
            cbo.Items.Add(item.Value.drawingName)
        Next
    End Sub
#End Region
End Class
Public Class clsDrawingLocation
#Region "Variables"
    Public fullPath As String
    Public drawingName As String
    Public extension As String
    Public path As String
#End Region
End Class

''' <summary>
''' Groups label text edits under a bucket key and numeric ID.
''' </summary>
Public Class clsTextEditCOntainer
    Public textEditList As New List(Of clsLabelTextEdit)
    Public bucketKey As String
    Public ID As Integer
End Class

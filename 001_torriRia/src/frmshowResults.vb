''' <summary>
''' On load, fills the grid flexResults from data: the first row becomes the column headings and
''' each later row becomes one grid row.
''' </summary>
Public Class frmshowResults
    ''' <summary>The rows to show; the first row holds the column headings.</summary>
    Public data As List(Of clsTextList)

    Private Sub frmshowResults_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        flexResults.Columns.Clear()
        flexResults.Rows.Clear()
        If data Is Nothing OrElse data.Count = 0 Then Exit Sub
        For Each heading As String In data(0).text
            flexResults.Columns.Add("col" & flexResults.Columns.Count, heading)
        Next
        For i As Integer = 1 To data.Count - 1
            ' Take cuts each row to the number of headings, so a row of three values under two
            ' headings shows only its first two.
            flexResults.Rows.Add(data(i).text.Take(flexResults.Columns.Count).ToArray)
        Next
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class

' Shows a modal dialog with a message and a two-column grid built from "left|right" strings.
' Callers set message, heading1, heading2 and moreDisplay before calling showForm. Each entry
' becomes one row, and an entry needs at least one "|" to supply the second cell.
Option Compare Text
Public Class clsFrmInUse
    Dim form As frmInUseDisplay
    Public message As String
    Public moreDisplay As List(Of String)
    Public heading1 As String
    Public heading2 As String


    Sub New()
    End Sub

    Sub showForm()
        form = New frmInUseDisplay
        writetoform()
        Try
            form.ShowDialog()
        Finally
            form.Dispose()
        End Try
    End Sub

    Sub writetoform()
        form.TextBox1.Text = message
        form.DataGridView1.Columns(0).HeaderText = heading1
        form.DataGridView1.Columns(1).HeaderText = heading2
        Dim currentRow As Integer
        currentRow = -1
        For Each vdata In moreDisplay
            Dim stringarry() As String = Split(vdata, "|")
            currentRow = currentRow + 1
            addrowtoflexIfNeeded(currentRow, form.DataGridView1)
            With form.DataGridView1.Rows(currentRow)
                .Cells(0).Value = stringarry(0)
                .Cells(1).Value = stringarry(1)
            End With
        Next

    End Sub

End Class

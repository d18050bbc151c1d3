Option Compare Text

''' <summary>
''' Edits a string template (.TEM in the TEMPLATES folder of the data path): one line per offset
''' string with its horizontal offset, vertical offset, 2D layer and 3D layer, as the offset
''' commands read them.
''' </summary>
Public Class Form_edittemp

    Private Function template_file() As String
        Return StringerData & "TEMPLATES\" & ComboBox_List_of_templates.Text & ".TEM"
    End Function

    Private Sub ComboBox_List_of_templates_TextChanged(sender As Object, e As EventArgs) Handles ComboBox_List_of_templates.TextChanged
        With DataGridView_template
            .ColumnCount = 4
            Dim headers() As String = {"Horizontal Offset", "Vertical Offset", "2D Layer", "3D Layer"}
            For c As Integer = 0 To 3
                .Columns(c).HeaderText = headers(c)
            Next
            .Rows.Clear()
            If Dir(template_file()) = "" Then Exit Sub
            FileOpen(1, template_file(), OpenMode.Input)
            While Not EOF(1)
                Dim fields() As String = Split(LineInput(1), ",")
                ReDim Preserve fields(3)
                .Rows.Add(fields)
            End While
            FileClose(1)
        End With
    End Sub

    Private Sub Button_save_Click(sender As Object, e As EventArgs) Handles Button_save.Click
        FileOpen(1, template_file(), OpenMode.Output)
        For Each row As DataGridViewRow In DataGridView_template.Rows
            If Not row.IsNewRow Then
                PrintLine(1, CStr(row.Cells(0).Value) & "," & CStr(row.Cells(1).Value) & "," & CStr(row.Cells(2).Value) & "," & CStr(row.Cells(3).Value))
            End If
        Next
        FileClose(1)
    End Sub

    Private Sub Button_close_Click(sender As Object, e As EventArgs) Handles Button_close.Click
        Me.Close()
    End Sub

End Class

Option Compare Text
Public Class clsXMLRow
    Public row As List(Of String) 'Strings (full HTML lines in the current row.
    Public ID As String 'arbitrary val set by user recalled later
    Public anchor As String 'arbitrary val set by user recalled later

    Sub New()
        'rows has alist of htm lines reperesenting the columns
        'in the table for this row.
        row = New List(Of String)
        ' The single-space starting entry gives appends in "" mode a line to join onto.
        row.Add(" ")
    End Sub

    Public Sub addClosingRow()
        addRow("</TR>", "")
        'white space added after row - as a str delimiter.
        row.Add(" ")
    End Sub
    Public Sub addClosingTD()
        addRow("</TD>", "")
    End Sub
    ''' <summary>
    ''' Only mode "New" starts a new entry, and Option Compare Text also accepts "new". Any other
    ''' mode appends to the last entry.
    ''' </summary>
    Public Sub addRow(ByVal tSTr As String, ByVal mode As String)

        If row.Count = 0 Then
            row.Add(tSTr)
        ElseIf mode = "New" Then
            row.Add(tSTr)
        Else
            'additional data added to current end line in table.( mode ="")
            row.Item(row.Count - 1) = row.Item(row.Count - 1) & tSTr
        End If
    End Sub
End Class

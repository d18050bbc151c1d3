Option Compare Text

''' <summary>
''' Lists the survey points whose code (the description's code without its string number) is the
''' one typed, and centres the view on a point double-clicked in the list.
''' </summary>
Public Class Form_list_pts_by_code

    ''' <summary>
    ''' The point list is loaded only on first use. If it is still Nothing afterwards, the grid gets
    ''' its headers and an empty body, and the search stops.
    ''' </summary>
    Private Sub Button_find_Click(sender As Object, e As EventArgs) Handles Button_find.Click
        If all_pointsarray Is Nothing Then get_all_blockpts()
        With DataGridView_points
            .ColumnCount = 5
            Dim headers() As String = {"Point", "Easting", "Northing", "Elevation", "Description"}
            For c As Integer = 0 To 4
                .Columns(c).HeaderText = headers(c)
            Next
            .Rows.Clear()
            If all_pointsarray Is Nothing Then Exit Sub
            For Each point As surveypoint In all_pointsarray.Values
                checkifstring(point.Rawdescription)
                ' checkifstring is given this point's description just before curcodeonly is read.
                ' Under Option Compare Text the match ignores case, so typing "fence" also lists
                ' "FENCE"; the typed code is trimmed first.
                If curcodeonly = Trim(TextBox_code.Text) Then
                    .Rows.Add(point.Number, Format(point.Easting, "0.000"), Format(point.Northing, "0.000"), Format(point.True_elevation, "0.000"), point.Rawdescription)
                End If
            Next
        End With
    End Sub

    Private Sub DataGridView_points_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_points.CellDoubleClick
        ' A RowIndex of -1 is the header row.
        If e.RowIndex < 0 Then Exit Sub
        Dim centre(2) As Double
        ' Val reads back the three-decimal Easting and Northing text from columns 1 and 2.
        ' centre(2) stays 0. Passing the current VIEWSIZE keeps the zoom scale and moves only the
        ' view centre.
        centre(0) = Val(DataGridView_points(1, e.RowIndex).Value)
        centre(1) = Val(DataGridView_points(2, e.RowIndex).Value)
        App.ActiveDocument.Application.ZoomCenter(centre, CDbl(App.ActiveDocument.GetVariable("VIEWSIZE")))
    End Sub

End Class

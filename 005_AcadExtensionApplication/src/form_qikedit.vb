Option Compare Text

''' <summary>
''' Edits the description and elevation of several picked points at once. Apply writes each
''' changed point back (a new code can change its style block) and joins the strings again.
''' </summary>
Public Class form_qikedit

    Private Sub form_qikedit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With DataGridView_points
            .ColumnCount = 3
            .Columns(0).HeaderText = "Point"
            .Columns(0).ReadOnly = True
            .Columns(1).HeaderText = "Description"
            .Columns(2).HeaderText = "Elevation"
        End With
    End Sub

    ''' <summary>
    ''' Points are picked one after another until a pick finds none.
    ''' </summary>
    Private Sub Button_select_Click(sender As Object, e As EventArgs) Handles Button_select.Click
        aecpoint = SELECTPT()
        While aecpoint.Number > 0
            DataGridView_points.Rows.Add(aecpoint.Number, aecpoint.Rawdescription, Format(aecpoint.True_elevation, "0.000"))
            aecpoint = SELECTPT()
        End While
    End Sub

    Private Sub Button_apply_Click(sender As Object, e As EventArgs) Handles Button_apply.Click
        For Each row As DataGridViewRow In DataGridView_points.Rows
            Dim point As surveypoint = all_pointsarray(CLng(row.Cells(0).Value))
            point.Rawdescription = UCase(CStr(row.Cells(1).Value))
            ' A blank elevation stores -999, which marks no height.
            If Trim(CStr(row.Cells(2).Value)) = "" Then
                point.True_elevation = -999
            Else
                point.True_elevation = Val(row.Cells(2).Value)
            End If
            point.Elevation = point.True_elevation
            UPDATEPOINT(point)
        Next
        DataGridView_points.Rows.Clear()
        joinall()
    End Sub

    Private Sub Button_close_Click(sender As Object, e As EventArgs) Handles Button_close.Click
        Me.Close()
    End Sub

End Class

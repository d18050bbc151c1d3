Option Compare Text

''' <summary>
''' Collects control points and the observed points paired with them row by row (from comma
''' files in the order of the file format, or from the drawing), solves the transformation with
''' performtransformation and applies it to the points of the current drawing.
''' </summary>
Public Class Form_transformation

    ''' <summary>
    ''' Both lists grow with every file read and every pick, and nothing shown here empties them.
    ''' Row i of each grid is item i of its list, and the calculation pairs control point i with
    ''' observed point i.
    ''' </summary>
    Private control_points As New List(Of structure_control_point)
    Private observed_points As New List(Of structure_transformed_point)

    Private Sub Form_transformation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' pick_file copies this box back into file_format before each file is chosen, so an edited
        ' format applies to the next file read.
        TextBox_format.Text = file_format
        ComboBox_drawings.Items.Clear()
        For Each drawingname As String In get_list_of_drawings()
            ComboBox_drawings.Items.Add(drawingname)
        Next
        ' Item 0 is the current drawing, so selecting it changes nothing.
        If ComboBox_drawings.Items.Count > 0 Then ComboBox_drawings.SelectedIndex = 0
    End Sub

    Private Sub ComboBox_drawings_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox_drawings.SelectedIndexChanged
        ' This also runs for the SelectedIndex = 0 set in Load.
        change_drawing(ComboBox_drawings.Text)
    End Sub

    Private Function pick_file() As String
        file_format = TextBox_format.Text
        OpenFileDialog1.Filter = "Coordinate File|*.CSV;*.TXT|All Files|*.*"
        OpenFileDialog1.FileName = ""
        ' A cancelled dialog returns "", which both file buttons take as no file chosen.
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Return ""
        Return OpenFileDialog1.FileName
    End Function

    Private Sub Button_control_file_Click(sender As Object, e As EventArgs) Handles Button_control_file.Click
        Dim filename As String = pick_file()
        If filename = "" Then Exit Sub
        Dim read As List(Of structure_control_point) = get_points_from_file(filename, file_format)
        ' On a failed read the list is left as it was, but the grids are still rebuilt.
        If read Is Nothing Then
            MsgBox("Could not read " & filename)
        Else
            control_points.AddRange(read)
        End If
        show_points()
    End Sub

    Private Sub Button_observed_file_Click(sender As Object, e As EventArgs) Handles Button_observed_file.Click
        Dim filename As String = pick_file()
        If filename = "" Then Exit Sub
        Dim read As List(Of structure_transformed_point) = get_observed_points_from_file(filename, file_format)
        If read Is Nothing Then
            MsgBox("Could not read " & filename)
        Else
            observed_points.AddRange(read)
        End If
        show_points()
    End Sub

    ''' <summary>
    ''' Survey points are picked one after another until a pick finds none.
    ''' </summary>
    Private Sub Button_control_pick_Click(sender As Object, e As EventArgs) Handles Button_control_pick.Click
        aecpoint = SELECTPT()
        ' aecpoint is overwritten by every pick. Each found point is converted and added, and the
        ' grid is redrawn after each pick so the list grows on screen.
        While aecpoint.Number > 0
            control_points.Add(convert_between_point_styles(aecpoint))
            show_points()
            aecpoint = SELECTPT()
        End While
    End Sub

    ''' <summary>
    ''' The same loop fills the observed list, using the observed conversion.
    ''' </summary>
    Private Sub Button_observed_pick_Click(sender As Object, e As EventArgs) Handles Button_observed_pick.Click
        aecpoint = SELECTPT()
        While aecpoint.Number > 0
            observed_points.Add(convert_between_point_styles_observed(aecpoint))
            show_points()
            aecpoint = SELECTPT()
        End While
    End Sub

    ''' <summary>
    ''' Use and Weight typed into the control grid live only in the grid until Calculate copies them
    ''' back. Any rebuild before then shows the stored values again.
    ''' </summary>
    Private Sub show_points()
        With DataGridView_control
            .ColumnCount = 7
            Dim headers() As String = {"Point", "Easting", "Northing", "Elevation", "Description", "Use", "Weight"}
            For c As Integer = 0 To 6
                .Columns(c).HeaderText = headers(c)
                ' Only Use (column 5) and Weight (column 6) can be edited.
                .Columns(c).ReadOnly = c < 5
            Next
            .Rows.Clear()
            For Each cp As structure_control_point In control_points
                .Rows.Add(cp.number, cp.easting, cp.northing, cp.elevation, cp.rawdescription, cp.use_for_transformation, cp.weight)
            Next
        End With
        With DataGridView_observed
            .ColumnCount = 5
            Dim headers() As String = {"Point", "Easting", "Northing", "Elevation", "Description"}
            For c As Integer = 0 To 4
                .Columns(c).HeaderText = headers(c)
            Next
            .Rows.Clear()
            For Each op As structure_transformed_point In observed_points
                .Rows.Add(op.number, op.easting, op.northing, op.elevation, op.rawdescription)
            Next
        End With
    End Sub

    Private Sub Button_calculate_Click(sender As Object, e As EventArgs) Handles Button_calculate.Click
        ' performtransformation pairs the lists by position and reads an observed point for every
        ' control point.
        If control_points.Count < 2 Or observed_points.Count < control_points.Count Then
            MsgBox("Each control point needs an observed point in the same row.")
            Exit Sub
        End If
        For i As Integer = 0 To control_points.Count - 1
            Dim cp As structure_control_point = control_points(i)
            ' Row i is read for control_points(i). Use is kept as text. Weight goes through Val,
            ' so "2.5" gives 2.5, while a blank or non-numeric cell gives 0.
            cp.use_for_transformation = CStr(DataGridView_control(5, i).Value)
            cp.weight = Val(DataGridView_control(6, i).Value)
            ' The edited copy is stored back at the same index.
            control_points(i) = cp
        Next
        transformation_results.control_point_data = control_points
        transformation_results.observed_point_data = observed_points
        performtransformation()
    End Sub

    Private Sub Button_apply_Click(sender As Object, e As EventArgs) Handles Button_apply.Click
        ' Apply takes parameter_info from transformation_results as it stands, so Calculate has to
        ' run first for these lists to be the ones applied.
        transformation_parameters = transformation_results.parameter_info
        transform_drawing_points()
    End Sub

End Class

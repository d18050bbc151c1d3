Option Compare Text

''' <summary>
''' Sets how many decimals the elevation of survey points shows: the num_decimals attribute of each
''' selected point (or of all points) is set and its labels are written again.
''' </summary>
Public Class Form_elevation_format

    Private Sub Button_apply_Click(sender As Object, e As EventArgs) Handles Button_apply.Click
        If all_pointsarray Is Nothing Then get_all_blockpts()
        For Each blockref As Object In getselection_of_surveypoints(CheckBox_all.Checked, "surveypoint*")
            Dim attributes As Object = blockref.GetAttributes
            Dim number As Long = 0
            For J As Integer = 0 To UBound(attributes)
                If attributes(J).TagString = "num_decimals" Then attributes(J).TextString = CStr(NumericUpDown_decimals.Value)
                If attributes(J).TagString = "point_number" Then number = Val(attributes(J).TextString)
            Next
            If all_pointsarray.ContainsKey(number) Then update_attributes(all_pointsarray(number))
        Next
    End Sub

    Private Sub Button_close_Click(sender As Object, e As EventArgs) Handles Button_close.Click
        Me.Close()
    End Sub

End Class

''' <summary>
''' Dialog form whose accept button, Button1, stays disabled after loading until the user changes a
''' layer combo box, a check box or the precision value. Button1 closes it with OK and Button2 with
''' Cancel, so the caller can tell the outcome from the dialog result.
''' </summary>
Public Class edit_defaults_for_surveypoint

    Private Sub edit_defaults_for_surveypoint_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = New Drawing.Icon(Me.GetType(), "StringerSurveyS.ico")
        ' Starts disabled so that OK can only be chosen after an edit.
        Button1.Enabled = False
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label_POINT_NUMBER.Click

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Setting DialogResult closes the form when it is shown modally.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' One handler serves all eleven listed controls, so any of them enables OK.
    ''' </summary>
    Private Sub ComboBox_layer_pn_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox_layer_pn.SelectedIndexChanged, ComboBox_layer_descr.SelectedIndexChanged, ComboBox_layer_elev.SelectedIndexChanged, CheckBox_contourable.CheckedChanged, CheckBox_east.CheckedChanged, CheckBox_north.CheckedChanged, CheckBox_pn.CheckedChanged, CheckBox_descr.CheckedChanged, CheckBox_elev.CheckedChanged, ComboBox_layer_east.SelectedIndexChanged, ComboBox_layer_north.SelectedIndexChanged
        Button1.Enabled = True
    End Sub
    Private Sub NumericUpDown_prec_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown_prec.ValueChanged
        Button1.Enabled = True
    End Sub
End Class

''' <summary>
''' Dialog that takes an offset amount and a starting sequence value, checks each box when it loses
''' focus, and reports OK or Cancel to its caller through DialogResult.
''' </summary>
Public Class Form_get_point_options

    ''' <summary>
    ''' Runs on LostFocus, not per keystroke; text that isn't numeric is cleared, and IsNumeric("")
    ''' is False, so leaving the box empty shows the message again.
    ''' </summary>
    Private Sub tb_offsetamount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_offsetamount.LostFocus
        If Not IsNumeric(Me.tb_offsetamount.Text) Then
            Me.tb_offsetamount.Text = ""
            MsgBox("Must be a Numeric Value")
        End If
    End Sub

    ''' <summary>
    ''' Same check as the offset box, so "12a" becomes blank.
    ''' </summary>
    Private Sub tb_seqfrom_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_seqfrom.LostFocus
        If Not IsNumeric(Me.tb_seqfrom.Text) Then
            Me.tb_seqfrom.Text = ""
            MsgBox("Must be a Numeric Value")
        End If
    End Sub


    Private Sub cb_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_cancel.Click
        ' On a form shown with ShowDialog, setting DialogResult closes it and returns this value.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cb_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_ok.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Form_get_point_options_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The icon comes from a resource embedded in the assembly, found relative to this type's
        ' namespace.
        Me.Icon = New System.Drawing.Icon(Me.GetType(), "StringerSurveyS.ico")
    End Sub
End Class

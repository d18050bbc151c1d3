' Shows CheckBox2 and Ckb_move only while CheckBox1 is set, and then Ckb_move only if it is
' already checked. CommandButton1 hides the form, so its control states remain readable.
Partial Friend Class form_bowditch

	Private Sub CheckBox1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckBox1.CheckStateChanged

		' CheckState converts to Boolean as nonzero, so Indeterminate counts as set here, just
		' like Checked.
		If CheckBox1.CheckState Then
			If Ckb_move.CheckState = System.Windows.Forms.CheckState.Checked Then
				Ckb_move.Visible = True
			Else
				Ckb_move.Visible = False
			End If
			CheckBox2.Visible = True
		Else
			CheckBox2.Visible = False
			Ckb_move.Visible = False

		End If

	End Sub

    Private Sub CommandButton1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton1.Click

        Me.Hide()

    End Sub

    Private Sub UserForm_Activate()

        If CheckBox1.CheckState Then
            CheckBox2.Visible = True
        Else
            CheckBox2.Visible = False
        End If

    End Sub
End Class

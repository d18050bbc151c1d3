' Lets the user set a maximum distance, either by typing it or by choosing one of six preset
' options that fill the text box. Clicking the button or pressing Enter in the box stores the
' value and hides the form. The value and a flag go into variables declared outside this class, so
' the caller reads them once the form is hidden.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class form_splitdistance

	Private Sub CommandButton1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton1.Click
		checkmaxdistance = True
		' Val reads only the leading number, so "12.5m" gives 12.5, and empty or non-numeric text
		' gives 0.
		maximumdistance = Val(Tb_maxdist.Text)
		Hide()

	End Sub
	Private Sub OptionButton1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OptionButton1.CheckedChanged
		' CheckedChanged also fires on the button being unchecked, so only the newly checked
		' option writes its preset.
		If eventSender.Checked Then
			Tb_maxdist.Text = "5"
		End If
	End Sub
	Private Sub OptionButton2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OptionButton2.CheckedChanged
		If eventSender.Checked Then
			Tb_maxdist.Text = "10"
		End If
	End Sub
	Private Sub OptionButton3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OptionButton3.CheckedChanged
		If eventSender.Checked Then
			Tb_maxdist.Text = "20"
		End If
	End Sub
	Private Sub OptionButton4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OptionButton4.CheckedChanged
		If eventSender.Checked Then
			Tb_maxdist.Text = "30"
		End If
	End Sub
	Private Sub OptionButton5_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OptionButton5.CheckedChanged
		If eventSender.Checked Then
			Tb_maxdist.Text = "40"
		End If
	End Sub
	Private Sub OptionButton6_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OptionButton6.CheckedChanged
		If eventSender.Checked Then
			Tb_maxdist.Text = "50"
		End If
    End Sub
    

    Private Sub UserForm_Activate()
        NAME_OF_FORM = Me.Text
        SubClass()
    End Sub
    Private Sub UserForm_Click()

    End Sub

    Private Sub Tb_maxdist_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Tb_maxdist.KeyPress
        ' ChrW(13) is Enter. Setting Handled stops further processing of the key, and the button
        ' handler is reused so Enter acts like a click.
        If e.KeyChar = ChrW(13) Then
            If sender.name = "Tb_maxdist" Then
                e.Handled = True
                CommandButton1_Click(sender, Nothing)
            End If
        End If
    End Sub
End Class

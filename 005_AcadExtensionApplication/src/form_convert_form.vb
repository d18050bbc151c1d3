' Lets the user pick an Access file, stores its path uppercased in the shared AccessFileName and
' shows it; accepting only hides the form.
Option Strict Off
Option Explicit On
Partial Public Class form_convert_form
	Inherits System.Windows.Forms.Form
	
	Private Sub cb_accept_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_ACCEPT.Click
		Me.Hide()
		
	End Sub
	
	Private Sub UserForm_Activate()
		On Error GoTo L0
		
		
		cd_selectaccess.ShowDialog()
		
		AccessFileName = StrConv(cd_selectaccess.FileName, VbStrConv.Uppercase)
		
		lab_filename.Text = AccessFileName
		
L0: 
	End Sub
End Class

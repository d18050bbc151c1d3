''' <summary>
''' Dialog that writes a surface name to the shared export_to_dtm_file.SURFACENAME and then hides
''' itself. Accept stores the text box value with "STR-" prepended, Button1 stores an empty string,
''' and picking a list entry copies it into the text box.
''' </summary>
Public Class FORM_SEL_SURFACE
	
	Private Sub cb_accept_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cb_accept.Click
		
        export_to_dtm_file.SURFACENAME = "STR-" & TextBox_surfacename.Text
		Me.Hide()
		
	End Sub
	
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Stores an empty string rather than a prefixed name.
        export_to_dtm_file.SURFACENAME = ""
		Me.Hide()
		
	End Sub
	
	Private Sub FORM_SEL_SURFACE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		
		TextBox_surfacename.Focus()
		
		TextBox_surfacename.SelectionStart = 0
		' Selecting the whole text means typing replaces the current name instead of appending to
		' it.
		TextBox_surfacename.SelectionLength = Len(TextBox_surfacename.Text)
		
	End Sub
	
	Private Sub LB_SURFACES_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LB_SURFACES.SelectedIndexChanged
		
		TextBox_surfacename.Text = LB_SURFACES.SelectedItem.ToString
		
		TextBox_surfacename.Focus()
		
		TextBox_surfacename.SelectionStart = 0
		' Same full selection after a list pick, so the copied name can be overwritten directly.
		TextBox_surfacename.SelectionLength = Len(TextBox_surfacename.Text)
		
	End Sub
	
End Class

Option Strict Off
Option Explicit On
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports Bricscad.EditorInput

Partial Friend Class form_settings_form
	Inherits System.Windows.Forms.Form
	Private eventcount As Integer
	Private Sub CheckBox1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckBox1.CheckStateChanged
		
		' CheckState 0 is Unchecked, so both Checked and Indeterminate select the forced-character
		' wording.
		If Not (CheckBox1.CheckState = 0) Then
			Label1.Text = "Number of FORCED Characters for Codes"
		Else
			Label1.Text = "Number of Numeric Characters for Codes"
		End If
		
	End Sub
	
	Private Sub CommandButton1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton1.Click
		Hide()
	End Sub
	
	Private Sub CommandButton2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton2.Click
		
		' CInt raises an exception on empty or non-numeric text, and this happens before the file
		' is opened.
		integerlength = CInt(TextBox1.Text)
		
		FileOpen(1, StringerData & "NUMERIC.DAT", Microsoft.VisualBasic.OpenMode.Output)
		' A checked box stores the length negated, so entering 6 with the box checked writes
		' "Int,-6".
		If Not (CheckBox1.CheckState = 0) Then
			integerlength = -integerlength
		End If
		
		PrintLine(1, "Int," & Format(integerlength))
		
		str_maxstraight = Val(TextBox3.Text)
		PrintLine(1, "Max," & TextBox3.Text)
		
		PrintLine(1, "Tol," & tb_tolerance.Text)
		
		PrintLine(1, forthlinevalue)
		
		PrintLine(1, "Cogo," & blockdirectory)
		PrintLine(1, "Correlation," & stringerdb)
		
		UseFeatureLines = False
		
		FileClose(1)
		Hide()
		getbaseinfo()
		
	End Sub
	
	Private Sub form_settings_form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		
		If stringer_debugging Then
			MsgBox(integerlength.ToString() & " , " & str_maxstraight.ToString() & " , " & pttolerance.ToString())
		End If
		
		' This reverses the save encoding: a stored -6 checks the box and shows 6.
		If integerlength < 0 Then
			CheckBox1.CheckState = CheckState.Checked
		Else
			CheckBox1.CheckState = 0
		End If
		
		TextBox1.Text = CStr(System.Math.Abs(integerlength))
		
		TextBox3.Text = Format$(str_maxstraight)
		
		tb_tolerance.Text = Format$(pttolerance)
		
		eventcount = 0
		
	End Sub
	
	Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
		Dim KeyAscii As Integer = Asc(e.KeyChar)
		' Only the digits 0 to 9 (codes 48 to 57) get through, and any other key is replaced by
		' Chr(0).
		If KeyAscii < 48 Or KeyAscii > 57 Then
			e.KeyChar = Chr(0)
		End If
		
	End Sub

	Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
		Dim KeyAscii As Integer = Asc(e.KeyChar)
		If KeyAscii < 48 Or KeyAscii > 57 Then
			e.KeyChar = Chr(0)
		End If
		
	End Sub
End Class

' Main form of a BricsCAD extension: each button hides the form, runs dialogs or a modal editor,
' then shows the form again. The buttons read and set the values AccessFileName, StringerDB and
' blockdirectory, which are not declared in this class. The Load handler calls getbasefolder and
' getbaseinfo before it copies those values into labels and tooltips.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Bricscad.ApplicationServices

Partial Public Class baseform
	Inherits System.Windows.Forms.Form
	Dim file_name As String
	Dim FILETYPETXT As String
	Dim filepath As String
	Dim BYPASS_SELECTION As Boolean
	
	Public Sub cb_convert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cb_convert.Click
		Me.Hide()
		
		' Any error in the dialogs jumps to abc, so the form is shown again instead of staying
		' hidden.
		On Error GoTo abc
		cd_selectaccessopen.Title = "Correlation File"
		cd_selectaccesssave.Title = "Correlation File"
		Dim oldname As Object
		Dim curfolder As String = "C:"
		oldname = AccessFileName
		Dim slashloc As Integer
		' Scans backwards for the last backslash, so "C:\A\B.MDB" gives "C:\A\"; with no
		' backslash, curfolder stays "C:".
		For slashloc = Len(AccessFileName) To 1 Step -1
			If Mid(AccessFileName, slashloc, 1) = "\" Then curfolder = Mid(AccessFileName, 1, slashloc) : Exit For
		Next 
		cd_selectaccessopen.InitialDirectory = curfolder
		cd_selectaccesssave.InitialDirectory = curfolder
		cd_selectaccessopen.FileName = ""
		cd_selectaccesssave.FileName = ""
		cd_selectaccessopen.Filter = "LDD Key Description File|*.MDB"
		cd_selectaccesssave.Filter = "LDD Key Description File|*.MDB"
		cd_selectaccessopen.ShowDialog()
		cd_selectaccesssave.FileName = cd_selectaccessopen.FileName
		AccessFileName = StrConv(cd_selectaccessopen.FileName, vbUpperCase)
		
		If AccessFileName = "" Then
			MsgBox("No File Selected")
		Else
			Dim FNAME As String = cd_selectaccessopen.FileName
			curfolder = Strings.Left(AccessFileName, Len(AccessFileName) - Len(FNAME))
			cd_selectaccesssave.InitialDirectory = curfolder
			cd_selectaccesssave.Filter = "Stringer DataBase|*.SDB"
			' Swaps the last three characters for SDB, turning "X.MDB" into "X.SDB" as the
			' suggested save name.
			cd_selectaccesssave.FileName = Mid(FNAME, 1, Len(FNAME) - 3) & "SDB"
			cd_selectaccesssave.ShowDialog()
			StringerDB = UCase(cd_selectaccesssave.FileName)
            If StringerDB <> "" Then
            Else
                Exit Sub
            End If
        End If
abc:
        Show()
		
	End Sub
	
	Private Sub cb_editsdb_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cb_editsdb.Click
		Me.Hide()
		If Len(blockdirectory) = 0 Then
			MsgBox("Symbol Folder needs to be set")
			cb_symboldir_GET()
		End If
		' Checked again because the prompt may be cancelled; the form is shown again before
		' leaving.
		If Len(blockdirectory) = 0 Then Show() : Exit Sub
		lb_symdirect.Text = blockdirectory
		' The drawing list is built before the editor opens, so the editor sees the current symbol
		' folder.
		drawingfilelist()
		Dim editform As Form_keydescrip_form = New Form_keydescrip_form
        ' Blocks until the editor closes, after which it can be disposed.
        Application.ShowModalDialog(editform)
        editform.Dispose()
    End Sub
	
	Private Sub cb_symboldir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cb_symboldir.Click
		Me.Hide()
		Call cb_symboldir_GET()
		If Len(blockdirectory) = 0 Then MyBase.Show() : Exit Sub
		lb_symdirect.Text = blockdirectory
		MyBase.Show()
	End Sub
	
    Sub baseform_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Load
        Dim ICONC As Icon = New Icon(Me.GetType, "StringerSurveyS.ico")
        Me.Icon = iconc

        Call getbasefolder()
        Call getbaseinfo()
        ' From here, a failure while filling a label or tooltip does not stop the form from
        ' loading.
        On Error Resume Next
        lb_stringerver.Text = STRINGERVERSION
        lb_symdirect.Text = blockdirectory
        ToolTip1.SetToolTip(lb_symdirect, blockdirectory)
        ToolTip1.SetToolTip(cb_editsdb, stringerdb)
        ToolTip1.SetToolTip(cb_symboldir, blockdirectory)
    End Sub
End Class

' Dialog for editing layout naming and output-folder settings held on a settings object that the
' caller supplies, which must be set before the form loads. Load fills the update combo, copies
' the object's values onto the controls, then passes the form to a form-level evaluation. OK
' copies the controls back first, so prefix and suffix edits apply, then builds the first layout
' name and checks whether it already exists.
Option Compare Text
Option Strict Off
Option Explicit On
Public Class frmXSectLayoutName

    Public passedinclass As clsFrmXsectLayouts29
    Public roadName As String
    Dim update As clsComboOptions
    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Call readFromForm()

        '###IMPORTANT. Otherwise prefix /suffix settings will not get applied to the tests...

        Dim layoutname As String

        ' The start sheet comes from the value just read, which is already clamped to at least 1.
        Dim sheetno As Integer = passedinclass.txtIStartSheetNo
        layoutname = passedinclass.layoutname(roadName, sheetno)
        Dim doesex As Boolean = clsACW.layoutexists(layoutname, True)
        If doesex Then
            Dim ret As MsgBoxResult = MsgBox("Warning. Layout names already in use. Cancel to change settings", MsgBoxStyle.OkCancel, "Civil Site Design")
            ' Returning here leaves DialogResult unset, so the form stays open for edits; choosing
            ' OK falls through and closes the form with OK.
            If ret = MsgBoxResult.Cancel Then Exit Sub
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmXSectLayoutName_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The combo options must be added and filled before writeToForm, because writeToForm
        ' selects the cboUpdate entry through this same list.
        update = New clsComboOptions
        Call update.addTRX2("UseSettings", "Use settings")
        Call update.addTRX2("Prompt", "Prompt to change settings")
        Call update.fillcombo(Me.cboUpdate, True)
        Call writeToForm()
        Call belvetecTrans.evaluateForm(Me)

    End Sub
    Sub readFromForm()
        With passedinclass
            .txtsSuffix = txtsSuffix.Text
            .txtsPrefix = Me.txtsPrefix.Text
            .cboUpdate = Me.update.readText(Me.cboUpdate)
            .cboDigits = Me.cboDigits.Text

            .chkAddRoadName = readCheckBox01(Me.chkAddRoadName)
            .txtsoutputfolder = txtsoutputfolder.Text
            .chkUseLayoutNameForFIleName = readCheckBox01(Me.chkUseLayoutNameForFIleName)


            ' Val reads only leading numeric text, so "12x" gives 12 and "abc" gives 0; any result
            ' below 1, such as "-3", becomes 1.
            .txtIStartSheetNo = CInt(Val(Me.txtIStartSheetNo.Text))
            If .txtIStartSheetNo < 1 Then .txtIStartSheetNo = 1

        End With


    End Sub
    Sub writeToForm()
        With passedinclass
            txtsSuffix.Text = .txtsSuffix
            txtsPrefix.Text = .txtsPrefix
            Me.update.writeText(Me.cboUpdate, .cboUpdate)
            Me.cboDigits.Text = .cboDigits

            SetCheckBox01(.chkAddRoadName, Me.chkAddRoadName)
            Me.txtIStartSheetNo.Text = .txtIStartSheetNo.ToString

            Me.txtsoutputfolder.Text = .txtsoutputfolder
            SetCheckBox01(.chkUseLayoutNameForFIleName, Me.chkUseLayoutNameForFIleName)

        End With


    End Sub

    Private Sub cmdpickoutputfolder_Click(sender As Object, e As EventArgs) Handles cmdpickoutputfolder.Click


        FolderBrowserDialog1.ShowNewFolderButton = True

        FolderBrowserDialog1.ShowDialog()
        ' A blank path leaves the existing folder text unchanged.
        If Trim(FolderBrowserDialog1.SelectedPath) <> "" Then
            Me.txtsoutputfolder.Text = FolderBrowserDialog1.SelectedPath

        End If


    End Sub
End Class

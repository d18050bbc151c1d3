''' <summary>
''' Dialog that lets the user edit the plot update settings held in passedinclass, which must be
''' assigned before the form is shown. On load the settings are copied into the checkboxes and the
''' title is set from isGlobal. Each accepting button copies the checkboxes back and closes with OK,
''' leaving formresult 0 for OK, 1 for update all sections or 2 for set roads. Cancel closes without
''' writing anything back.
''' </summary>
Public Class frmxsectPlotWhentoUpdate
    Private optUpdate As clsComboOptions
    Public passedinclass As clsfrmxsectUpdating
    Public isGlobal As Boolean
    Public formresult As Integer

    Private Sub frmxsectPlotWhentoUpdate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.fillCombos()
        ' This must run before setupbuttons, because setupbuttons reads chkFromThisForm, which is
        ' only filled from passedinclass here.
        writetoform()
        setupbuttons()
        belvetecTrans.evaluateForm(Me)
    End Sub

    Public Sub fillCombos()
    End Sub

    Public Sub setupbuttons()
        ' The update-all button is offered only while chkFromThisForm is ticked, and it is
        ' re-evaluated on every change of that box.
        If Me.chkFromThisForm.Checked Then
            cmdUpdateAllSections.Visible = True
        Else
            cmdUpdateAllSections.Visible = False
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        readfromform()
        formresult = 0
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdcancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdcancel.Click
        ' readfromform is not called, so passedinclass keeps its prior values and formresult is
        ' left unchanged.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Public Sub readfromform()
        With passedinclass
            .chkupdatefiles = readCheckBox01(chkupdatefiles)
            .chkUpdateLayout = readCheckBox01(chkUpdateLayout)
            .chkVerticalUpdate = readCheckBox01(chkVerticalUpdate)
            .chkPlotformclosing = readCheckBox01(chkPlotformclosing)
            .chkFromThisForm = readCheckBox01(chkFromThisForm)
        End With
    End Sub

    Public Sub writetoform()
        With passedinclass
            SetCheckBox01(.chkupdatefiles, chkupdatefiles)
            SetCheckBox01(.chkUpdateLayout, chkUpdateLayout)
            SetCheckBox01(.chkVerticalUpdate, chkVerticalUpdate)
            SetCheckBox01(.chkPlotformclosing, chkPlotformclosing)
            SetCheckBox01(.chkFromThisForm, chkFromThisForm)
        End With
        If isGlobal Then
            Me.Text = "Global Update"
        Else
            Me.Text = "Local Update"
        End If
    End Sub

    Private Sub cmdUpdateAllSections_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUpdateAllSections.Click
        ' This is the same test as dataOK, but when it fails the click does nothing and shows no
        ' message.
        If Me.chkupdatefiles.Checked = True Or Me.chkUpdateLayout.Checked = True Then
            readfromform()
            formresult = 1
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub cmdSetRoadsToThis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSetRoadsToThis.Click
        If Not dataOK() Then
            Dim msg As String = "Please select update settings"
            MsgBox(msg, , "Civil Site Design")
        Else
            readfromform()
            formresult = 2
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Public Function dataOK() As Boolean
        ' True when files or layout updating is ticked; the vertical, closing and from-this-form
        ' boxes alone do not count.
        If Me.chkupdatefiles.Checked = True Or Me.chkUpdateLayout.Checked = True Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub chkFromThisForm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFromThisForm.CheckedChanged
        setupbuttons()
    End Sub
End Class

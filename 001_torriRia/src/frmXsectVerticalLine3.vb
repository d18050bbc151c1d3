' Dialog for adding a vertical line that edits a top distance, a bottom distance and a layer,
' copying them between its controls and the data object of passedInClass. passedInClass must be
' set before writetoform or readfromform run, and the layer list and captions come from
' UserForm_Initialize. Button handlers are wired when the form loads. OK closes the dialog only
' when a layer is given, and both OK and Cancel record the outcome in this form's okFromForm and
' in gPb.okFromForm.
Option Compare Text
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Public Class frmXsectVerticalLine3
    Inherits System.Windows.Forms.Form

    Public passedInClass As clsfrmXsectplotVertical3

    Public okFromForm As Boolean

    Private Sub frmXsectVerticalLine3_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        gPb.okFromForm = False
        okFromForm = False
        ' Setting DialogResult closes a modal dialog and hands Cancel back to whoever showed it.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Failed validation leaves DialogResult unset, so the dialog stays open for correction.
        If Not checkData() Then
            Exit Sub
        End If

        gPb.okFromForm = True
        okFromForm = True
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Public Function checkData() As Boolean
        Dim okInput As Boolean
        okInput = False
        ' Only the layer is checked; text that is blank or only spaces fails, and the distances
        ' are never validated.
        If VB.Trim(cboLayer.Text) = "" Then
            VB.MsgBox(GETTEXT(5097, "Please specify a layer"), MsgBoxStyle.OkOnly, "Civil Site Design")
        Else
            okInput = True
        End If

        checkData = okInput
    End Function

    Public Sub UserForm_Initialize()
        fillLayerlistCombo(cboLayer)

        setUpCaptions()
    End Sub

    Public Sub setUpCaptions()
        Me.Text = GETTEXT(5098, "Add Vertical Line")
        cmdOK.Text = GETTEXT(4869, "OK")
        cmdCancel.Text = GETTEXT(4855, "Cancel")
        Label1.Text = GETTEXT(5099, "Top Distance From Frame")
        Label2.Text = GETTEXT(5100, "Bottom Distance From Frame")
        Label3.Text = GETTEXT(4919, "Layer")
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Private Sub frmXsectVerticalLine_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        AddHandlers()
    End Sub

    Private Sub CommandButton3_Click(ByVal sender As Object, ByVal e As EventArgs)
        helpSystem.runHelp(Name)
    End Sub

    Public Sub AddHandlers()
        AddHandler Me.cmdCancel.Click, AddressOf cmdCancel_Click
        AddHandler Me.cmdOK.Click, AddressOf cmdOK_Click
        AddHandler Me.CommandButton3.Click, AddressOf CommandButton3_Click
    End Sub

    Public Sub writetoform()
        Dim f As clsfrmXsectplotVertical3Data
        f = passedInClass.data
        ' The format gives three decimals, so 2.5 shows as "2.500".
        txtDTop.Text = VB.Trim(VB.Format(f.txtDTop, "########.000"))
        txtDBottom.Text = VB.Trim(VB.Format(VB.Val(CStr(f.txtDBottom)), "########.000"))
        ' Any error from setting the combo text is ignored for the rest of this method.
        On Error Resume Next
        cboLayer.Text = f.cboLayer
        f = Nothing
    End Sub

    Public Sub readfromform()
        Dim f As clsfrmXsectplotVertical3Data
        f = passedInClass.data
        ' Val reads the leading number, so "12.5m" gives 12.5 and "abc" gives 0.
        f.txtDTop = VB.Val(txtDTop.Text)
        f.txtDBottom = VB.Val(txtDBottom.Text)
        f.cboLayer = cboLayer.Text
        f = Nothing
    End Sub

End Class

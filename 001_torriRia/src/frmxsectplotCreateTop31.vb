''' <summary>
''' Edits the heading settings in passedInClass.data: two heading block combos, a layer, a pair of
''' option buttons stored as 1 or 0, a spacing, a leaders check box and a drawing ID. Load fills the
''' lists before writing the stored values, so passedInClass must be set before the form is shown.
''' OK does not call readFromForm, so the caller must call it to keep the edits.
''' </summary>
Public Class frmxsectplotCreateTop31
    Public passedInClass As clsfrmxsectplottopband31

    Private Sub frmxsectplotCreateTop31_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
        UserForm_Initialize()
        writeToForm()
    End Sub

    ''' <summary>Fills the lists; the caller runs it before writeToForm so a saved value finds its item.</summary>
    Public Sub UserForm_Initialize()
        zdat.symbolList.fillCombo(cboHeadingBlockFirst)
        zdat.symbolList.fillCombo(cboHeadingBlockRest)
        fillComboWithLayers(cboHeadingLayer)
    End Sub

    Public Sub writeToForm()
        With passedInClass.data
            Me.cboHeadingBlockFirst.Text = .cboHeadingBlockFirst
            Me.cboHeadingBlockRest.Text = .cboHeadingBlockRest
            Me.cboHeadingLayer.Text = .cboHeadingLayer
            ' A stored optFixed other than 1 or 0 sets neither button.
            If .optFixed = 1 Then Me.optFixed1.Checked = True
            If .optFixed = 0 Then Me.optFixed2.Checked = True
            Me.txtdSpacing.Text = Trim(Str(.txtdSpacing))
            SetCheckBox01(.chkDrawDownLeaders, Me.chkDrawDownLeaders)
            Me.txtIDrawingID.Text = Trim(Str(.txtIDrawingID))
        End With
    End Sub

    Public Sub readFromForm()
        With passedInClass.data
            .cboHeadingBlockFirst = Me.cboHeadingBlockFirst.Text
            .cboHeadingBlockRest = Me.cboHeadingBlockRest.Text
            .cboHeadingLayer = Me.cboHeadingLayer.Text
            ' If neither button is checked, optFixed keeps its old value, so a stored 2 survives
            ' unchanged.
            If Me.optFixed1.Checked Then .optFixed = 1
            If Me.optFixed2.Checked Then .optFixed = 0
            ' Val always reads a dot as the decimal point, matching what Str writes, so "2.5"
            ' round-trips as 2.5 whatever the regional settings.
            .txtdSpacing = Val(Me.txtdSpacing.Text)
            .chkDrawDownLeaders = readCheckBox01(Me.chkDrawDownLeaders)
            .txtIDrawingID = Val(Me.txtIDrawingID.Text)
        End With
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class

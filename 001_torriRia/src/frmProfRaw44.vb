''' <summary>
''' Dialog for editing the text, heading and row settings held in passedinClass.data. On load it
''' only sets captions, so the caller must assign passedinClass before calling writeToForm to show
''' stored values or ReadFromForm to save edits, because both use passedinClass.data. initialise
''' fills the style and layer combos. OK and Cancel only set DialogResult, so reading values back is
''' up to the caller.
''' </summary>
Public Class frmProfRaw44

    Public passedinClass As clsraw44
    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        setupcaptions()
    End Sub
    Public Sub setupcaptions()
        ' Both height captions end with the default unit text from zdat.
        Me.Label5.Text = "Height " & zdat.drDefaultMMText
        Me.Label17.Text = "Height " & zdat.drDefaultMMText


        Me.Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")

        ' Called after the captions above are set, so it sees their final text.
        belvetecTrans.evaluateForm(Me)
    End Sub
    Public Sub initialise()
        fillcombos()
    End Sub
    Public Sub fillcombos()
        'heading styles
        Dim alayers As List(Of String)
        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(cboTextStyle)


        ' alayers is never created here, so this call must create and fill it before AddRange uses
        ' it.
        getLayerlistComboARDColours(alayers)
        ' AddRange appends items, so calling fillcombos twice lists each layer twice.
        cboHeadingLayer.Items.AddRange(alayers.ToArray)

        cboTextLayer.Items.AddRange(alayers.ToArray)

    End Sub
    Public Sub ReadFromForm()
        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val reads the leading number and gives 0 if there is none, so "2.5mm" gives 2.5 and
            ' "abc" gives 0.
            .txtDTextHeight = Val(txtDTextHeight.Text)
            .txtSTextPrefix = txtSTextPrefix.Text
            .cboDecimals = cboDecimals.Text
            .txtSTextSuffix = txtSTextSuffix.Text
            .txtDRowHeight = Val(txtDRowHeight.Text)
            .txtsHeading1 = txtsHeading1.Text
            .txtsHeading2 = txtsHeading2.Text
            .cboHeadingLayer = cboHeadingLayer.Text
            .cboHeadingStyle = cboHeadingStyle.Text
            .txtDHeadingHeight = Val(txtDHeadingHeight.Text)
        End With
    End Sub
    Public Sub writeToForm()
        With passedinClass.data
            cboTextLayer.Text = .cboTextLayer
            cboTextStyle.Text = .cboTextStyle
            ' Trim removes any surrounding spaces from fPbFormat's result before it is shown.
            txtDTextHeight.Text = Trim(myUtility.fPbFormat(.txtDTextHeight, 10, 3))
            txtSTextPrefix.Text = .txtSTextPrefix
            cboDecimals.Text = .cboDecimals
            txtSTextSuffix.Text = .txtSTextSuffix
            txtDRowHeight.Text = Trim(myUtility.fPbFormat(.txtDRowHeight, 10, 3))
            txtsHeading1.Text = .txtsHeading1
            txtsHeading2.Text = .txtsHeading2
            cboHeadingLayer.Text = .cboHeadingLayer
            cboHeadingStyle.Text = .cboHeadingStyle
            txtDHeadingHeight.Text = Trim(myUtility.fPbFormat(.txtDHeadingHeight, 10, 3))

        End With
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' On a form shown with ShowDialog, this closes the form and returns OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class

''' <summary>
''' A dialog for editing the settings held in passedinClass.data, which must be assigned before
''' writeToForm or ReadFromForm runs. The caller fills the combos with initialise, loads stored
''' values into the controls with writeToForm, and after the dialog closes copies the controls back
''' with ReadFromForm. Captions are set on Load. The OK and Cancel buttons only set DialogResult, so
''' nothing is saved unless the caller reads the form.
''' </summary>
Public Class frmProfRaw57
    Public passedinClass As clsraw57

    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call setupcaptions()
    End Sub
    Public Sub initialise()

        Call fillcombos()

    End Sub
    Public Sub setupcaptions()
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText
        Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")

        belvetecTrans.evaluateForm(Me, True)
    End Sub
    Public Sub fillcombos()
        Dim selectedLayers As List(Of String)
        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(cboTextStyle)

        ' One layer list fills both layer combos, so heading and text offer the same layers.
        Call getLayerlistComboARDColours(selectedLayers)
        cboHeadingLayer.Items.AddRange(selectedLayers.ToArray)

        cboTextLayer.Items.AddRange(selectedLayers.ToArray)

    End Sub

    Public Sub ReadFromForm()

        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val reads the leading number and gives 0 for text with none, so "2.5mm" stores 2.5
            ' and "abc" stores 0.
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
            ' Heights are formatted and trimmed for display, the reverse of the Val parsing in
            ' ReadFromForm.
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

        ' Setting DialogResult closes a modal form; the caller decides whether to call
        ' ReadFromForm.
        Me.DialogResult = DialogResult.OK
    End Sub


    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class

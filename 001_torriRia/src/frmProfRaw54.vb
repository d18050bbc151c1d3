''' <summary>
''' A dialog that edits the settings held in passedinClass.data. Initialise fills the font and layer
''' combo boxes, writeToForm copies the stored values into the controls, and ReadFromForm copies
''' them back. The OK and Cancel buttons only set DialogResult, so the caller has to set
''' passedinClass, call initialise and writeToForm before showing the form, and call ReadFromForm
''' after an OK result.
''' </summary>
Public Class frmProfRaw54
    Public passedinClass As clsraw54
    Private Sub frmProfVCDrawInBands_Load(ByVal sender As Object, _
          ByVal e As System.EventArgs) Handles MyBase.Load
        Call setupcaptions()
    End Sub

    Public Sub setupcaptions()

        Me.Label5.Text = "Height " & zdat.drDefaultMMText
        Me.Label17.Text = "Height " & zdat.drDefaultMMText

        Me.Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")

        belvetecTrans.evaluateForm(Me, True)

    End Sub
    Public Sub initialise()
        Call fillcombos()
    End Sub

    Public Sub fillcombos()

        zdat.myFonts.fontsAddToCombo(Me.cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(Me.cboTextStyle)

        Dim myLayers As List(Of String)

        ' myLayers is never created here, so AddRange below reads whatever list
        ' getLayerlistComboARDColours leaves in the variable.
        modStandardRoutines.getLayerlistComboARDColours(myLayers)

        cboHeadingLayer.Items.AddRange(myLayers.ToArray)
        cboTextLayer.Items.AddRange(myLayers.ToArray)

    End Sub

    Public Sub ReadFromForm()

        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val reads only the leading number, so "2.5mm" stores 2.5 and text with no leading
            ' digits stores 0.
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
            ' The result of fPbFormat is trimmed so that any padding around the number is not left
            ' in the text box.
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
    Private Sub cmdOK_Click(ByVal sender As System.Object, _
           ByVal e As System.EventArgs) Handles cmdOK.Click
        ' On a form shown with ShowDialog, setting DialogResult closes it and returns this value
        ' to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, _
          ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class

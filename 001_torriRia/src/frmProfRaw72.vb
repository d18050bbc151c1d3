''' <summary>
''' A settings dialog that edits the text, heading and row values held in passedinClass.data.
''' Loading the form sets the captions, and initialise fills the style and layer drop-downs.
''' writeToForm copies the stored values into the controls, and ReadFromForm copies the control
''' contents back. The caller must assign passedinClass before using either of them. The OK and
''' Cancel buttons only set DialogResult, so the caller decides whether to read the form afterwards.
''' </summary>
Public Class frmProfRaw72
    Public passedinClass As clsraw72
    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        setupcaptions()
    End Sub
    Public Sub setupcaptions()
        With zdat.variableItems
            Me.Label5.Text = "Height " & zdat.drDefaultMMText
            Me.Label17.Text = "Height " & zdat.drDefaultMMText

            Me.Frame2.Text = .returnString(71, "Chainage Text Definition")
        End With
        belvetecTrans.evaluateForm(Me, True)

    End Sub
    Public Sub initialise()
        fillcombos()
    End Sub

    Public Sub fillcombos()
        zdat.myFonts.fontsAddToCombo(Me.cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(Me.cboTextStyle)

        Dim collLayers As List(Of String)
        ' One layer list feeds both layer combos, so heading and text offer the same layer
        ' choices.
        getLayerlistComboARDColours(collLayers)

        Me.cboHeadingLayer.Items.AddRange(collLayers.ToArray)
        Me.cboTextLayer.Items.AddRange(collLayers.ToArray)
    End Sub
    Public Sub ReadFromForm()
        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val reads only the leading numeric part, so "2.5mm" becomes 2.5 and blank or
            ' non-numeric text becomes 0 rather than raising an error.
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
            ' Heights are formatted the same way on each line, with 3 as the decimals argument,
            ' and Trim strips any surrounding spaces.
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
        ' On a form shown with ShowDialog, setting DialogResult closes it and returns this value
        ' to the caller.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class

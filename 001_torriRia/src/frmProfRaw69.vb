''' <summary>
''' Dialog for editing the text and heading settings held in passedinClass.data: layers, font
''' styles, heights, prefix, suffix, decimals and two heading lines. On load it sets height captions
''' and runs the translation pass, and initialise fills the style and layer lists. writeToForm
''' copies stored values into the controls and ReadFromForm copies them back, so passedinClass must
''' be set before either is called. The OK and Cancel buttons only set DialogResult, so after OK the
''' caller has to call ReadFromForm itself to keep the edits.
''' </summary>
Public Class frmProfRaw69

    Public passedinClass As clsraw69

    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        setupcaptions()

    End Sub

    Sub setupcaptions()
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText
        Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")

        'sort the language here
        belvetecTrans.evaluateForm(Me, True)

    End Sub

    Public Sub initialise()

        fillcombos()

    End Sub

    Public Sub fillcombos()

        Dim c As List(Of String)

        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(cboTextStyle)

        ' The same layer list fills both layer combos, so text and heading choose from identical
        ' entries.
        getLayerlistComboARDColours(c)

        cboHeadingLayer.Items.AddRange(c.ToArray)
        cboTextLayer.Items.AddRange(c.ToArray)

    End Sub

    Public Sub ReadFromForm()

        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val reads only the leading number, so "2.5mm" gives 2.5 and blank or non-numeric
            ' text gives 0.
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
            ' Heights go through fPbFormat with 10 and 3 and then Trim, the reverse of the Val
            ' parsing in ReadFromForm.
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
        ' Setting DialogResult closes a dialog shown with ShowDialog and copies no data.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class

''' <summary>
''' A dialog for editing the band settings held in passedinClass.data: text and heading layers, font
''' styles, heights, prefix, suffix and decimals. Loading sets the height and chainage captions and
''' passes the form to belvetecTrans. initialise fills the font and layer combos. writeToForm copies
''' the stored values into the controls, and ReadFromForm copies them back, so passedinClass must be
''' set before either runs.
''' </summary>
Public Class frmProfRaw58
    Public passedinClass As clsraw58

    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call setupcaptions()
    End Sub
    Public Sub setupcaptions()
        ' Both height labels end with the default unit text shared from zdat.
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText

        ' Caption number 71 comes from the variable text table, with the English text passed
        ' alongside it.
        Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")
        belvetecTrans.evaluateForm(Me)

    End Sub
    Public Sub initialise()
        Call fillcombos()
    End Sub

    Public Sub fillcombos()

        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(cboTextStyle)

        Dim layers As List(Of String)
        Call getLayerlistComboARDColours(layers)
        ' One layer list fills both layer combos, so headings and text choose from the same
        ' layers.
        cboHeadingLayer.Items.AddRange(layers.ToArray)
        cboTextLayer.Items.AddRange(layers.ToArray)

    End Sub
    Sub ReadFromForm()

        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val reads the leading number and gives 0 for blank or non-numeric text, so "2.5mm"
            ' stores 2.5.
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
    Sub writeToForm()

        With passedinClass.data

            cboTextLayer.Text = .cboTextLayer
            cboTextStyle.Text = .cboTextStyle

            ' Each height goes through fPbFormat(value, 10, 3) and then Trim, so padding is
            ' removed before it is shown.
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
        ' Setting DialogResult closes a modal dialog, but nothing is read here, so the caller must
        ' call ReadFromForm after OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

End Class

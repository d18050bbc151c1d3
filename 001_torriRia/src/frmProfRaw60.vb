''' <summary>
''' Dialog for editing the values held in passedinClass.data: captions, font and layer lists, and
''' text heights, prefix, suffix, decimals and headings. On load it sets its captions. initialise
''' fills the font and layer combo boxes. writeToForm copies the stored values into the controls and
''' ReadFromForm copies them back, so passedinClass must be set before either is called. OK and
''' Cancel only set DialogResult, which the caller reads.
''' </summary>
Public Class frmProfRaw60
    Public passedinClass As clsraw60


    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        setupcaptions()
    End Sub

    Public Sub setupcaptions()
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText
        Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")
        belvetecTrans.evaluateForm(Me)

    End Sub

    Public Sub initialise()
        fillcombos()
    End Sub

    Public Sub fillcombos()
        ' fill in any combos on this form
        Dim t As List(Of String)
        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(cboTextStyle)
        ' The list returned through t is added to both layer combos, so the heading and text
        ' layers offer the same choices.
        getLayerlistComboARDColours(t)
        cboHeadingLayer.Items.AddRange(t.ToArray)
        cboTextLayer.Items.AddRange(t.ToArray)

    End Sub


    Public Sub ReadFromForm()

        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val reads only the leading number, so "2.5mm" stores 2.5 and non-numeric text stores
            ' 0; the row and heading heights below behave the same way.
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
            ' Numbers are formatted by fPbFormat with arguments 10 and 3, and Trim removes any
            ' surrounding spaces before display.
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

        ' Setting DialogResult ends a ShowDialog call and returns this value to the caller.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class

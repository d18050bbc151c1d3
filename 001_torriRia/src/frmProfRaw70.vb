''' <summary>
''' A settings dialog that edits the values in passedinClass.data. initialise fills the font and
''' layer combos, writeToForm copies the stored values into the controls, and ReadFromForm copies
''' the control values back. The OK and Cancel buttons only set DialogResult, so the caller must
''' call ReadFromForm itself to keep any edits. passedinClass must be assigned before either
''' transfer method runs, because both read its data.
''' </summary>
Public Class frmProfRaw70
    Public passedinClass As clsraw70

    Private Sub frmProfVCDrawInBands_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        setupcaptions()
    End Sub
    Public Sub setupcaptions()
        ' Both height labels end with the same default unit text from zdat.
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText

        Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")
        belvetecTrans.evaluateForm(Me)
    End Sub
    Public Sub initialise()
        Call fillcombos()
    End Sub

    Public Sub fillcombos()
        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(cboTextStyle)

        Dim z As List(Of String)
        ' z is declared without a value, so it relies on getLayerlistComboARDColours to assign the
        ' list. The same list then fills both layer combos.
        getLayerlistComboARDColours(z)
        Me.cboHeadingLayer.Items.AddRange(z.ToArray)
        Me.cboTextLayer.Items.AddRange(z.ToArray)
    End Sub

    Public Sub ReadFromForm()
        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text

            .cboTextStyle = cboTextStyle.Text
            ' Val reads only the leading number, so "2.5mm" gives 2.5 and text with no number
            ' gives 0.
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
            ' Trim$ strips the spaces around the formatted number before it is shown.
            txtDTextHeight.Text = Trim$(myUtility.fPbFormat(.txtDTextHeight, 10, 3))
            txtSTextPrefix.Text = .txtSTextPrefix
            cboDecimals.Text = .cboDecimals
            txtSTextSuffix.Text = .txtSTextSuffix
            txtDRowHeight.Text = Trim$(myUtility.fPbFormat(.txtDRowHeight, 10, 3))

            txtsHeading1.Text = .txtsHeading1
            txtsHeading2.Text = .txtsHeading2

            cboHeadingLayer.Text = .cboHeadingLayer
            cboHeadingStyle.Text = .cboHeadingStyle
            txtDHeadingHeight.Text = Trim$(myUtility.fPbFormat(.txtDHeadingHeight, 10, 3))
        End With
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Setting DialogResult closes a modal dialog without saving the controls.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class

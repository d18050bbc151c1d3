''' <summary>
''' Edits the settings held in passedinClass.data: heading and text layers, styles, heights, prefix,
''' suffix and decimals. On load, captions are set and the form is passed to the translation
''' routine, while initialise fills the font and layer combos. writeToForm copies stored values into
''' the controls and ReadFromForm copies them back, so passedinClass must be assigned before either
''' is called. OK and Cancel only set DialogResult, so the caller decides whether to read the form.
''' </summary>
Public Class frmProfRaw67
    Public passedinClass As clsraw67

    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call setupcaptions()
    End Sub
    Public Sub setupcaptions()
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText
        Me.Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")

        belvetecTrans.evaluateForm(Me, True)
    End Sub


    Public Sub initialise()

        Call fillcombos()

    End Sub
    Public Sub fillcombos()
        Dim Layers As List(Of String)
        zdat.myFonts.fontsAddToCombo(Me.cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(Me.cboTextStyle)
        ' Layers is filled by this call, and each layer combo then gets its own array from
        ' ToArray.
        getLayerlistComboARDColours(Layers)
        Me.cboHeadingLayer.Items.AddRange(Layers.ToArray)
        Me.cboTextLayer.Items.AddRange(Layers.ToArray)

    End Sub

    Public Sub ReadFromForm()
        With passedinClass.data
            .cboTextLayer = CboTextLayer.Text
            .cboTextStyle = CboTextStyle.Text
            ' Val reads only the leading number, so "2.5mm" gives 2.5, and empty or non-numeric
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
        Dim p = passedinClass.data
        cboTextLayer.Text = p.cboTextLayer
        CboTextStyle.Text = p.cboTextStyle
        ' The formatted number is trimmed so that no leading or trailing spaces reach the text
        ' box.
        txtDTextHeight.Text = Trim(myUtility.fPbFormat(p.txtDTextHeight, 10, 3))
        txtSTextPrefix.Text = p.txtSTextPrefix
        cboDecimals.Text = p.cboDecimals
        txtSTextSuffix.Text = p.txtSTextSuffix
        txtDRowHeight.Text = Trim(myUtility.fPbFormat(p.txtDRowHeight, 10, 3))
        txtsHeading1.Text = p.txtsHeading1
        txtsHeading2.Text = p.txtsHeading2
        cboHeadingLayer.Text = p.cboHeadingLayer
        cboHeadingStyle.Text = p.cboHeadingStyle
        txtDHeadingHeight.Text = Trim(myUtility.fPbFormat(p.txtDHeadingHeight, 10, 3))
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' Setting DialogResult closes a form shown with ShowDialog and returns this value to the
        ' caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class

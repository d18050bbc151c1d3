''' <summary>
''' A dialog for editing the text, heading and row settings held in passedinClass.data. initialise
''' fills the style and layer combos. writeToForm copies the stored values into the controls, and
''' ReadFromForm copies the control values back. Both of those need passedinClass set first. OK and
''' Cancel only set DialogResult, so the caller decides whether to call ReadFromForm.
''' </summary>
Public Class frmProfRaw77
    Public passedinClass As clsraw77

    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call setupcaptions()
    End Sub

    Public Sub setupcaptions()

        ' Both height captions end with the default unit text from zdat.
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText
        Frame2.Text = zdat.variableItems.returnString(31, "Chainage Text Definition")

        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Sub initialise()
        Call fillcombos()
    End Sub

    Sub fillcombos()
        Dim theLayerList As List(Of String)

        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(cboTextStyle)

        ' theLayerList starts as Nothing, so the following AddRange lines depend on this call
        ' assigning it.
        getLayerlistComboARDColours(theLayerList)
        ' The same layer list fills both the text and heading layer combos.
        cboHeadingLayer.Items.AddRange(theLayerList.ToArray)
        cboTextLayer.Items.AddRange(theLayerList.ToArray)


    End Sub

    Public Sub ReadFromForm()
        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val reads only the leading number, so "2.5mm" gives 2.5 and non-numeric text gives
            ' 0.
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
            ' Trim strips any spaces around the number formatted by fPbFormat.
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

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        ' Setting DialogResult on a modal dialog closes it and returns this value to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

End Class

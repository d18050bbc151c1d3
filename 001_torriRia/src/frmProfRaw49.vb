''' <summary>
''' Dialog for editing the settings held in passedinClass.data: row and heading heights, text prefix
''' and suffix, decimals, and the layer and style for text and headings. initialise fills the font
''' and layer combo lists, writeToForm copies the stored values into the controls, and ReadFromForm
''' copies the edited values back. The OK and Cancel buttons only set DialogResult, so the caller
''' decides whether to call ReadFromForm. passedinClass must be assigned before either copy method
''' runs.
''' </summary>
Public Class frmProfRaw49
    Public passedinClass As clsRaw49

    Private Sub frmProfVCDrawInBands_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call setupcaptions()
    End Sub

    Public Sub setupcaptions()

        ' Both height captions end with the default measurement text from zdat.
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText
        Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")
        belvetecTrans.evaluateForm(Me, True)
    End Sub
    Public Sub initialise()
        fillcombos()
    End Sub

    ''' <summary>
    ''' Items are appended, not cleared first, so each call adds the font and layer entries again.
    ''' </summary>
    Public Sub fillcombos()
        Dim alist As List(Of String)

        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(cboTextStyle)
        ' Both layer combos get the same list from this call.
        Call getLayerlistComboARDColours(alist)
        cboHeadingLayer.Items.AddRange(alist.ToArray)
        cboTextLayer.Items.AddRange(alist.ToArray)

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
            ' Numeric values are formatted and trimmed here, and ReadFromForm parses them back
            ' with Val.
            txtDTextHeight.Text = Trim(myUtility.fPbFormat(.txtDTextHeight,10,3))
            txtSTextPrefix.Text = .txtSTextPrefix
            cboDecimals.Text = .cboDecimals
            txtSTextSuffix.Text = .txtSTextSuffix
            txtDRowHeight.Text = Trim(myUtility.fPbFormat(.txtDRowHeight,10,3))
            txtsHeading1.Text = .txtsHeading1
            txtsHeading2.Text = .txtsHeading2
            cboHeadingLayer.Text = .cboHeadingLayer
            cboHeadingStyle.Text = .cboHeadingStyle
            txtDHeadingHeight.Text = Trim(myUtility.fPbFormat(.txtDHeadingHeight,10,3))

        End With


    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Setting DialogResult closes a dialog shown with ShowDialog. No data is copied here.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub


End Class

''' <summary>
''' A dialog that edits the text and heading settings held in passedinClass.data. The caller assigns
''' passedinClass, calls initialise to fill the font and layer combos, then calls writeToForm to
''' show the current values. After the dialog returns OK, the caller calls ReadFromForm to copy the
''' edited values back. Loading the form only sets the captions and applies translation. The OK and
''' Cancel buttons only set DialogResult, so no data is saved unless the caller reads it back.
''' </summary>
Public Class frmProfRaw64
    ''' <summary>
    ''' Must be assigned before writeToForm or ReadFromForm runs, because both work directly on its
    ''' data member.
    ''' </summary>
    Public passedinClass As clsraw64

    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles Me.Load
        setupcaptions()
    End Sub
    Sub setupcaptions()

        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText

        Frame2.Text = zdat.variableItems.returnString(59, "Chainage Text Definition")

        belvetecTrans.evaluateForm(Me, True)

    End Sub
    Sub initialise()

        fillcombos()

    End Sub
    Sub fillcombos()

        Dim alist As List(Of String)

        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(cboTextStyle)

        ' This single list supplies both layer combos, so they offer the same layers.
        modStandardRoutines.getLayerlistComboARDColours(alist)

        cboHeadingLayer.Items.AddRange(alist.ToArray)
        cboTextLayer.Items.AddRange(alist.ToArray)

    End Sub
    Sub ReadFromForm()

        With passedinClass.data

            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val takes the leading number from the text, so "2.5mm" gives 2.5 and "abc" gives 0.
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
            ' Trim strips any spaces around the formatted number before it is shown.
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

#Region "form buttons"

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        ' Setting DialogResult closes a form shown with ShowDialog.
        DialogResult = DialogResult.OK

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

        DialogResult = DialogResult.Cancel

    End Sub

#End Region


End Class

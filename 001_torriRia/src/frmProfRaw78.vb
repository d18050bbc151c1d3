''' <summary>
''' A dialog that edits the heading and text settings held in passedinClass.data: layers, font
''' styles, heights, prefix, suffix, decimals and two heading lines. initialise fills the style and
''' layer combos. writeToForm shows the stored values, and ReadFromForm copies the controls back
''' into the same object. Neither cmdOK nor cmdCancel calls ReadFromForm; they only set the result.
''' </summary>
Public Class frmProfRaw78

    ''' <summary>
    ''' The settings object shared by writeToForm and ReadFromForm; it must be assigned before
    ''' either runs, since both dereference it.
    ''' </summary>
    Public passedinClass As clsraw78

    Private Sub frmProfVCDrawInBands_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call setupcaptions()
    End Sub

    Sub setupcaptions()
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText
        Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")

        belvetecTrans.evaluateForm(Me)

    End Sub

    Sub initialise()
        Call fillcombos()
    End Sub

    Sub fillcombos()
        Dim myList As List(Of String)

        zdat.myFonts.fontsAddToCombo(Me.cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(Me.cboTextStyle)

        ' The same layer list fills both the heading and the text layer combos.
        getLayerlistComboARDColours(myList)
        Me.cboHeadingLayer.Items.AddRange(myList.ToArray)
        Me.cboTextLayer.Items.AddRange(myList.ToArray)

    End Sub

    Sub ReadFromForm()
        With passedinClass.data
            .cboTextLayer = Me.cboTextLayer.Text
            .cboTextStyle = Me.cboTextStyle.Text
            ' Val reads only the leading number, so "2.5mm" gives 2.5 and non-numeric text gives 0
            ' rather than an error.
            .txtDTextHeight = Val(txtDTextHeight.Text)


            .txtSTextPrefix = Me.txtSTextPrefix.Text
            .cboDecimals = cboDecimals.Text
            .txtSTextSuffix = Me.txtSTextSuffix.Text


            .txtDRowHeight = Val(Me.txtDRowHeight.Text)

            .txtsHeading1 = Me.txtsHeading1.Text
            .txtsHeading2 = Me.txtsHeading2.Text
            .cboHeadingLayer = Me.cboHeadingLayer.Text
            .cboHeadingStyle = Me.cboHeadingStyle.Text


            .txtDHeadingHeight = Val(Me.txtDHeadingHeight.Text)


        End With
    End Sub
    Sub writeToForm()
        With passedinClass.data

            Me.cboTextLayer.Text = .cboTextLayer
            Me.cboTextStyle.Text = .cboTextStyle
            Me.txtDTextHeight.Text = Trim(myUtility.fPbFormat(.txtDTextHeight, 10, 3))


            Me.txtSTextPrefix.Text = .txtSTextPrefix
            Me.cboDecimals.Text = .cboDecimals
            Me.txtSTextSuffix.Text = .txtSTextSuffix


            Me.txtDRowHeight.Text = Trim(myUtility.fPbFormat(.txtDRowHeight, 10, 3))

            Me.txtsHeading1.Text = .txtsHeading1
            Me.txtsHeading2.Text = .txtsHeading2
            Me.cboHeadingLayer.Text = .cboHeadingLayer
            Me.cboHeadingStyle.Text = .cboHeadingStyle


            Me.txtDHeadingHeight.Text = Trim(myUtility.fPbFormat(.txtDHeadingHeight, 10, 3))


        End With
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Setting DialogResult on a modal form closes it and returns this value from ShowDialog.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class

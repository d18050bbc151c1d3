''' <summary>
''' A settings dialog that moves chainage text, heading and row layout values between its controls
''' and the data object of the clsraw55 held in passedinClass. passedinClass must be set before
''' writeToForm or ReadFromForm runs, since both read its data member. initialise fills the style
''' and layer combo boxes, writeToForm shows stored values, and ReadFromForm copies edits back.
''' </summary>
Public Class frmProfRaw55
    Public passedinClass As clsraw55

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

        zdat.myFonts.fontsAddToCombo(Me.cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(Me.cboTextStyle)

        Dim theArdColours As List(Of String)
        ' theArdColours starts as Nothing, so this call must fill it before the AddRange lines use
        ' it. Items are appended without clearing, so each further call adds the whole list again.
        getLayerlistComboARDColours(theArdColours)
        Me.cboHeadingLayer.Items.AddRange(theArdColours.ToArray)
        Me.cboTextLayer.Items.AddRange(theArdColours.ToArray)

    End Sub
    Public Sub ReadFromForm()
        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val reads the leading number and gives 0 for non-numeric text, so "2.5mm" stores 2.5
            ' and "abc" stores 0.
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
        ' Setting DialogResult closes a form shown with ShowDialog and returns this value to the
        ' caller.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class

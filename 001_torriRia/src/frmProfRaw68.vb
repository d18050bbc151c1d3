''' <summary>
''' A dialog for editing the settings held in passedinClass.data: text and heading layers, font
''' styles, text, heading and row heights, prefix, suffix, decimals and two heading lines. The Load
''' handler sets label and frame captions, and initialise fills the style and layer combos.
''' writeToForm copies the stored values into the controls and ReadFromForm copies edited values
''' back. passedinClass must be assigned before either of those two is called. OK and Cancel only
''' set DialogResult.
''' </summary>
Public Class frmProfRaw68

    Public passedinClass As clsraw68

    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        setupcaptions()

    End Sub
    Public Sub setupcaptions()
        Label5.Text = ("Height " & zdat.drDefaultMMText)
        Label17.Text = ("Height " & zdat.drDefaultMMText)
        Frame2.Text = (zdat.variableItems.returnString(71, "Chainage Text Definition"))

        belvetecTrans.evaluateForm(Me)

    End Sub

    Public Sub initialise()

        fillcombos()

    End Sub
    Public Sub fillcombos()

        Call zdat.myFonts.fontsAddToCombo(Me.cboHeadingStyle)

        Call zdat.myFonts.fontsAddToCombo(Me.cboTextStyle)

        Dim laylist As List(Of String)
        Call getLayerlistComboARDColours(laylist)

        With Me
            ' The same layer list fills both layer combos, so heading and text offer identical
            ' choices.
            .cboHeadingLayer.Items.AddRange(laylist.ToArray)

            .cboTextLayer.Items.AddRange(laylist.ToArray)
        End With

    End Sub
    Public Sub ReadFromForm()

        With passedinClass.data

            .cboTextLayer = Me.cboTextLayer.Text
            .cboTextStyle = Me.cboTextStyle.Text
            ' Val reads only the leading number, so "2.5mm" gives 2.5 and non-numeric text such as
            ' "abc" gives 0.
            .txtDTextHeight = Val(Me.txtDTextHeight.Text)
            .txtSTextPrefix = Me.txtSTextPrefix.Text
            .cboDecimals = Me.cboDecimals.Text
            .txtSTextSuffix = Me.txtSTextSuffix.Text
            .txtDRowHeight = Val(Me.txtDRowHeight.Text)
            .txtsHeading1 = Me.txtsHeading1.Text
            .txtsHeading2 = Me.txtsHeading2.Text
            .cboHeadingLayer = Me.cboHeadingLayer.Text
            .cboHeadingStyle = Me.cboHeadingStyle.Text
            .txtDHeadingHeight = Val(Me.txtDHeadingHeight.Text)

        End With

    End Sub

    Public Sub writeToForm()

        With Me
            With passedinClass.data

                Me.cboTextLayer.Text = .cboTextLayer
                Me.cboTextStyle.Text = .cboTextStyle
                ' Each height is shown through fPbFormat and trimmed, the counterpart of the Val
                ' parsing in ReadFromForm.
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


        End With

    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        ' On a modal form this closes the dialog and returns OK from ShowDialog; no data is copied
        ' here, so edits reach passedinClass only if ReadFromForm is called.
        Me.DialogResult = DialogResult.OK

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

        Me.DialogResult = DialogResult.Cancel

    End Sub

End Class

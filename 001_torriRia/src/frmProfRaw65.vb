' Dialog that edits the text and heading settings held in passedinClass.data. The caller assigns
' passedinClass, calls initialise to fill the font and layer combos, then calls writeToForm to
' show the stored values. After the modal dialog returns OK, the caller can call ReadFromForm to
' copy the control contents back. Both transfer methods dereference passedinClass, so it must be
' set before either is called. Captions are set in the Load handler, so they are applied each time
' the form loads.
Imports torriRia.modPublics
Imports TermReplacer.TermReplacer

Public Class frmProfRaw65
    Public passedinClass As clsraw65

    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call setupcaptions()
    End Sub


    Sub setupcaptions()
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText

        Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")

        Call belvetecTrans.evaluateForm(Me, True)
    End Sub

    Public Sub initialise()
        Call fillcombos()
    End Sub

    Sub fillcombos()

        Call zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        Call zdat.myFonts.fontsAddToCombo(cboTextStyle)

        'all layers we have
        Dim lsts As List(Of String)
        ' The same layer list feeds both layer combos, and each combo gets its own array from
        ' ToArray.
        Call modStandardRoutines.getLayerlistComboARDColours(lsts)

        cboHeadingLayer.Items.AddRange(lsts.ToArray())
        cboTextLayer.Items.AddRange(lsts.ToArray())

    End Sub

    Public Sub ReadFromForm()

        With passedinClass.data

            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val keeps only the leading numeric part, so "2.5mm" stores 2.5 and blank or
            ' non-numeric text stores 0.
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
            ' The formatted number is trimmed so any padding from the formatter doesn't reach the
            ' text box.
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
        ' On a modal form, setting DialogResult closes it and returns this value to the ShowDialog
        ' caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class

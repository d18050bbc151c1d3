' Edits the chainage text settings held in passedinClass.data. initialise fills the layer and
' font-style combos, and writeToForm and ReadFromForm copy the same twelve values between those
' settings and the controls in opposite directions. The OK and Cancel buttons only set
' DialogResult, so the caller decides whether to read the form back.
Imports TermReplacer

Public Class frmProfRaw76
    ''' <summary>
    ''' Must be assigned before ReadFromForm or writeToForm runs, since both use its data member
    ''' without a null check.
    ''' </summary>
    Public passedinClass As clsraw76

    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        setupcaptions()
    End Sub
    Public Sub setupcaptions()
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText

        'frames
        Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")

        ' Called after the captions above are set, so it sees their final text.
        belvetecTrans.evaluateForm(Me)

    End Sub
    Public Sub initialise()
        fillcombos()
    End Sub
    Public Sub fillcombos()
        Dim TextlayerList As List(Of String)
        Call zdat.myFonts.fontsAddToCombo(Me.cboHeadingStyle)
        Call zdat.myFonts.fontsAddToCombo(Me.cboTextStyle)
        ' TextlayerList is only declared here; this call is relied on to assign it before the
        ' AddRange lines below use it.
        Call getLayerlistComboARDColours(TextlayerList)

        cboHeadingLayer.Items.AddRange(TextlayerList.ToArray)
        cboTextLayer.Items.AddRange(TextlayerList.ToArray)
    End Sub
    Public Sub ReadFromForm()
        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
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
        ' On a form shown modally, setting DialogResult closes it and returns the value from
        ' ShowDialog.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub
End Class

' A settings dialog that edits passedinClass.data: a text layer, style, height, prefix, suffix,
' decimals and row height, plus two heading strings with their own layer, style and height.
' initialise fills the font and layer combos, writeToForm copies stored values into the controls,
' and ReadFromForm copies them back. Both copy methods dereference passedinClass, so it must be
' set before either runs.
Imports System.Windows.Forms
Public Class frmProfRaw71
    Public passedinClass As clsraw71

    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        setupcaptions()
    End Sub


    Sub setupcaptions()
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText
        Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")
        ' Runs after the captions are set, so it sees the final caption text.
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Sub initialise()

        fillcombos()

    End Sub

    Sub fillcombos()
        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(cboTextStyle)
        Dim layers As List(Of String)
        ' layers starts as Nothing, so this call must assign the list through its argument; the
        ' AddRange calls below depend on it.
        getLayerlistComboARDColours(layers)

        cboHeadingLayer.Items.AddRange(layers.ToArray)
        cboTextLayer.Items.AddRange(layers.ToArray)

    End Sub

    Sub ReadFromForm()
        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val reads only a leading number, so "2.5mm" gives 2.5 and non-numeric text gives 0.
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
            ' Trim strips any padding from the formatted number before it is shown.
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
        ' Setting DialogResult closes a modal dialog and returns OK to ShowDialog.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class

' Dialog for editing the text and heading settings in passedinClass.data. Loading sets captions,
' initialise fills the style and layer combos, writeToForm copies stored values into the controls,
' and ReadFromForm copies them back. passedinClass has to be set before either copy runs, and the
' OK and Cancel buttons only set DialogResult.
Option Strict Off
Option Explicit On

Public Class frmProfRaw56

    Public passedinClass As clsraw56

    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        setupcaptions()

    End Sub



    Public Sub setupcaptions()

        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText
        ' The frame caption comes from entry 71 of variableItems, with the quoted text passed
        ' alongside.
        Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")

        ' This runs after the captions are set, so it sees their final text.
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Public Sub initialise()

        fillcombos()

    End Sub

    Public Sub fillcombos()

        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(cboTextStyle)


        Dim lstr4 As List(Of String)
        ' One layer list feeds both layer combos. AddRange appends, so each call to fillcombos
        ' adds the entries again.
        getLayerlistComboARDColours(lstr4)
        cboHeadingLayer.Items.AddRange(lstr4.ToArray)
        cboTextLayer.Items.AddRange(lstr4.ToArray)
    End Sub

    Public Sub ReadFromForm()

        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text

            .cboTextStyle = cboTextStyle.Text

            ' Val reads the leading number, so "2.5mm" gives 2.5, and empty or non-numeric text
            ' gives 0.
            .txtDTextHeight = Val(txtDTextHeight.Text)

            .txtSTextPrefix = txtSTextPrefix.Text
            ' The decimals choice is stored as text and not parsed.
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

            ' Each height is formatted through fPbFormat and trimmed of spaces before display.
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
        ' Setting DialogResult closes a form shown with ShowDialog and hands this result to the
        ' caller.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

End Class

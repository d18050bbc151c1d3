' Lets the user edit the chainage text settings held in passedinClass.data: text and heading
' layers, font styles, heights, prefix, suffix, decimals and two heading lines. writeToForm copies
' the stored values into the controls and ReadFromForm copies them back, so passedinClass must be
' set before either runs. initialise fills the style and layer combo lists, and the Load handler
' sets captions. The OK and Cancel buttons only set DialogResult and never call ReadFromForm
' themselves.
Option Strict Off
Option Explicit On

Public Class frmProfRaw51
    '--------------------------------------------------------------------------------------------------
    ' Description:   This form allows measured chainage distances to be displayed on the vertical alignment
    '                drawing.
    '
    '                The format of the text strings is entirely under the control of the user.
    '----------------------------------------------------------------------------------------------------

    Public passedinClass As clsraw51

    Private Sub frmProfVCDrawInBands_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        setupcaptions()
    End Sub

    Sub setupcaptions()
        ' Both height labels get the default unit text appended.
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText
        Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")
        belvetecTrans.evaluateForm(Me)
    End Sub

    Sub initialise()
        fillcombos()
    End Sub

    Sub fillcombos()
        Dim lst As List(Of String)

        zdat.myFonts.fontsAddToCombo(Me.cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(Me.cboTextStyle)

        ' getLayerlistComboARDColours fills lst, and the same list is copied into both layer
        ' combos.
        getLayerlistComboARDColours(lst)

        cboHeadingLayer.Items.AddRange(lst.ToArray)
        cboTextLayer.Items.AddRange(lst.ToArray)
    End Sub

    Sub ReadFromForm()
        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val reads only the leading numeric part of the text, so "2.5mm" gives 2.5 and "abc"
            ' gives 0 without raising an error.
            .txtDTextHeight = Val(txtDTextHeight.Text)
            .txtSTextPrefix = txtSTextPrefix.Text
            ' The decimals choice is stored as the combo's text, not as a number.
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
            ' Heights are formatted by fPbFormat with arguments 10 and 3, and Trim removes any
            ' surrounding spaces before display.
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

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Setting DialogResult on a modal form closes it and returns the value to the caller.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class

' Edits one set of text and heading settings in passedinClass.data through a dialog. Loading sets
' the captions, initialise fills the style and layer combo boxes, writeToForm copies stored values
' into the controls and ReadFromForm copies them back. passedinClass must be assigned before
' either copy runs, since both dereference its data. OK and Cancel only set DialogResult, so the
' caller decides whether to read the form.
Imports System
Imports System.Collections.Generic
Imports System.Windows.Forms
Public Class frmProfRaw50
    Public passedinClass As torriRia.clsraw50

    Private Sub frmProfVCDrawInBands_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        setupcaptions()
    End Sub


    Sub setupcaptions()
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText


        Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")
        ' Called after the captions above are set, so it works on the final caption text.
        belvetecTrans.evaluateForm(Me)
    End Sub

    Sub initialise()

        fillcombos()


    End Sub

    Sub fillcombos()

        ' The heading and text combos get the same font list here and the same layer list below.
        modPublics.zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        modPublics.zdat.myFonts.fontsAddToCombo(cboTextStyle)

        Dim sls As List(Of String)

        getLayerlistComboARDColours(sls)
        cboHeadingLayer.Items.AddRange(sls.ToArray)
        cboTextLayer.Items.AddRange(sls.ToArray)


    End Sub

    Sub ReadFromForm()

        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val reads the leading number and stops at the first non-numeric character, so
            ' "2.5mm" stores 2.5 and blank text stores 0.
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
            ' Trim strips surrounding spaces from the fPbFormat result before display.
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
        ' On a modally shown form, setting DialogResult closes it and makes ShowDialog return this
        ' value.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class

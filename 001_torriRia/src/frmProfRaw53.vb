' Provides a dialog for editing the layer, style, height, prefix, suffix, decimals and heading
' settings held in passedinClass.data. On load it sets captions and applies belvetecTrans to the
' form. The caller should call initialise to fill the combos and set passedinClass before
' writeToForm or ReadFromForm. writeToForm loads the stored values into the controls, ReadFromForm
' copies the edits back, and the OK and Cancel buttons only set the dialog result.
Imports System.Collections.Generic
Imports System.Windows.Forms

Public Class frmProfRaw53
    Public passedinClass As clsraw53

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        setupcaptions()
    End Sub
    Public Sub setupcaptions()
        ' Both height labels end with the default drawing-unit text, so users see which unit a
        ' height is in.
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText
        Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Public Sub initialise()
        fillcombos()
    End Sub
    ''' <summary>
    ''' Layer items are appended, never cleared, so calling this twice lists each layer twice.
    ''' </summary>
    Public Sub fillcombos()
        Dim myStrings As List(Of String)
        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(cboTextStyle)
        getLayerlistComboARDColours(myStrings)
        ' One layer list feeds both layer combos, so headings and text offer the same layers.
        cboHeadingLayer.Items.AddRange(myStrings.ToArray)
        cboTextLayer.Items.AddRange(myStrings.ToArray)
    End Sub

    Public Sub ReadFromForm()
        'if you change this also change the editor form for changes you make here.
        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val reads only the leading number, so "2.5mm" stores 2.5 and blank or non-numeric
            ' text stores 0.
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
        'if you change this also change the editor form for changes you make here.
        With passedinClass.data
            cboTextLayer.Text = .cboTextLayer
            cboTextStyle.Text = .cboTextStyle
            ' Heights are formatted with fPbFormat(value, 10, 3) and trimmed, so the padding it
            ' adds does not reach the text box.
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
        ' Setting DialogResult on a modal form closes it and returns OK to ShowDialog, and the
        ' caller then reads the values.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub
End Class

''' <summary>
''' Dialog for editing the text and heading settings held in passedinClass.data: layers, font
''' styles, heights, prefix, suffix, decimals and two heading lines. Loading the form only sets
''' captions. initialise fills the font and layer combos. writeToForm and ReadFromForm copy values
''' between the data object and the controls, so passedinClass must be assigned before either is
''' called. The OK and Cancel buttons only set DialogResult, so the values are copied back only when
''' ReadFromForm is called.
''' </summary>
Public Class frmProfRaw45
    ' this holds all the data
    Public passedinClass As clsraw45

    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        setupcaptions()
    End Sub

    Public Sub setupcaptions()
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText
        Me.Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")
        belvetecTrans.evaluateForm(Me)
    End Sub
    Public Sub initialise()

        fillcombos()
    End Sub
    Public Sub fillcombos()
        Dim tmplayers As List(Of String)
        zdat.myFonts.fontsAddToCombo(Me.cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(Me.cboTextStyle)
        ' The same layer list fills both the heading and the text layer combos.
        getLayerlistComboARDColours(tmplayers)
        Me.cboHeadingLayer.Items.AddRange(tmplayers.ToArray)
        Me.cboTextLayer.Items.AddRange(tmplayers.ToArray)
    End Sub

    Public Sub ReadFromForm()
        With passedinClass.data
            .cboTextLayer = Me.cboTextLayer.Text
            .cboTextStyle = Me.cboTextStyle.Text

            ' Val reads only the leading numeric part of the text and gives 0 when there is none,
            ' so "2.5mm" stores 2.5 and "abc" stores 0.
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
        With passedinClass.data

            Me.cboTextLayer.Text = .cboTextLayer
            Me.cboTextStyle.Text = .cboTextStyle

            ' The result is trimmed because fPbFormat is given a width of 10 along with 3.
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

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' On a modal form, setting DialogResult closes it and hands this value back to ShowDialog.
        Me.DialogResult = DialogResult.OK
    End Sub


    'cancel button
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel

    End Sub

End Class

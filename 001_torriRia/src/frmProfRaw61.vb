''' <summary>
''' A dialog for editing the heading and text settings held in passedinClass.data. The caller sets
''' passedinClass, calls initialise to fill the font and layer combos, then calls writeToForm to
''' show the current values. ReadFromForm copies the edited values back. The OK and Cancel buttons
''' only set DialogResult, so the caller decides whether to call ReadFromForm.
''' </summary>
Public Class frmProfRaw61
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' This must be set before writeToForm or ReadFromForm runs, or reading .data throws a
    ''' NullReferenceException.
    ''' </summary>
    Public passedinClass As clsraw61
    Private Sub frmProfVCDrawInBands_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        setupcaptions()
    End Sub
    Public Sub setupcaptions()
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText
        Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")
        belvetecTrans.evaluateForm(Me, True)
    End Sub
    ''' <summary>
    ''' Load does not call this. Calling it twice appends the layer list to each layer combo again.
    ''' </summary>
    Public Sub initialise()
        fillcombos()
    End Sub
    Public Sub fillcombos()
        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(cboTextStyle)
        Dim layerlist As List(Of String)
        ' One list fills both layer combos, so the heading and text combos offer the same layer
        ' choices.
        getLayerlistComboARDColours(layerlist)
        cboHeadingLayer.Items.AddRange(layerlist.ToArray)
        cboTextLayer.Items.AddRange(layerlist.ToArray)
    End Sub
    Public Sub ReadFromForm()
        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val reads leading digits and gives 0 for non-numeric text, so "2.5mm" becomes 2.5
            ' and "abc" becomes 0.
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

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        ' Setting DialogResult closes the modal dialog. No form values are copied here.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class

''' <summary>
''' A dialog for editing the text, heading and row settings held in passedinClass.data. On load it
''' sets captions from zdat and passes the form to belvetecTrans.evaluateForm. initialise fills the
''' style and layer combos. writeToForm copies the stored values into the controls, and ReadFromForm
''' copies them back. OK and Cancel only set DialogResult, so changes reach the data only when the
''' caller calls ReadFromForm.
''' </summary>
Public Class frmProfRaw75
    ''' <summary>
    ''' The object whose data the form edits; nothing here creates it, so it must be assigned before
    ''' writeToForm or ReadFromForm runs.
    ''' </summary>
    Public passedinClass As clsraw75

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

        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(cboTextStyle)

        Dim lList As List(Of String)
        ' lList is still Nothing here, so the call must supply the list through its parameter; the
        ' same entries then fill both layer combos.
        getLayerlistComboARDColours(lList)
        cboHeadingLayer.Items.AddRange(lList.ToArray)
        cboTextLayer.Items.AddRange(lList.ToArray)
    End Sub
    Public Sub ReadFromForm()
        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val reads leading digits and gives 0 for text that is not numeric, e.g. "2.5mm"
            ' becomes 2.5 and "abc" becomes 0.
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


    'Quit button click event processing
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        ' Setting DialogResult closes a modal dialog without saving the controls.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

End Class

''' <summary>
''' A settings dialog that edits the data object held by a clsraw52 instance. initialise fills the
''' font and layer combo lists. writeToForm copies the stored values into the controls, and
''' ReadFromForm copies the control values back into the same data object. Both read
''' passedinClass.data, so passedinClass must be set before either is called. The OK and Cancel
''' buttons only set DialogResult and copy no data.
''' </summary>
Public Class frmProfRaw52
    Public passedinClass As clsraw52

    Private Sub frmProfVCDrawInBands_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        setupcaptions()
    End Sub
    Public Sub setupcaptions()
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText
        ' The captions are set before belvetecTrans.evaluateForm runs, so that pass works on the
        ' final caption text.
        Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")
        '
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Public Sub initialise()
        fillcombos()
    End Sub

    Public Sub fillcombos()

        Dim myLayers As List(Of String) = Nothing

        zdat.myFonts.fontsAddToCombo(Me.cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(Me.cboTextStyle)
        '
        getLayerlistComboARDColours(myLayers)

        ' myLayers is filled by the call above, and the same list feeds both layer combos.
        Me.cboHeadingLayer.Items.AddRange(myLayers.ToArray)
        Me.cboTextLayer.Items.AddRange(myLayers.ToArray)

    End Sub

    Public Sub ReadFromForm()
        Dim workData = passedinClass.data
        With workData
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            '
            .txtDTextHeight = Val(txtDTextHeight.Text)
            .txtSTextPrefix = txtSTextPrefix.Text
            .cboDecimals = cboDecimals.Text
            .txtSTextSuffix = txtSTextSuffix.Text
            ' Val reads only the leading numeric part, so "2.5mm" stores 2.5, and blank or
            ' non-numeric text stores 0. The text and heading heights are read the same way.
            .txtDRowHeight = Val(txtDRowHeight.Text)
            '
            .txtsHeading1 = Me.txtsHeading1.Text
            .txtsHeading2 = Me.txtsHeading2.Text
            '
            .cboHeadingLayer = Me.cboHeadingLayer.Text
            .cboHeadingStyle = Me.cboHeadingStyle.Text
            .txtDHeadingHeight = Val(Me.txtDHeadingHeight.Text)
        End With
    End Sub
    Public Sub writeToForm()
        Dim workData = passedinClass.data
        With workData
            Me.cboTextLayer.Text = .cboTextLayer
            Me.cboTextStyle.Text = .cboTextStyle
            '
            Me.txtDTextHeight.Text = Trim(myUtility.fPbFormat(.txtDTextHeight, 10, 3))
            Me.txtSTextPrefix.Text = .txtSTextPrefix
            Me.cboDecimals.Text = .cboDecimals
            Me.txtSTextSuffix.Text = .txtSTextSuffix
            ' Each height is formatted through fPbFormat with the same arguments and trimmed, so
            ' all three heights display alike.
            Me.txtDRowHeight.Text = Trim(myUtility.fPbFormat(.txtDRowHeight, 10, 3))
            '
            Me.txtsHeading1.Text = .txtsHeading1
            Me.txtsHeading2.Text = .txtsHeading2
            '
            Me.cboHeadingLayer.Text = .cboHeadingLayer
            Me.cboHeadingStyle.Text = .cboHeadingStyle
            Me.txtDHeadingHeight.Text = Trim(myUtility.fPbFormat(.txtDHeadingHeight, 10, 3))
        End With
    End Sub

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        ' Setting DialogResult closes a dialog that was shown modally.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class

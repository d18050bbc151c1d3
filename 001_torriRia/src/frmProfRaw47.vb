''' <summary>
''' A settings dialog for the data held in a passedinClass object. Font and layer lists go into the
''' combos, the object's values are shown, and edited values can be copied back. passedinClass must
''' be set before writeToForm or ReadFromForm is called, because both work through its data. The OK
''' and Cancel buttons only set DialogResult.
''' </summary>
Public Class frmProfRaw47
    Public passedinClass As clsraw47
    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        setupcaptions()
    End Sub

    Public Sub setupcaptions()

        ' Both height labels add the default unit text from zdat, so the caption shows the unit
        ' the height boxes use.
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText
        
        Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")

        'transelate for limited terms
        belvetecTrans.evaluateForm(Me, True)
    End Sub
    Public Sub initialise()
        fillcombos()
    End Sub
    Public Sub fillcombos()

        zdat.myFonts.fontsAddToCombo(Me.cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(Me.cboTextStyle)


        Dim vList As List(Of String)
        ' vList is passed in unassigned and is expected to come back filled. The same list then
        ' fills both layer combos.
        getLayerlistComboARDColours(vList)
        cboHeadingLayer.Items.AddRange(vList.ToArray)
        cboTextLayer.Items.AddRange(vList.ToArray)


    End Sub
    Public Sub ReadFromForm()
        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val reads only the leading number in the text, so "2.5mm" gives 2.5 and text with no
            ' leading number gives 0.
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
            ' Numeric fields are formatted and trimmed before display, while text and combo fields
            ' are copied as they are.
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
        ' On a dialog shown modally, setting DialogResult closes it and returns this value to
        ' ShowDialog.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class

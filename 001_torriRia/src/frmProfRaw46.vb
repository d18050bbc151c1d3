''' <summary>
''' A Windows Forms dialog that edits heading, text and layer settings stored in the data of the
''' clsraw46 object in passedinClass. On load it sets the captions and then passes the form to
''' belvetecTrans.evaluateForm. Initialise fills the font and layer combo lists. WriteToForm copies
''' the stored values into the controls, and ReadFromForm copies them back. Both need passedinClass
''' set first. The OK and Cancel buttons only set DialogResult.
''' </summary>
Public Class frmProfRaw46

    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        setupcaptions()


    End Sub
    Sub setupcaptions()
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText
        Me.Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")
        belvetecTrans.evaluateForm(Me, True)
    End Sub
    Public passedinClass As clsraw46
    Public Sub initialise()
        fillcombos()



    End Sub

    Sub fillcombos()
    
        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)

        zdat.myFonts.fontsAddToCombo(cboTextStyle)

        Dim myCol As List(Of String)
        ' myCol starts as Nothing, so this call must assign it by reference, or the AddRange calls
        ' below fail.
        getLayerlistComboARDColours(myCol)

        ' The same layer list fills both the heading and text layer combos.
        cboHeadingLayer.Items.AddRange(myCol.ToArray)
        cboTextLayer.Items.AddRange(myCol.ToArray)

    End Sub

    Public Sub ReadFromForm()

        With passedinClass.data

            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val takes only the leading numeric part, so "2.5mm" stores 2.5 and blank or
            ' non-numeric text stores 0.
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
            txtDTextHeight.Text = Trim(myutility.fPbFormat(.txtDTextHeight, 10, 3))
            txtSTextPrefix.Text = .txtSTextPrefix
            cboDecimals.Text = .cboDecimals
            txtSTextSuffix.Text = .txtSTextSuffix
            txtDRowHeight.Text = Trim(myutility.fPbFormat(.txtDRowHeight, 10, 3))

            txtsHeading1.Text = .txtsHeading1
            txtsHeading2.Text = .txtsHeading2
            cboHeadingLayer.Text = .cboHeadingLayer
            cboHeadingStyle.Text = .cboHeadingStyle
            txtDHeadingHeight.Text = Trim(myutility.fPbFormat(.txtDHeadingHeight, 10, 3))


        End With

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' On a form shown modally, setting DialogResult closes it and returns this value to the
        ' caller.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class

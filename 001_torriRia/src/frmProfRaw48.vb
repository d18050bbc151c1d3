' A settings dialog edits the data of a clsraw48 object. When the dialog loads, it only sets its
' captions. The font and layer combo lists are filled only by initialise. writeToForm copies the
' stored values into the controls, and ReadFromForm copies the control values back. Both need
' passedinClass to be set first. The OK and Cancel buttons only set DialogResult, so copying
' values back depends on code that checks the result.
Imports TermReplacer
Public Class frmProfRaw48
    ''' <summary>
    ''' Both writeToForm and ReadFromForm read this object's data without a null check, so it must
    ''' be assigned before either is called.
    ''' </summary>
    Public passedinClass As clsraw48

    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        setupcaptions()
    End Sub
    Sub setupcaptions()
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText
        Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")

        belvetecTrans.evaluateForm(belvetecFrm:=Me, resizeFrm:=True)
    End Sub
    Sub initialise()
        fillcombos()
    End Sub
    Sub fillcombos()
        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(cboTextStyle)

        Dim laycol As List(Of String)
        ' The same list is added to both layer combos, so the heading and text layers get the same
        ' choices.
        getLayerlistComboARDColours(laycol)
        cboHeadingLayer.Items.AddRange(laycol.ToArray)
        cboTextLayer.Items.AddRange(laycol.ToArray)
    End Sub
    Sub ReadFromForm()
        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val reads leading numeric characters and returns 0 for blank or non-numeric text, so
            ' "2.5mm" gives 2.5 and "abc" gives 0.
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
            ' Trim removes surrounding spaces from the formatted number before it is shown.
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
    ''' <summary>
    ''' Setting DialogResult closes a modally shown dialog, and no values are saved here.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel

    End Sub
End Class

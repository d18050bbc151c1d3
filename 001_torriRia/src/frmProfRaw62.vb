''' <summary>
''' Dialog for editing the heading and chainage-text settings held in the data object of
''' passedinClass. Loading sets unit-based captions, initialise fills the style and layer lists, and
''' writeToForm copies the stored values into the controls. ReadFromForm copies the control values
''' back into the same data object. The OK and Cancel buttons only set DialogResult, so the caller
''' decides whether to call ReadFromForm.
''' </summary>
Public Class frmProfRaw62
    ''' <summary>
    ''' Must be assigned before writeToForm or ReadFromForm runs, because both read its data member
    ''' directly.
    ''' </summary>
    Public passedinClass As clsraw62

    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        setupcaptions()
    End Sub

    Public Sub setupcaptions()
        Me.Label5.Text = "Height " & zdat.drDefaultMMText
        Me.Label17.Text = "Height " & zdat.drDefaultMMText
        Me.Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Public Sub initialise()
        Call fillcombos()
    End Sub

    Public Sub fillcombos()
        ' Starts as Nothing and relies on getLayerlistComboARDColours to fill it; if it stays
        ' Nothing, the ToArray calls below throw.
        Dim lstr As List(Of String) = Nothing

        zdat.myFonts.fontsAddToCombo(Me.cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(Me.cboTextStyle)

        getLayerlistComboARDColours(lstr)
        ' AddRange appends, so calling fillcombos twice lists each layer twice in both combos.
        Me.cboHeadingLayer.Items.AddRange(lstr.ToArray)
        Me.cboTextLayer.Items.AddRange(lstr.ToArray)
    End Sub

    Public Sub ReadFromForm()
        Dim rd As clsraw62Data = passedinClass.data

        With Me
            rd.cboTextLayer = Me.cboTextLayer.Text
            rd.cboTextStyle = Me.cboTextStyle.Text
            ' Val reads only the leading number, so "2.5mm" stores 2.5 and "abc" or blank stores
            ' 0, without an error.
            rd.txtDTextHeight = Val(Me.txtDTextHeight.Text)
            rd.txtSTextPrefix = Me.txtSTextPrefix.Text
            rd.cboDecimals = Me.cboDecimals.Text
            rd.txtSTextSuffix = Me.txtSTextSuffix.Text
            rd.txtDRowHeight = Val(Me.txtDRowHeight.Text)

            rd.txtsHeading1 = Me.txtsHeading1.Text
            rd.txtsHeading2 = Me.txtsHeading2.Text
            rd.cboHeadingLayer = Me.cboHeadingLayer.Text
            rd.cboHeadingStyle = Me.cboHeadingStyle.Text
            rd.txtDHeadingHeight = Val(Me.txtDHeadingHeight.Text)
        End With

        rd = Nothing
    End Sub
    Public Sub writeToForm()
        Dim rd As clsraw62Data = passedinClass.data

        With Me
            Me.cboTextLayer.Text = rd.cboTextLayer
            Me.cboTextStyle.Text = rd.cboTextStyle
            Me.txtDTextHeight.Text = Trim(myUtility.fPbFormat(rd.txtDTextHeight, 10, 3))
            Me.txtSTextPrefix.Text = rd.txtSTextPrefix
            Me.cboDecimals.Text = rd.cboDecimals
            Me.txtSTextSuffix.Text = rd.txtSTextSuffix
            Me.txtDRowHeight.Text = Trim(myUtility.fPbFormat(rd.txtDRowHeight, 10, 3))

            Me.txtsHeading1.Text = rd.txtsHeading1
            Me.txtsHeading2.Text = rd.txtsHeading2
            Me.cboHeadingLayer.Text = rd.cboHeadingLayer
            Me.cboHeadingStyle.Text = rd.cboHeadingStyle
            Me.txtDHeadingHeight.Text = Trim(myUtility.fPbFormat(rd.txtDHeadingHeight, 10, 3))
        End With

        rd = Nothing
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' On a modal dialog, setting DialogResult closes the form and returns this value to the
        ' caller.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class

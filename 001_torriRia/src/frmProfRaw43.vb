''' <summary>
''' Dialog that edits text and heading settings held in passedinClass.data: text layer and style,
''' height, prefix, suffix, decimals, row height, two headings, and heading layer, style and height.
''' initialise fills the font and layer combos, writeToForm copies the stored values into the
''' controls, and ReadFromForm copies the controls back. passedinClass must be set before either
''' copy runs. OK and Cancel only set DialogResult.
''' </summary>
Public Class frmProfRaw43
    Public passedinClass As clsfrmProfilePlotChainageSelection

    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        setupcaptions()

    End Sub

    Public Sub setupcaptions()
        ' Both height labels end with the default unit text so the user sees the unit.
        Me.Label5.Text = "Height " & zdat.drDefaultMMText
        Me.Label17.Text = "Height " & zdat.drDefaultMMText
        Me.Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")

        belvetecTrans.evaluateForm(Me)
    End Sub
    Public Sub initialise()

        fillcombos()

    End Sub

    Public Sub fillcombos()
        zdat.myFonts.fontsAddToCombo(Me.cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(Me.cboTextStyle)
        Dim lyrList As List(Of String) = Nothing
        ' lyrList starts as Nothing and is filled by the call; the same list feeds both layer
        ' combos.
        modStandardRoutines.getLayerlistComboARDColours(lyrList)
        Me.cboHeadingLayer.Items.AddRange(lyrList.ToArray)
        Me.cboTextLayer.Items.AddRange(lyrList.ToArray)
    End Sub
    Public Sub ReadFromForm()

        With Me.passedinClass.data
            .cboTextLayer = Me.cboTextLayer.Text
            .cboTextStyle = Me.cboTextStyle.Text

            ' Val reads only the leading number, so blank or non-numeric text stores 0.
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

        With Me.passedinClass.data

            Me.cboTextLayer.Text = .cboTextLayer
            Me.cboTextStyle.Text = .cboTextStyle

            ' The value is formatted with 3 decimals, and Trim removes any surrounding spaces the
            ' formatting leaves.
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
        ' On a form shown with ShowDialog, setting DialogResult closes it and returns this value.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class

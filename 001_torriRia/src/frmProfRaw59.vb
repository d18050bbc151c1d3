' Windows Forms dialog that edits the chainage text settings held in passedinClass.data: layer,
' style, heights, prefix, suffix, decimals and two headings. Load only sets captions, and
' initialise fills the font and layer combos. writeToForm copies stored values into the controls
' and ReadFromForm copies them back, so passedinClass must be assigned before either is called. OK
' and Cancel only set DialogResult.
Imports TermReplacer
Public Class frmProfRaw59
    Public passedinClass As clsraw59
    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        setupcaptions()
    End Sub
    Sub setupcaptions()
        ' Both height captions end with the same zdat.drDefaultMMText, so the two labels always
        ' show matching text.
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText
        Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")
        belvetecTrans.evaluateForm(Me, True)
    End Sub
    Public Sub initialise()
        fillcombos()
    End Sub
    Sub fillcombos()
        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(cboTextStyle)


        '---------------------------------------------------------------------------------------------------------------
        'we now make a list of the layers and put them in the clist
        '---------------------------------------------------------------------------------------------------------------

        Dim clist As List(Of String)
        ' clist is declared without New, so this call must assign it or the ToArray calls below
        ' would fail on Nothing.
        getLayerlistComboARDColours(clist)

        cboHeadingLayer.Items.AddRange(clist.ToArray)
        cboTextLayer.Items.AddRange(clist.ToArray)

    End Sub
    Public Sub ReadFromForm()
        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val reads only the leading number, so "2.5mm" gives 2.5 and text with no leading
            ' digits gives 0.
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
            ' Trim removes any padding around fPbFormat's result, so the box shows only the
            ' number.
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
        ' On a modal dialog, setting DialogResult closes the form and hands OK back to the caller.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class

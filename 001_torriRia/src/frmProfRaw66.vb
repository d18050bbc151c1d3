Option Strict Off
Option Explicit On
Public Class frmProfRaw66
	'-----------------------------------------------------------------------------------------------
	' Description	: Input form for 2d Schematic data
	'-----------------------------------------------------------------------------------------------
	'''<summary>Initialisation and output data for the raw66 class</summary>
	Public passedinClass As clsraw66
	'''<summary>Form load, sets up the captions</summary>
    Private Sub frmProfVCDrawInBands_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        setupcaptions()
	End Sub
	'''<summary>caption change handling</summary>
    Sub setupcaptions()
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText
        Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")
        belvetecTrans.evaluateForm(Me)
    End Sub
    ''' <summary>extra initialisation code</summary>
    Sub initialise()
        fillcombos()

    End Sub
    '''<summary>fill the combo boxes in the input form</summary>
    Sub fillcombos()
        Dim lstr1 As List(Of String)

        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(cboTextStyle)
        ' One layer list fills both layer combos, so headings and chainage text offer the same
        ' layers.
        getLayerlistComboARDColours(lstr1)
        Me.cboHeadingLayer.Items.AddRange(lstr1.ToArray)
        Me.cboTextLayer.Items.AddRange(lstr1.ToArray)
    End Sub
    ''' <summary>
    ''' Read all of the fields from the form controls into the class data
    ''' </summary>
    Sub ReadFromForm()
        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val reads only the leading number with "." as the decimal point, so text such as
            ' "2.5m" gives 2.5 and empty or non-numeric text gives 0 without an error.
            .txtDTextHeight = Val(txtDTextHeight.Text)
            .txtSTextPrefix = txtSTextPrefix.Text
            ' Decimals is kept as the selected text, "0" to "3".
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
    ''' <summary>
    ''' Transfer all of the fields from the class variable to the form controls
    ''' </summary>
    Sub writeToForm()
        With passedinClass.data
            ' The combos are drop-down lists, so initialise must fill them before this runs or the
            ' stored names have no item to match.
            cboTextLayer.Text = .cboTextLayer
            cboTextStyle.Text = .cboTextStyle
            txtDTextHeight.Text = Trim$(myUtility.fPbFormat(.txtDTextHeight, 10, 3))
            txtSTextPrefix.Text = .txtSTextPrefix
            cboDecimals.Text = .cboDecimals
            txtSTextSuffix.Text = .txtSTextSuffix
            txtDRowHeight.Text = Trim$(myUtility.fPbFormat(.txtDRowHeight, 10, 3))
            txtsHeading1.Text = .txtsHeading1
            txtsHeading2.Text = .txtsHeading2
            cboHeadingLayer.Text = .cboHeadingLayer
            cboHeadingStyle.Text = .cboHeadingStyle
            txtDHeadingHeight.Text = Trim$(myUtility.fPbFormat(.txtDHeadingHeight, 10, 3))

        End With
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Setting DialogResult closes the modal dialog and returns this value from ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class

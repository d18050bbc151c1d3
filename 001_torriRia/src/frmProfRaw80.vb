' A modal dialog for editing chainage and heading text settings held in passedinClass.data. The
' caller assigns passedinClass, calls initialise to fill the combos, and calls writeToForm to show
' the stored values. After the dialog closes, the caller calls ReadFromForm to copy the edits
' back. Load only sets the captions.
Imports TD.SandardMenu
Imports BrxMgd = Teigha.BoundaryRepresentation
Imports Bms = Bricscad.ApplicationServices
Imports Bdb = Teigha.DatabaseServices
Imports BGe = Teigha.GraphicsInterface
Imports BGi = Teigha.GraphicsSystem
Imports Bgs = Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports Bricscad.Runtime
Imports Bricscad.EditorInput
Public Class frmProfRaw80
    ''' <summary>
    ''' The caller must assign this before calling writeToForm or ReadFromForm, because both go
    ''' through its data member.
    ''' </summary>
    Public passedinClass As clsraw80 'this will hold values etc

    ''' <summary>
    ''' The Handles clause ties this handler to the form's Load event, so the captions are set each
    ''' time the form loads.
    ''' </summary>
    Private Sub frmProfVCDrawInBands_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        setupcaptions()
    End Sub
    Sub setupcaptions()
        'defaultText
        Label5.Text = "Height " & zdat.drDefaultMMText

        Label17.Text = "Height " & zdat.drDefaultMMText
        Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")

        belvetecTrans.evaluateForm(Me, True)
    End Sub
    Sub initialise()
        fillcombos()
    End Sub
    ''' <summary>
    ''' AddRange appends to the combos rather than replacing their items, so calling initialise
    ''' twice lists every font and layer twice.
    ''' </summary>
    Sub fillcombos()
        Dim templayers As List(Of String)
        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(cboTextStyle)

        ' The same layer list fills both the heading and text layer combos.
        modStandardRoutines.getLayerlistComboARDColours(templayers)
        cboHeadingLayer.Items.AddRange(templayers.ToArray)
        cboTextLayer.Items.AddRange(templayers.ToArray)

    End Sub

    Sub ReadFromForm()
        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val parses only the leading number and gives 0 for non-numeric text, so "2.5mm"
            ' becomes 2.5 and "abc" becomes 0.
            .txtDTextHeight = Val(txtDTextHeight.Text)
            .txtSTextPrefix = txtSTextPrefix.Text
            ' The decimals setting is stored as text and is not parsed.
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

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Setting DialogResult closes a dialog shown with ShowDialog and returns this value to the
        ' caller.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class

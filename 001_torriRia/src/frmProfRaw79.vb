' A dialog for editing heading and chainage text settings that are stored in passedinClass.data.
' initialise fills the font and layer combos so that stored values can be selected. writeToForm
' copies the settings into the controls, and ReadFromForm copies them back. The OK and Cancel
' buttons only set DialogResult, so the caller decides whether to call ReadFromForm.
Imports TD.SandDock
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics
Imports devDept.Eyeshot.Entities

Public Class frmProfRaw79
    ''' <summary>
    ''' This must be assigned before writeToForm or ReadFromForm runs, because both read its data
    ''' member.
    ''' </summary>
    Public passedinClass As clsraw79

#Region "FormsEvents"

    Private Sub frmProfVCDrawInBands_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        setupcaptions()
    End Sub

#End Region

#Region "FormsMethods"


    Public Sub setupcaptions()
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText

        Me.Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")
        belvetecTrans.evaluateForm(Me, True)

    End Sub

    Public Sub initialise()
        fillcombos()
    End Sub

    Sub fillcombos()

        zdat.myFonts.fontsAddToCombo(Me.cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(Me.cboTextStyle)
        Dim lnme As List(Of String)

        ' lnme is not created here, so the call is relied on to assign the list. The same list
        ' then fills both layer combos.
        Call getLayerlistComboARDColours(lnme)
        Call Me.cboHeadingLayer.Items.AddRange(lnme.ToArray)
        Call Me.cboTextLayer.Items.AddRange(lnme.ToArray)

    End Sub

    Sub ReadFromForm()

        With passedinClass.data
            .cboTextLayer = Me.cboTextLayer.Text 'Chainage Text Definition
            .cboTextStyle = Me.cboTextStyle.Text
            ' Val reads only the leading numeric part of the text. For example, "2.5mm" gives 2.5,
            ' and "abc" or an empty box gives 0.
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

    Sub writeToForm()

        With passedinClass.data
            Me.cboTextLayer.Text = .cboTextLayer  'Chainage Text Definition
            Me.cboTextStyle.Text = .cboTextStyle
            ' Heights are shown as formatted and trimmed text, and ReadFromForm turns them back
            ' into numbers with Val.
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

#End Region

#Region "Buttons"

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' On a modal dialog, setting DialogResult closes the form and returns this result to the
        ' caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

#End Region

End Class

' Dialog for editing chainage label settings (or offset settings, once crossSectionHeadings is
' called) held in passedinClass.data, which the caller must set before showing the form because
' Load reads it. Load fills the font, layer and group combos, sets the captions, then copies the
' stored values into the controls. OK validates the inputs and copies them back into the same data
' object, while Cancel closes without copying. String comparisons in this file are
' case-insensitive.
Option Compare Text
Public Class frmProfChainages
    Public passedinClass As clsfrmProfChainages
    Public alignmentNameList() As String
    Public surfaceNamelist() As String
    Public codeNameList() As String
    Public layerNameList() As String

    ''' <summary>
    ''' Built in Load and used by both the write and read methods, so those methods need Load to
    ''' have run first.
    ''' </summary>
    Dim addToGroup As clsComboOptions

    ''' <summary>
    ''' Set by crossSectionHeadings so that a call made before the form loads is applied again
    ''' during Load.
    ''' </summary>
    Dim sectionheadings As Boolean

    Private Sub frmProfChainages_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Call zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        Call zdat.myFonts.fontsAddToCombo(Me.cboTextStyle)

        Dim layerlistComboREMOVALCOLOUR As List(Of String)

        ' The list is not created here, and the same list fills both layer combos.
        getLayerlistComboARDColours(layerlistComboREMOVALCOLOUR)

        Me.cboHeadingLayer.Items.AddRange(layerlistComboREMOVALCOLOUR.ToArray)
        Me.cboTextLayer.Items.AddRange(layerlistComboREMOVALCOLOUR.ToArray)

        addToGroup = New clsComboOptions

        ' Eleven choices, Global plus Group1 to Group10, and writeToForm falls back to Global when
        ' no group is stored.
        addToGroup.addTRX2("Global", "Global")
        addToGroup.addTRX2("Group1", "Group 1")
        addToGroup.addTRX2("Group2", "Group 2")
        addToGroup.addTRX2("Group3", "Group 3")
        addToGroup.addTRX2("Group4", "Group 4")
        addToGroup.addTRX2("Group5", "Group 5")
        addToGroup.addTRX2("Group6", "Group 6")
        addToGroup.addTRX2("Group7", "Group 7")
        addToGroup.addTRX2("Group8", "Group 8")
        addToGroup.addTRX2("Group9", "Group 9")
        addToGroup.addTRX2("Group10", "Group 10")
        addToGroup.fillcombo(Me.cboAddToGroup, True)

        Call setupcaptions()
        ' Runs after setupcaptions so the offset captions replace the chainage captions rather
        ' than being overwritten by them.
        If sectionheadings = True Then Call crossSectionHeadings()

        Call writeToForm()

    End Sub

    Public Sub setupcaptions()

        Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")
        Frame4.Text = zdat.variableItems.returnString(72, "Chainage Heading Definition")

        Text = zdat.variableItems.returnString(73, "Chainage Definition")

        belvetecTrans.evaluateForm(Me, True)

    End Sub


    ''' <summary>
    ''' If called after the form has loaded, the captions change at once; otherwise Load applies
    ''' them.
    ''' </summary>
    Public Sub crossSectionHeadings()
        sectionheadings = True

        Text = "Plot Offsets"
        Frame4.Text = "Offset Heading Definition"
        Frame2.Text = "Offset Text Definition"


    End Sub

#Region "Read then write form records"


    ''' <summary>
    ''' Val reads only the leading number with "." as the decimal point, so "2.5m" gives 2.5 and
    ''' text that is empty or not numeric gives 0.
    ''' </summary>
    Public Sub ReadFromForm()
        With passedinClass.data
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            .txtDTextHeight = Val(txtDTextHeight.Text)
            .txtSTextPrefix = txtSTextPrefix.Text
            .cboDecimals = cboDecimals.Text
            .txtSTextSuffix = txtSTextSuffix.Text
            .txtDRowHeight = Val(txtDRowHeight.Text)

            .txtSHeadingLine1 = txtSHeadingLine1.Text
            .txtSHeadingLine2 = txtSHeadingLine2.Text
            .cboHeadingLayer = cboHeadingLayer.Text
            .cboHeadingStyle = cboHeadingStyle.Text
            .txtDHeadingHeight = Val(txtDHeadingHeight.Text)

            .cboAddToGroup = addToGroup.readText(cboAddToGroup)

            .txtdcrankdistance = Val(txtdcrankdistance.Text)
            .txtdTextDistFromCrank = Val(txtdTextDistFromCrank.Text)


        End With
    End Sub


    ''' <summary>
    ''' Numeric values pass through fPbFormat and Trim, so any padding never reaches the text boxes.
    ''' </summary>
    Public Sub writeToForm()

        With passedinClass.data
            cboTextLayer.Text = .cboTextLayer
            cboTextStyle.Text = .cboTextStyle
            txtDTextHeight.Text = Trim(myUtility.fPbFormat(.txtDTextHeight, 10, 3))
            txtSTextPrefix.Text = .txtSTextPrefix
            cboDecimals.Text = .cboDecimals
            txtSTextSuffix.Text = .txtSTextSuffix

            txtDRowHeight.Text = Trim(myUtility.fPbFormat(.txtDRowHeight, 10, 3))

            txtSHeadingLine1.Text = .txtSHeadingLine1
            txtSHeadingLine2.Text = .txtSHeadingLine2
            cboHeadingLayer.Text = .cboHeadingLayer
            cboHeadingStyle.Text = .cboHeadingStyle
            txtDHeadingHeight.Text = Trim(myUtility.fPbFormat(.txtDHeadingHeight, 10, 3))
            ' This also writes Global back into the data object, so the data changes even if the
            ' user later cancels.
            If Trim(.cboAddToGroup) = "" Then .cboAddToGroup = "Global"
            addToGroup.writeText(cboAddToGroup, .cboAddToGroup)

            txtdcrankdistance.Text = Trim(myUtility.fPbFormat(.txtdcrankdistance, 10, 3))
            txtdTextDistFromCrank.Text = Trim(myUtility.fPbFormat(.txtdTextDistFromCrank, 10, 3))


        End With
    End Sub
#End Region



    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' A failed check leaves the dialog open and the data untouched.
        If checkForm() = False Then Exit Sub

        ReadFromForm()

        ' Setting DialogResult closes a modal dialog and tells the caller to use the updated data.
        Me.DialogResult = DialogResult.OK
        Return

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

        Me.DialogResult = DialogResult.Cancel
        Return

    End Sub

    Public Function checkForm() As Boolean

        ' Cases are tested in order and only the first failure is reported, checking the heading
        ' fields before the text fields.
        Select Case True
            ' Anything below 0.01 fails, including the 0 that Val returns for empty or non-numeric
            ' text. Row height and the two distance fields are not checked.
            Case Val(Me.txtDHeadingHeight.Text) < 0.01
                MsgBox("Error. Text Height is invalid", MsgBoxStyle.OkOnly, "Civil Site Design")
                Return False

            Case Me.cboHeadingStyle.Text = ""
                MsgBox("Error. Text Style is invalid", MsgBoxStyle.OkOnly, "Civil Site Design")
                Return False

            Case Me.cboHeadingLayer.Text = ""
                MsgBox("Error. Heading Layer is invalid", MsgBoxStyle.OkOnly, "Civil Site Design")
                Return False


            Case Val(Me.txtDTextHeight.Text) < 0.01
                MsgBox("Error. Text Height is invalid", MsgBoxStyle.OkOnly, "Civil Site Design")
                Return False

            Case Me.cboTextStyle.Text = ""
                MsgBox("Error. Text Style is invalid", MsgBoxStyle.OkOnly, "Civil Site Design")
                Return False

            Case Me.cboTextLayer.Text = ""
                MsgBox("Error. Heading Layer is invalid", MsgBoxStyle.OkOnly, "Civil Site Design")
                Return False

            Case Else
                Return True
        End Select
    End Function


End Class

' Dialog for editing the settings of a blank profile band. Load fills the text style, layer and
' group combos, then copies passedInClass.data into the controls. OK validates heading height,
' style and layer before setting the OK result; Cancel sets the Cancel result. ReadFromForm copies
' the controls back into passedInClass.data, storing check boxes as "1"/"0" and numeric text
' through Val. Because addToGroup is created in Load, both writeToForm and ReadFromForm depend on
' Load having run with passedInClass already set.
Option Compare Text
Public Class frmProfBlankBand
    'This is the form for Profile: Blank Band

    Public passedInClass As clsfrmProfBlankBand
    Private addToGroup As clsComboOptions


    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' On a failed check DialogResult stays unset, so the user can correct the fields.
        If checkForm() = False Then Exit Sub
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Function checkForm() As Boolean
        ' Val reads only the leading number and gives 0 for empty or non-numeric text, so "" or
        ' "abc" fails the 0.01 minimum while "2.5mm" passes as 2.5.
        If Val(txtDHeadingHeight.Text) < 0.01 Then MsgBox("Error. Text Height is invalid", vbOKOnly, "Civil Site Design") : Return False
        If cboHeadingStyle.Text = "" Then MsgBox("Error. Text Style is invalid", vbOKOnly, "Civil Site Design") : Return False
        If cboHeadingLayer.Text = "" Then MsgBox("Error. Heading Layer is invalid", vbOKOnly, "Civil Site Design") : Return False

        Return True
    End Function
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Sub ReadFromForm()
        With passedInClass.data
            .cboHeadingLayer = cboHeadingLayer.Text
            .cboHeadingStyle = cboHeadingStyle.Text
            ' The flag is kept as a string; writeToForm treats any value other than "1" as
            ' unchecked.
            If chkDrawLinesThroughBand.Checked = True Then
                .chkDrawLinesThroughBand = "1"
            Else
                .chkDrawLinesThroughBand = "0"
            End If
            .txtDHeadingHeight = Val(txtDHeadingHeight.Text)
            .txtDRowHeight = Val(txtDRowHeight.Text)
            .txtSHeadingLine1 = txtSHeadingLine1.Text
            .txtSHeadingLine2 = txtSHeadingLine2.Text
            ' The group goes through addToGroup, the same object that filled this combo in Load.
            .cboAddToGroup = addToGroup.readText(cboAddToGroup)
            .txtdcrankdistance = Val(txtdcrankdistance.Text)

            .chkDrawNothing = readCheckBox01(chkDrawNothing)
            .chkHeadingOnly = readCheckBox01(chkHeadingOnly)

        End With
    End Sub
    Sub writeToForm()
        With passedInClass.data
            cboHeadingLayer.Text = .cboHeadingLayer
            cboHeadingStyle.Text = .cboHeadingStyle
            If .chkDrawLinesThroughBand = "1" Then
                chkDrawLinesThroughBand.Checked = True
            Else
                chkDrawLinesThroughBand.Checked = False
            End If
            txtDHeadingHeight.Text = Trim(myUtility.fPbFormat(.txtDHeadingHeight, 10, 3))
            txtDRowHeight.Text = Trim(myUtility.fPbFormat(.txtDRowHeight, 10, 3))
            txtSHeadingLine1.Text = .txtSHeadingLine1
            txtSHeadingLine2.Text = .txtSHeadingLine2
            addToGroup.writeText(cboAddToGroup, .cboAddToGroup)
            txtdcrankdistance.Text = Trim(myUtility.fPbFormat(.txtdcrankdistance, 10, 3))

            SetCheckBox01(.chkDrawNothing, chkDrawNothing)
            SetCheckBox01(.chkHeadingOnly, chkHeadingOnly)

        End With
    End Sub

    Private Sub frmProfBlankBand_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)

        ' Layer names come back through this list variable and are added as combo items.
        Dim layerList As List(Of String)
        getLayerlistComboARDColours(layerList)
        cboHeadingLayer.Items.AddRange(layerList.ToArray)

        ' The group options are registered before writeToForm, which writes the stored group
        ' through this object.
        addToGroup = New clsComboOptions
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
        addToGroup.fillcombo(cboAddToGroup, True)


        ' Controls are filled from the data before evaluateForm is called.
        writeToForm()

        belvetecTrans.evaluateForm(Me, True)
    End Sub
End Class

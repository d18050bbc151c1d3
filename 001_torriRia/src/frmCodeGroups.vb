''' <summary>
''' Load fills the label style column and the group combo, then selects the first group. Changing
''' group first reads the grid back into the group being left, then finds and shows the new one, so
''' edits carry across switches until OK saves them all. shown is the group the grid currently
''' belongs to.
''' </summary>
Public Class frmCodeGroups
    ''' <summary>
    ''' Edits the code groups: each group lists codes and the label style for each. OK saves them;
    ''' Cancel leaves the saved groups as they were.
    ''' </summary>
    Public currentDrawing As clsALLData
    Public codeGroup As clsCodeGroup1
    ''' <summary>
    ''' Nothing when no group is on screen, for example after a delete, so the grid is then not read
    ''' back into any group.
    ''' </summary>
    Private shown As clsCodeGroup0

    Private Sub frmCodeGroups_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
        currentDrawing.comboDict.fillcombo(colPlotStyle, comboSpecial.labelStyleRoads28)
        codeGroup.fillcombo(cboGroup)
        If cboGroup.Items.Count > 0 Then cboGroup.SelectedIndex = 0
    End Sub

    Private Sub cboGroup_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboGroup.SelectedIndexChanged
        ' Without this read-back, edits made to the previous group would be lost when its grid is
        ' overwritten.
        If shown IsNot Nothing Then shown.readfromflex(flexCodes)
        codeGroup.findgroup(cboGroup.Text, shown)
        If shown IsNot Nothing Then shown.writetoflex(flexCodes)
    End Sub

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        Dim name As String = Trim(txtNewGroup.Text)
        If name = "" Then Exit Sub
        Dim added As clsCodeGroup0 = Nothing
        codeGroup.addItem(name, added)
        codeGroup.fillcombo(cboGroup)
        txtNewGroup.Text = ""
        cboGroup.Text = added.groupName
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        If shown Is Nothing Then Exit Sub
        codeGroup.delete(shown.groupName)
        ' Cleared before refilling so the next selection change does not write the emptied grid
        ' into a group that no longer exists.
        shown = Nothing
        flexCodes.Rows.Clear()
        codeGroup.fillcombo(cboGroup)
        If cboGroup.Items.Count > 0 Then cboGroup.SelectedIndex = 0
    End Sub

    Private Sub flexCodes_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles flexCodes.DataError
        ' Suppresses the exception for cells, such as a plot style not in the combo, that the grid
        ' cannot show.
        e.ThrowException = False
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        If shown IsNot Nothing Then shown.readfromflex(flexCodes)
        codeGroup.save()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class

''' <summary>
''' Lists the road's chainage list names and, for the chosen one, shows its stations in a grid whose
''' third column ticks each station in or out. Selecting a name builds a fresh clsChainageKeyList1
''' from that name's file and writes it into the grid while filling is set. A tick is pushed through
''' CellValueChanged, which deletes or undeletes the station and saves. New and Delete create or
''' remove files found through listPath and refill the names, so the list box and the files stay in
''' step.
''' </summary>
Public Class frmChainageManagement
    ''' <summary>
    ''' Lists the road's chainage lists, shows the stations of the selected one, and adds or deletes
    ''' lists. Unticking a station deletes it from the list. Each change is saved at once; the caller
    ''' refills its list names afterwards.
    ''' </summary>
    Public roadName As String
    ''' <summary>
    ''' vc, roadName and super are passed unchanged into each clsChainageKeyList1 this form builds.
    ''' </summary>
    Public vc As clsVCCopy
    Public plotEngineType As plotEngineType
    ''' <summary>
    ''' startCh and endCh are used only to seed the standard start and end chainage of a newly
    ''' created list.
    ''' </summary>
    Public startCh As Double
    Public endCh As Double
    Public otherChLists As RoadsDrainsCommunicator.clsChainageLists
    Public super As List(Of Double)
    ''' <summary>
    ''' The list shown in the grid. It is Nothing until a name is selected and again after a delete,
    ''' and the grid handler then ignores changes.
    ''' </summary>
    Private current As clsChainageKeyList1
    ''' <summary>
    ''' True while writeflex fills the grid, so the values it sets are not taken as user ticks that
    ''' would delete stations and save.
    ''' </summary>
    Private filling As Boolean

    ''' <summary>
    ''' OK is hidden and Cancel becomes Close because changes are already saved as they happen. Only
    ''' column 2 is left editable, matching the column index the change handler checks.
    ''' </summary>
    Private Sub frmChainageManagement_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
        cmdOK.Visible = False
        cmdCancel.Text = "Close"
        flexChainages.Columns.Clear()
        flexChainages.Columns.Add("chainage", "Chainage")
        flexChainages.Columns.Add("groups", "From")
        flexChainages.Columns.Add(New DataGridViewCheckBoxColumn With {.Name = "used", .HeaderText = "Use"})
        flexChainages.Columns(0).ReadOnly = True
        flexChainages.Columns(1).ReadOnly = True
        fillLists()
    End Sub

    Sub fillLists()
        lstChainageLists.Items.Clear()
        lstChainageLists.Items.AddRange(returnChainageListNames(roadName, False, False).ToArray)
    End Sub

    ''' <summary>
    ''' The path is the data folder, then roads\ and the road name, then the list name plus
    ''' .chmanage. Selecting, creating and deleting all find a list only through this, so a list box
    ''' name must match its file name.
    ''' </summary>
    Function listPath(name As String) As String
        Return pbFixed(pbFixed(zdat.filePaths.datafolder) & "roads\" & roadName) & name & ".chmanage"
    End Function

    ''' <summary>
    ''' A new object is read from file on each selection, so the grid shows what was last saved
    ''' rather than any earlier in-memory state.
    ''' </summary>
    Private Sub lstChainageLists_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstChainageLists.SelectedIndexChanged
        If lstChainageLists.SelectedIndex < 0 Then Exit Sub
        Dim name As String = lstChainageLists.Text
        current = New clsChainageKeyList1(name, listPath(name), vc, roadName, super, False)
        current.otherChLists = otherChLists
        current.read()
        current.createChainageList()
        filling = True
        current.writeflex(flexChainages)
        filling = False
    End Sub

    Private Sub flexChainages_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles flexChainages.CellValueChanged
        ' Changes are skipped during filling, with no list loaded, outside the tick column, or for
        ' the header row.
        If filling Or current Is Nothing Or e.ColumnIndex <> 2 Or e.RowIndex < 0 Then Exit Sub
        Dim station As String = CStr(flexChainages.Rows(e.RowIndex).Cells(0).Value)
        ' The station is keyed by the text in column 0. For example, unticking 120.000 marks it
        ' deleted and ticking it again undeletes it.
        If CBool(flexChainages.Rows(e.RowIndex).Cells(2).Value) Then
            current.unDelete(station)
        Else
            current.addDeleted(station)
        End If
        current.save("")
    End Sub

    Private Sub flexChainages_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles flexChainages.CurrentCellDirtyStateChanged
        ' A tick is committed at once so CellValueChanged sees it.
        If flexChainages.IsCurrentCellDirty Then flexChainages.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    ''' <summary>
    ''' A blank or whitespace-only name is ignored, and an existing file stops the add before
    ''' anything is written.
    ''' </summary>
    Private Sub cmdNew_Click(sender As Object, e As EventArgs) Handles cmdNew.Click
        Dim name As String = Trim(txtNewName.Text)
        If name = "" Then Exit Sub
        If PBFileExists(listPath(name)) Then
            MsgBox("A chainage list with this name already exists", MsgBoxStyle.OkOnly, "Civil Site Design")
            Exit Sub
        End If
        Dim newList As New clsChainageKeyList1(name, listPath(name), vc, roadName, super, False)
        newList.standard.txtdstartchainage = startCh
        newList.standard.txtdEndchainage = endCh
        newList.save("")
        txtNewName.Text = ""
        fillLists()
        ' Selecting the new name runs the selection handler, which loads the just-saved list into
        ' the grid.
        lstChainageLists.SelectedItem = name
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        If lstChainageLists.SelectedIndex < 0 Then Exit Sub
        If MsgBox("Delete chainage list " & lstChainageLists.Text & "?", MsgBoxStyle.YesNo, "Civil Site Design") <> MsgBoxResult.Yes Then Exit Sub
        ' The file goes before the names are refilled, so the deleted name drops out of the list.
        ' current and the grid are cleared so later tick events do nothing.
        IO.File.Delete(listPath(lstChainageLists.Text))
        current = Nothing
        flexChainages.Rows.Clear()
        fillLists()
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class

''' <summary>
''' Shows road and alignment chainage entries as a checklist in DataGridView1, and copies the tick
''' states back onto the entries. The four option controls choose how roads and alignments are
''' ordered in the grid. displayList is rebuilt on each draw so that entry i matches grid row i, and
''' readfromform relies on that to map ticks back to entries. Switching option calls rewrite, which
''' saves the current ticks before redrawing, so ticks carry over between orderings. Update saves
''' the ticks and returns OK. Cancel only returns Cancel, but any earlier option switch has already
''' run readfromform.
''' </summary>
Public Class frmChainageListSelectedUpdate
    Public workRoadList As New List(Of clsChListUpdate)
    Public workALignmentList As List(Of clsChListUpdate)
    ''' <summary>
    ''' Holds the entries in grid row order, so index i always refers to the entry drawn in row i;
    ''' it is replaced on every writetoform.
    ''' </summary>
    Public displayList As List(Of clsChListUpdate)
    ''' <summary>
    ''' Records which option drew the grid: 1 roads only, 2 alignments only, 3 roads then
    ''' alignments, 4 each road followed by its matching alignment.
    ''' </summary>
    Dim writeMethod As Integer
    ''' <summary>
    ''' The roads-only handler is attached here, after the first draw, so a change to that option
    ''' before load does not call rewrite.
    ''' </summary>
    Private Sub frmChainageListSelectedUpdate_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        writetoform()
        AddHandler optRoadsOnly.CheckedChanged, AddressOf optRoadsOnly_CheckedChanged
        Call belvetecTrans.evaluateForm(Me)
    End Sub

    ''' <summary>
    ''' Ticks are read back before DialogResult is set, because setting it closes the dialog.
    ''' </summary>
    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click
        readfromform()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Only the first checked option in the order tested is drawn. If no option is checked,
    ''' displayList ends up empty and the grid keeps its old rows, so a later readfromform changes
    ''' nothing.
    ''' </summary>
    Public Sub writetoform()
        Dim i As Integer
        displayList = New List(Of clsChListUpdate)
        If Me.optRoadsOnly.Checked = True Then
            writeMethod = 1
            'write roads to form
            Dim rowIndex As Integer = -1
            Me.DataGridView1.Rows.Clear()
            For Each rCh In Me.workRoadList
                rowIndex = rowIndex + 1
                ' Called before Rows(rowIndex) is indexed, so that row must exist by the time its
                ' cells are written.
                Call addrowtoflexIfNeeded(rowIndex, DataGridView1)
                Me.displayList.Add(rCh)
                With DataGridView1.Rows(rowIndex)
                    .Cells(0).Value = rCh.displayName
                    If rCh.isChecked = True Then
                        .Cells(1).Value = True
                    Else
                        .Cells(1).Value = False
                    End If

                End With
            Next
            i = Me.DataGridView1.Rows.Count - 1
            ' Moves the current cell to the last row drawn.
            Me.DataGridView1.CurrentCell = Me.DataGridView1.Rows(i).Cells(0)
            Exit Sub

        End If

        If Me.optAlignbmentsOnly.Checked = True Then
            writeMethod = 2
            Dim rowIndex As Integer = -1
            Me.DataGridView1.Rows.Clear()
            For Each rCh In Me.workALignmentList
                rowIndex = rowIndex + 1
                Call addrowtoflexIfNeeded(rowIndex, DataGridView1)
                ' Entries drawn from the alignment list are flagged as alignments and shaded light
                ' blue to tell them apart from roads.
                rCh.isAlignment = True
                Me.displayList.Add(rCh)
                With DataGridView1.Rows(rowIndex)
                    .Cells(0).Value = rCh.displayName
                    If rCh.isChecked = True Then
                        .Cells(1).Value = True
                    Else
                        .Cells(1).Value = False
                    End If
                    .DefaultCellStyle.BackColor = Color.LightBlue
                End With
            Next
            i = Me.DataGridView1.Rows.Count - 1
            Me.DataGridView1.CurrentCell = Me.DataGridView1.Rows(i).Cells(0)
            Exit Sub

        End If

        ' Draws all roads first, then all alignments, in their list orders.
        If Me.optRoadFollowedByAlign.Checked = True Then
            writeMethod = 3
            'write roads to form
            Dim rowIndex As Integer = -1
            Me.DataGridView1.Rows.Clear()
            For Each rCh In Me.workRoadList
                rowIndex = rowIndex + 1
                Call addrowtoflexIfNeeded(rowIndex, DataGridView1)
                Me.displayList.Add(rCh)
                With DataGridView1.Rows(rowIndex)
                    .Cells(0).Value = rCh.displayName
                    If rCh.isChecked = True Then
                        .Cells(1).Value = True
                    Else
                        .Cells(1).Value = False
                    End If

                End With
            Next
            For Each aCh In Me.workALignmentList
                rowIndex = rowIndex + 1
                Call addrowtoflexIfNeeded(rowIndex, DataGridView1)
                aCh.isAlignment = True
                Me.displayList.Add(aCh)
                With DataGridView1.Rows(rowIndex)
                    .Cells(0).Value = aCh.displayName
                    If aCh.isChecked = True Then
                        .Cells(1).Value = True
                    Else
                        .Cells(1).Value = False
                    End If
                    .DefaultCellStyle.BackColor = Color.LightBlue
                End With

            Next
            i = Me.DataGridView1.Rows.Count - 1
            Me.DataGridView1.CurrentCell = Me.DataGridView1.Rows(i).Cells(0)
            Exit Sub

        End If

        ' Each alignment's displayedWithRoad is cleared first, so an alignment placed under a road
        ' in an earlier draw is not skipped now.
        If Me.optRoadAlignment.Checked = True Then
            writeMethod = 4
            Dim rowIndex As Integer = -1
            Me.DataGridView1.Rows.Clear()
            For Each al In Me.workALignmentList
                al.displayedWithRoad = False
            Next
            For Each rCh In Me.workRoadList
                rowIndex = rowIndex + 1
                Call addrowtoflexIfNeeded(rowIndex, DataGridView1)
                Me.displayList.Add(rCh)

                With DataGridView1.Rows(rowIndex)
                    .Cells(0).Value = rCh.displayName
                    If rCh.isChecked = True Then
                        .Cells(1).Value = True
                    Else
                        .Cells(1).Value = False
                    End If
                End With
                ' An alignment is placed under the first road whose matchingAlignmentID equals its
                ' IDNumber, and never again. For example, roads R1 and R2 both matching 7, with
                ' alignments A7 and A9, give the rows R1, A7, R2, A9.
                For Each aCh In Me.workALignmentList
                    If aCh.displayedWithRoad = False Then
                        If aCh.IDNumber = rCh.matchingAlignmentID Then
                            rowIndex = rowIndex + 1
                            Call addrowtoflexIfNeeded(rowIndex, DataGridView1)
                            aCh.displayedWithRoad = True
                            Me.displayList.Add(aCh)
                            With DataGridView1.Rows(rowIndex)
                                .Cells(0).Value = aCh.displayName
                                If aCh.isChecked = True Then
                                    .Cells(1).Value = True
                                Else
                                    .Cells(1).Value = False
                                End If
                                .DefaultCellStyle.BackColor = Color.LightBlue
                            End With
                        End If
                    End If
                Next
            Next
            ' Alignments that matched no road are appended after all the roads, so every alignment
            ' still gets a row.
            For Each aCh In Me.workALignmentList
                If aCh.displayedWithRoad = False Then
                    rowIndex = rowIndex + 1
                    Call addrowtoflexIfNeeded(rowIndex, DataGridView1)
                    Me.displayList.Add(aCh)
                    With DataGridView1.Rows(rowIndex)
                        .Cells(0).Value = aCh.displayName
                        If aCh.isChecked = True Then
                            .Cells(1).Value = True
                        Else
                            .Cells(1).Value = False
                        End If
                        .DefaultCellStyle.BackColor = Color.LightBlue
                    End With
                End If
            Next
            i = Me.DataGridView1.Rows.Count - 1
            Me.DataGridView1.CurrentCell = Me.DataGridView1.Rows(i).Cells(0)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Depends on displayList and the grid rows being in the same order, which holds as long as the
    ''' grid is only filled by writetoform.
    ''' </summary>
    Public Sub readfromform()
        For i = 0 To Me.displayList.Count - 1
            ' Each entry is cleared first and set only when its cell converts to True. An empty
            ' cell gives False, and a value that fails to convert is caught, so the entry stays
            ' unticked.
            Me.displayList(i).isChecked = False
            Try
                If CBool(DataGridView1.Rows(i).Cells(1).Value) Then
                    displayList(i).isChecked = True
                End If
            Catch ex As Exception

            End Try
        Next
    End Sub

    Private Sub optRoadsOnly_CheckedChanged(sender As Object, e As EventArgs)
        ' The test limits the redraw to the option that became checked, so clearing an option does
        ' not redraw.
        If Me.optRoadsOnly.Checked = True Then
            rewrite()
        End If
    End Sub

    Private Sub optAlignbmentsOnly_CheckedChanged(sender As Object, e As EventArgs) Handles optAlignbmentsOnly.CheckedChanged
        If Me.optAlignbmentsOnly.Checked = True Then
            rewrite()
        End If
    End Sub

    Private Sub optRoadFollowedByAlign_CheckedChanged(sender As Object, e As EventArgs) Handles optRoadFollowedByAlign.CheckedChanged
        If Me.optRoadFollowedByAlign.Checked = True Then
            rewrite()
        End If
    End Sub

    Private Sub optRoadAlignment_CheckedChanged(sender As Object, e As EventArgs) Handles optRoadAlignment.CheckedChanged
        If Me.optRoadAlignment.Checked = True Then
            rewrite()
        End If
    End Sub
    ''' <summary>
    ''' Reading must come before writing, because writetoform rebuilds the grid and displayList, and
    ''' any ticks not yet saved would be lost.
    ''' </summary>
    Public Sub rewrite()
        readfromform()
        writetoform()
    End Sub

End Class

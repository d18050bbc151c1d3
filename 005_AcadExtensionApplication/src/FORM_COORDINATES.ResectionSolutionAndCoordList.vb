' Solves a free-station resection and drives the coordinate grids of this form. The resection
' button handler fits a two-dimensional similarity transform from each point's local coordinates
' to its global ones and shows the station position, height and scale. Those values are held in
' form fields until the accept handler writes them into the matching station record and grid row.
' Other handlers toggle selection marks in list_coords, take a code from a description and
' highlight every row containing it, redraw the plot, and keep column widths proportional to grid
' width. Option Compare Text makes the string equality tests and InStr searches below
' case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports CSDUserInterfaceTools
Imports Teigha.Runtime
Imports Bricscad.EditorInput
Imports Bricscad.DatabaseServices
Imports Bricscad.Runtime
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Partial Public Class FORM_COORDINATES
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Station solution shared between the solve and accept handlers: newx and newy are the global
    ''' position of the local origin, newz the mean height and sf the fitted scale. They stay zero
    ''' until a solve runs.
    ''' </summary>
    Dim newz As Double
    Dim newx As Double
    Dim newy As Double
    Dim sf As Double
    ''' <summary>
    ''' Acts as both solve and cancel: after a successful solve the caption becomes "Cancel", so the
    ''' next click closes the panel instead of solving again.
    ''' </summary>
    Private Sub cb_cancelresection_Click(eventSender As Object, eventArgs As EventArgs) Handles cb_resectioncancel.Click

        resectionbox.Visible = False

        ' Any runtime error from here on, including UBound on an unset rpt, jumps to skipit.
        On Error GoTo skipit
        If cb_resectioncancel.Text = "Cancel" Then
            resectionbox.Visible = False
            Options.Visible = True
            ADDSURVEY.Visible = False
            Options.Top = topofeditboxes
            Options.Left = OPTIONSLEFT
            listrecords.Enabled = True
            listrecords.Focus()
            resection_active = False
            listrecordsCellMouseClick()
            Exit Sub
        End If



        Options.Visible = False
        ' p is the upper bound, so the point count is p + 1, and every average below divides by
        ' that.
        Dim p As Integer = UBound(rpt)
        Dim c As Integer
        Dim datax(p) As Double
        Dim datay(p) As Double
        Dim datar(p) As Double
        Dim datas(p) As Double
        Dim sumx As Double = 0
        Dim sumy As Double = 0
        Dim suml As Double = 0
        Dim sumr As Double = 0
        newz = 0
        ' Accumulates centroids of the global (x, y) and local (xlocal, ylocal) positions; the
        ' height sum adds rlocal to z for each point, so newz becomes the mean of z + rlocal.
        For c = 0 To p
            sumx = sumx + rpt(c).x
            sumy = sumy + rpt(c).y
            suml = suml + rpt(c).xlocal
            sumr = sumr + rpt(c).ylocal
            newz = newz + rpt(c).z + rpt(c).rlocal

        Next
        sumx = sumx / (1 + p)
        sumy = sumy / (1 + p)
        newz = newz / (1 + p)
        suml = suml / (1 + p)
        sumr = sumr / (1 + p)
        'Compute differences and set up design matrix.
        For c = 0 To p
            ' Reduces every point to its centroid so that rotation and scale can be solved apart
            ' from translation.
            datax(c) = rpt(c).xlocal - suml
            datay(c) = rpt(c).ylocal - sumr
            datar(c) = rpt(c).x - sumx
            datas(c) = rpt(c).y - sumy
        Next
        Dim A As Double
        Dim B As Double
        Dim actSinB As Double
        Dim actCosB As Double
        A = (0)
        B = (0)
        actSinB = (0)
        'Form summations.
        For c = 0 To p

            ' A sums dot products and actSinB sums cross products of local and global offsets,
            ' while B sums squared local lengths; A/B and actSinB/B are then the least-squares
            ' scale times the cos and sin of the rotation. Example: local (10,0),(0,10) to global
            ' (110,200),(100,210) gives offsets ±(5,-5) in both systems, so A = 100, B = 100 and
            ' actSinB = 0, giving a cos term of 1 and a sin term of 0.
            A = A + datar(c) * datax(c) + datas(c) * datay(c)
            B = B + datax(c) * datax(c) + datay(c) * datay(c)

            actSinB = actSinB + datax(c) * datas(c) - datay(c) * datar(c)
        Next c

        'Compute scaled cos and sin of the rotation.
        If B = 0 Then GoTo skipit
        actCosB = A / B
        ' With one point, or local points that all coincide, B is zero and these Double divisions
        ' would give NaN rather than raising an error, so that case goes to skipit first.
        actSinB = actSinB / B

        'Compute translation parameters.

        newx = (sumx - actCosB * suml + actSinB * sumr)
        ' Maps the local origin through the fitted transform X = a·x − b·y + tx, Y = b·x + a·y +
        ' ty, where a and b are the cos and sin terms; in the example newx = 105 − 1·5 + 0 = 100
        ' and newy = 205 − 5 − 0 = 200.
        newy = (sumy - actCosB * sumr - actSinB * suml)
        ' The magnitude of the scaled cos and sin recovers the scale itself; the example gives sf
        ' = 1.
        sf = Math.Sqrt(actCosB * actCosB + actSinB * actSinB)
        If debugging Then MsgBox("4")
        resectionbox.Visible = True
        lab_stationnum.Text = freestationnum
        lab_stationnum.Visible = True
        ' Easting shows at least four and up to seven decimals, while northing, height and scale
        ' show three.
        Lab_e.Text = Format(newx, "0.0000###")
        lab_stationnum.Visible = True
        Lab_e.Visible = True
        Lab_n.Visible = True
        Lab_z.Visible = True
        Lab_sf.Visible = True
        If debugging Then MsgBox("5")
        Lab_n.Text = Format(newy, "0.000")
        Lab_z.Text = Format(newz, "0.000")
        Lab_sf.Text = Format(sf, "0.000")
        ' The accept button only becomes visible here, once a solution has been stored in the
        ' fields.
        cmd_acceptresection.Visible = True
        cb_resectioncancel.Text = "Cancel"
        If debugging Then MsgBox("6")
        Exit Sub

' Reached on a runtime error or when B is 0; restores the options panel without showing a result,
' and any error in the final refresh call is ignored.
skipit:
        resectionbox.Visible = False
        Options.Visible = True
        ADDSURVEY.Visible = False
        Options.Top = topofeditboxes
        Options.Left = OPTIONSLEFT
        listrecords.Enabled = True
        listrecords.Focus()
        resection_active = False
        On Error Resume Next
        listrecordsCellMouseClick()


    End Sub
    Private Sub cmd_accept_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_acceptresection.Click
        hascontrol = False
        For I = 0 To UBound(surveyrec, 2)
            If surveyrec(0, I) = "Coord" Then
                If surveyrec(1, I) = freestationnum Then
                    surveyrec(2, I) = CStr(newx)
                    surveyrec(3, I) = CStr(newy)
                    surveyrec(4, I) = CStr(newz)
                    With FORM_COORDS1.listrecords
                        .Item(1, I).Value = "PN " & surveyrec(1, I)
                        .Item(2, I).Value = Format(Val(surveyrec(2, I)), "0.000")
                        .Item(3, I).Value = Format(Val(surveyrec(3, I)), "0.000")
                        .Item(4, I).Value = Format(Val(surveyrec(4, I)), "0.000")
                        .Item(6, I).Value = surveyrec(6, I)
                    End With
                    Me.hascontrol = True
                    Exit For
                End If
            End If
        Next
        resectionbox.Visible = False
        resection_active = False

        Options.Visible = True
        ADDSURVEY.Visible = False
        Options.Top = topofeditboxes
        Options.Left = OPTIONSLEFT
        listrecords.Enabled = True
        listrecords.Focus()
        listrecordsCellMouseClick()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Toggles the mark in column 0: "X" becomes "/", and anything else, including an empty cell,
    ''' becomes "X".
    ''' </summary>
    Private Sub TriggerCheckbox(ByRef iRow As Integer, ByRef iCol As Integer)
        'Inverts the state of the cell value.
        If list_coords.Item(0, iRow).Value = "X" Then
            list_coords.Item(0, iRow).Value = "/"
        Else
            list_coords.Item(0, iRow).Value = "X"

        End If
    End Sub
    Private Sub list_coords_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles list_coords.Resize
        Try
            ' Skips layout when coordin_reduced_pts has upper bound 0, or when it is unset, in
            ' which case UBound raises and the Catch exits.
            If UBound(coordin_reduced_pts) = 0 Then Exit Sub
        Catch
            Exit Sub
        End Try
        Dim t As Integer = list_coords.Width

        With list_coords
            .ColumnHeadersVisible = False
            .RowHeadersVisible = True
            .AllowUserToOrderColumns = False
            .RowHeadersWidth = 20
            .ColumnCount = 7
            .AllowUserToResizeColumns = True

            ' Widths are shares of a 750-unit layout that total 705, so the columns fill about 94%
            ' of the grid; a 1500-pixel grid gives column 0 a width of 40 and column 6 a width of
            ' 560.
            .Columns(0).Width = CInt(t * 20 / 750)
            .Columns(1).Width = CInt(t * 60 / 750)
            .Columns(2).Width = CInt(t * 5 / 750)
            .Columns(3).Width = CInt(t * 120 / 750)
            .Columns(4).Width = CInt(t * 120 / 750)
            .Columns(5).Width = CInt(t * 100 / 750)
            .Columns(6).Width = CInt(t * 280 / 750)
        End With
    End Sub
    Private Sub list_coords_rowheadermouseclick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles list_coords.RowHeaderMouseClick
        ' Takes the first space-separated word of the row's description and cuts it before the
        ' first dot, so "TREE.2 oak" gives "TREE"; a dot in first position is kept.
        ' codetosearchfor is later read by highlight_coords.
        Dim segno As Integer = list_coords.CurrentCell.RowIndex
        codetosearchfor = CStr(list_coords.Item(6, segno).Value)
        codearray = Split(codetosearchfor, " ")
        codetosearchfor = codearray(0)
        segno = InStr(codetosearchfor, ".")
        If segno > 1 Then codetosearchfor = (Mid(codetosearchfor, 1, segno - 1))

        ' With several rows selected, every row except the anchor in lastoneselected is toggled,
        ' so the anchor keeps the state its own earlier click gave it.
        If list_coords.SelectedRows.Count > 1 Then
            For segno = 0 To list_coords.SelectedRows.Count - 1
                If list_coords.SelectedRows(segno).Index = lastoneselected Then

                Else
                    TriggerCheckbox(list_coords.SelectedRows(segno).Index, 1)
                End If


            Next
        Else
            ' A single-row click becomes the anchor for later multi-row clicks.
            lastoneselected = list_coords.CurrentCell.RowIndex
            TriggerCheckbox(list_coords.CurrentCell.RowIndex, list_coords.CurrentCell.ColumnIndex)

        End If

    End Sub
    Private Sub list_coords_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles list_coords.CellContentClick
        codetosearchfor = CStr(list_coords.Item(6, list_coords.CurrentCell.RowIndex).Value)
        codearray = Split(codetosearchfor, " ")
        codetosearchfor = codearray(0)
        Dim segno As Integer = InStr(codetosearchfor, ".")
        If segno > 1 Then codetosearchfor = (Mid(codetosearchfor, 1, segno - 1))


        ' Only selected cells in the mark column count: a row is toggled once per such cell, the
        ' anchor row is left alone, and the anchor then moves to the current row.
        If list_coords.SelectedCells.Count > 1 Then
            For segno = 0 To list_coords.SelectedCells.Count - 1
                If list_coords.SelectedCells.Item(segno).OwningColumn.Index = 0 Then
                    If list_coords.SelectedCells.Item(segno).OwningRow.Index = lastoneselected Then

                    Else
                        TriggerCheckbox(list_coords.SelectedCells.Item(segno).OwningRow.Index, 1)
                    End If
                End If

            Next
        Else
            TriggerCheckbox(list_coords.CurrentCell.RowIndex, 1)

        End If

        lastoneselected = list_coords.CurrentCell.RowIndex
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Flips the case of every description in both the point array and column 6. The caption is
        ' set inside the loop, so it only changes when there is at least one point.
        If Button1.Text = "CODE UP" Then
            For I = 0 To UBound(coordin_reduced_pts)
                coordin_reduced_pts(I).Rawdescription = (UCase(coordin_reduced_pts(I).Rawdescription))
                list_coords.Item(6, I).Value = coordin_reduced_pts(I).Rawdescription
                Button1.Text = "code lower"

            Next
        Else
            For I = 0 To UBound(coordin_reduced_pts)
                coordin_reduced_pts(I).Rawdescription = (LCase(coordin_reduced_pts(I).Rawdescription))
                list_coords.Item(6, I).Value = coordin_reduced_pts(I).Rawdescription
                Button1.Text = "CODE UP"
            Next
        End If
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Only sets the shared flag; this handler does no zooming itself.
        zoomwindowactive = True


    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' The caption names the mode the next click switches to, and both branches redraw the plot
        ' with the new setting.
        If showcodes = True Then
            Button3.Text = "Show Codes"
            showcodes = False

            Call drawvectorstoscreen(0.0F, 0)

            Exit Sub
        End If
        Button3.Text = "Show Pt Numbers"
        showcodes = True

        Call drawvectorstoscreen(0.0F, 0)


    End Sub
    Private Sub tb_scalefactor_TextChanged(sender As Object, e As EventArgs) Handles tb_scalefactor.TextChanged
        ' Val reads the leading number, so text without one gives a scale factor of 0.
        scalefactor = Val(tb_scalefactor.Text)
    End Sub

    Private Sub listrecords_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles listrecords.CellContentClick
        Call listrecordsCellMouseClick()
    End Sub
    Private Sub picture1_mouseclick(sender As Object, e As MouseEventArgs) Handles Picture1.MouseClick
        Dim testcharacter1 As Integer = 0
        If e.Button = MouseButtons.Right Then
            ' Takes the text after the first " - " in the point label, then its first comma field
            ' and first word, so "12 - TREE 3, 100.0" gives "TREE". Without " - ", InStr returns 0
            ' and Mid drops only the first two characters. Unlike the grid handlers, no dot
            ' truncation is applied.
            testcharacter1 = InStr(Label_pointdata.Text, " - ")
            codetosearchfor = Mid(Label_pointdata.Text, testcharacter1 + 3)

            Dim xmlstr() As String
            xmlstr = Split(codetosearchfor, ",")
            xmlstr = Split(xmlstr(0), " ")
            codetosearchfor = xmlstr(0)
            highlightcodes = True
            highlight_coords()
        End If

    End Sub
    Sub highlight_coords()

        ' The white foreground is the on-state that Coords_findsame_Click tests.
        Coords_findsame.ForeColor = Color.White
        Coords_findsame.BackColor = Color.Red
        highlightcodes = True

        Dim row As Integer
        For row = 0 To list_coords.RowCount - 1
            ' This is a substring match, case-insensitive under Option Compare Text. An empty
            ' codetosearchfor matches at position 1, so every row is highlighted.
            If InStr(list_coords.Item(6, row).Value, codetosearchfor) Then
                For ic = 0 To 6
                    list_coords.Item(ic, row).Style.BackColor = Color.Red
                    list_coords.Item(ic, row).Style.ForeColor = Color.White
                Next
            Else
                For ic = 0 To 6
                    list_coords.Item(ic, row).Style.BackColor = SystemColors.Control
                    list_coords.Item(ic, row).Style.ForeColor = SystemColors.ControlText
                Next
            End If
        Next

        Call drawvectorstoscreen(0.0F, 0)


    End Sub

    Private Sub Coords_findsame_Click(sender As Object, e As EventArgs) Handles Coords_findsame.Click

        ' A white foreground means highlighting is on, so it is cleared from every row and the
        ' plot is redrawn; otherwise the highlight is re-run with the last chosen code.
        If Coords_findsame.ForeColor = Color.White Then
            highlightcodes = False
            Coords_findsame.ForeColor = SystemColors.ControlText
            Coords_findsame.BackColor = SystemColors.Control

            For I = 0 To list_coords.RowCount - 1

                For ic = 0 To 6
                    list_coords.Item(ic, I).Style.BackColor = SystemColors.Control
                    list_coords.Item(ic, I).Style.ForeColor = SystemColors.ControlText
                Next
            Next

            Call drawvectorstoscreen(0.0F, 0)
        Else
            highlightcodes = True
            highlight_coords()
        End If
    End Sub

    Private Sub bs_op_TextChanged(sender As Object, e As EventArgs) Handles bs_op.TextChanged

    End Sub

    Private Sub MenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub

    Private Sub LeicaCodeFixToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LeicaCodeFixToolStripMenuItem.Click
        ' Runs over records 0 to recordindex inclusive, with the bound captured before the loop.
        ' recordnum is shared state, so it is reset to 0 afterwards.
        Dim R As Integer = recordindex
        recordnum = 0

        Do Until recordnum > R

            surveyrec(6, recordnum) = fix_leica_codes(surveyrec(6, recordnum))
            Call createlistrecord((recordnum))
            recordnum = recordnum + 1
        Loop
        listrecords.Refresh()
        recordnum = 0


    End Sub

    ''' <summary>
    ''' Fires on a double-click of the form itself and opens a browser window through late-bound
    ''' COM, which Option Strict Off allows.
    ''' </summary>
    Private Sub titlebar_Click(sender As Object, e As EventArgs) Handles Me.DoubleClick
        Dim o As Object
        o = CreateObject("InternetExplorer.Application")
        o.Navigate("www.vendor.example")
        o.Visible = True
    End Sub

    Private Sub List_error_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub list_error_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles list_error.CellContentDoubleClick
        Dim currow As DataGridViewRow
        currow = list_error.CurrentRow
        Dim testit As String = CStr(currow.Cells(0).Value)
        ' Column 0 holds a record index. Empty, non-numeric or zero values stop here, and negative
        ' ones pass Val but fail the next test.
        If Val(testit) = 0 Then Exit Sub

        If CDbl(testit) > 0 Then
            TabControl1.SelectedIndex = 0
            ' The value is used directly as a listrecords row index after switching to the first
            ' tab; CInt rounds fractions, so "3.6" selects row 4.
            listrecords.Rows(CInt(testit)).Selected = True
            listrecords.FirstDisplayedScrollingRowIndex = CInt(testit)
        End If

    End Sub

    Private Sub TraverseAdjustmentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TraverseAdjustmentToolStripMenuItem.Click
        ' Disables this form while the adjustment dialog runs modally in the host. Finally
        ' re-enables it even if the dialog throws, and Using disposes the dialog.
        Me.Enabled = False
        Try
            Using myform5 As New Form_traverse_adjustment
                Application.ShowModalDialog(myform5)
            End Using
        Finally
            Me.Enabled = True
        End Try
    End Sub

    Private Sub FORM_COORDINATES_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        resize_raw_data()
    End Sub
    Private Sub resize_raw_data()
        Try

            ' Width is read from the FORM_COORDS1 instance but applied to this form's grid, using
            ' the same 705/750 shares as list_coords_Resize.
            Dim t As Integer = FORM_COORDS1.list_coords.Width

            With list_coords
                .Columns(0).Width = CInt(t * 20 / 750)
                .Columns(1).Width = CInt(t * 60 / 750)
                .Columns(2).Width = CInt(t * 5 / 750)
                .Columns(3).Width = CInt(t * 120 / 750)
                .Columns(4).Width = CInt(t * 120 / 750)
                .Columns(5).Width = CInt(t * 100 / 750)
                .Columns(6).Width = CInt(t * 280 / 750)
            End With

            With listrecords
                ' listrecords columns take 8%, then five at 10%, then 36%, for 94% of the width.
                ' Any error, such as the grid having fewer than seven columns, is swallowed by the
                ' empty Catch.
                .Columns(0).Width = Convert.ToInt32(listrecords.Width * 0.08)
                For I = 1 To 5

                    .Columns(I).Width = Convert.ToInt32(listrecords.Width * 0.1)
                Next
                .Columns(6).Width = Convert.ToInt32(listrecords.Width * 0.36)
            End With
        Catch
        End Try
    End Sub

    Private Sub FORM_COORDINATES_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        ' Resize fires repeatedly during a drag, while ResizeEnd fires once when it finishes, and
        ' only then is get_currentsizes called.
        get_currentsizes()

    End Sub
End Class

' Drives the record editing panel of the coordinates form, where the survey is held in surveyrec
' as seven fields per record with the record type in field 0, SA_POINTS.recordnum marking the
' current record and recordindex the last one. Each add button hides the other input frames, shows
' its own, sets addingnewpoint and prefills the inputs by scanning back from the current record
' for the nearest record of the matching type. getcontroldatacsv fills xcontrol_pts and num_xctl
' from a comma-separated file, and embedxcontrol merges those points into control_pts and the
' Coord records, then empties them again. Other handlers export the records by extension, write
' the misclose list, toggle highlighting and resize the tabs, usually re-running REDUCE_RW5.
' Option Compare Text makes every string comparison here, including the record-type checks and
' Select Case, ignore case.
Option Compare Text

Partial Public Class FORM_COORDINATES
    Inherits System.Windows.Forms.Form


    Private Sub CMD_save_COORDS_Click(sender As Object, e As EventArgs) Handles CMD_save_COORDS.Click
        Try
            Dim misclosesfilename As String
            Dim outputline As String
            Dim lineout As DataGridViewRow
            ' Scans from the end for the last dot so only the extension is swapped, e.g.
            ' "survey.rw5" is suggested as "survey_Miscloses.txt"; with no dot the dialog keeps
            ' whatever name it already had.
            For I = Len(datafilename) To 1 Step -1
                If Mid(datafilename, I, 1) = "." Then
                    cd_saveasrw5Save.FileName = Mid(datafilename, 1, I - 1) & "_Miscloses.txt"
                    Exit For
                End If
            Next I
            cd_saveasrw5Save.Title = "Misclose File"
            cd_saveasrw5Save.Filter = "TXT|*.TXT"
            If cd_saveasrw5Save.ShowDialog() <> DialogResult.OK Then Exit Sub
            misclosesfilename = cd_saveasrw5Save.FileName

            'save the miscloses as text
            FileOpen(3, misclosesfilename, OpenMode.Output)
            For Each lineout In list_error.Rows
                ' Only the second column of each misclose row is written, one row per text line.
                outputline = lineout.Cells.Item(1).Value.ToString
                PrintLine(3, outputline)
            Next
            FileClose(3)
            ' UseShellExecute opens the saved text file in the program associated with .txt, which
            ' lets the user see the result at once.
            Dim psi As New ProcessStartInfo
            psi.FileName = misclosesfilename
            psi.UseShellExecute = True
            Process.Start(psi)
        Catch ex As Exception
            FileClose(3)
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Only shows a message box reading "Show:"; it changes no state.
    ''' </summary>
    Public Sub init()
        MsgBox("Show:")
    End Sub

    Private Sub addazimuth_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles addazimuth.Click

        'adds a new azimuth
        '1. reveals add frame
        Frame_ss.Visible = False
        Frame_th.Visible = False
        Frame_note.Visible = False
        Frame_occpt.Visible = False
        addingnewpoint = True
        Frame_bs.Visible = True
        Frame_bs.Top = topofeditboxes
        Frame_bs.Left = leftofboxes

        ' Zeros are the defaults used when no earlier Orient or Coord record is found.
        bs_op.Text = "0"
        bs_bs.Text = "0"
        bs_calc.Text = "0"
        bs_set.Text = "0"
        ' The search starts at the current record, not the last one, so the values come from the
        ' orientation in force at that point in the file.
        For I = SA_POINTS.recordnum To 0 Step -1
            If surveyrec(0, I) = "Orient" Then
                bs_op.Text = surveyrec(1, I)
                bs_bs.Text = surveyrec(2, I)
                bs_calc.Text = surveyrec(3, I)
                bs_set.Text = surveyrec(4, I)
                Exit For
            End If
        Next I
        If I < 0 Then
            For I = SA_POINTS.recordnum To 0 Step -1
                If surveyrec(0, I) = "Coord" Then
                    bs_op.Text = surveyrec(1, I)
                    Exit For
                End If
            Next I

        End If

        bs_op.Focus()
    End Sub


    Private Sub addheights_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles addheights.Click

        'adds a new set of heights
        '1. reveals add frame
        Frame_ss.Visible = False
        Frame_bs.Visible = False
        Frame_note.Visible = False
        Frame_occpt.Visible = False
        addingnewpoint = True
        Frame_th.Visible = True
        Frame_th.Top = topofeditboxes
        Frame_th.Left = leftofboxes

        ' Both heights default to "0.0" and are replaced by the latest HT record at or before the
        ' current one, field 1 being the instrument height and field 2 the target height.
        TH_HEIGHT.Text = "0.0"
        IH_height.Text = TH_HEIGHT.Text
        For I = SA_POINTS.recordnum To 0 Step -1
            If surveyrec(0, I) = "HT" Then
                TH_HEIGHT.Text = surveyrec(2, I)
                IH_height.Text = surveyrec(1, I)
                Exit For
            End If
        Next I

        TH_HEIGHT.Focus()

    End Sub


    Private Sub addnote_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles addnote.Click

        'adds a new note
        '1. reveals add frame
        Frame_ss.Visible = False
        Frame_bs.Visible = False
        Frame_th.Visible = False
        Frame_note.Visible = True
        Frame_occpt.Visible = False
        Frame_note.Top = topofeditboxes
        Frame_note.Left = leftofboxes
        addingnewpoint = True


        ' The note starts with the current date and time and " : ", and the caret is put at its
        ' end so typing appends the note text.
        note_note.Text = Today & " " & TimeOfDay & " : "

        note_note.SelectionStart = Len(note_note.Text)
        note_note.Focus()

    End Sub


    Private Sub addpoint_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles addpoint.Click

        'adds a new point
        '1. reveals add frame
        Frame_ss.Visible = False
        Frame_bs.Visible = False
        Frame_th.Visible = False
        Frame_note.Visible = False
        addingnewpoint = True
        Frame_occpt.Visible = True
        Frame_occpt.Top = topofeditboxes
        Frame_occpt.Left = leftofboxes
        ' Unlike the other add handlers, only the current record is checked; fields 1 to 4 and 6
        ' are copied when it is a Coord record, otherwise every input is blanked.
        If surveyrec(0, SA_POINTS.recordnum) = "Coord" Then
            TextBox_op_ptnum.Text = surveyrec(1, SA_POINTS.recordnum)
            TextBox_op_east.Text = surveyrec(2, SA_POINTS.recordnum)
            TextBox_op_north.Text = surveyrec(3, SA_POINTS.recordnum)
            TextBox_op_rl.Text = surveyrec(4, SA_POINTS.recordnum)
            TextBox_op_code.Text = surveyrec(6, SA_POINTS.recordnum)
        Else
            TextBox_op_ptnum.Text = ""
            TextBox_op_east.Text = ""
            TextBox_op_north.Text = ""
            TextBox_op_rl.Text = ""
            TextBox_op_code.Text = ""
        End If

        TextBox_op_east.Focus()

    End Sub


    Private Sub ADDSHOT_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles addshot.Click

        'adds new shot button
        '1.form an setup
        Frame_bs.Visible = False
        Frame_th.Visible = False
        Frame_note.Visible = False
        Frame_occpt.Visible = False
        Frame_ss.Visible = True
        Frame_ss.Top = topofeditboxes
        Frame_ss.Left = leftofboxes
        addingnewpoint = True

        ' The next point number is field 2 plus one, e.g. "105" becomes "106"; the "######" format
        ' gives no leading zeros.
        If surveyrec(0, SA_POINTS.recordnum) = "Shot" Then

            ss_occpt.Text = "Station " & surveyrec(1, SA_POINTS.recordnum)
            ss_ptnum.Text = Format(Val(surveyrec(2, SA_POINTS.recordnum)) + 1, "######")
            ss_code.Text = surveyrec(6, SA_POINTS.recordnum)

        Else
            ' Without a Shot at the current record, the nearest earlier Shot, Coord or Orient
            ' record supplies the station, number and code.
            For I = SA_POINTS.recordnum To 0 Step -1
                Select Case surveyrec(0, I)
                    Case "Shot", "Coord", "Orient"
                        ss_occpt.Text = "Station " & surveyrec(1, I)
                        ss_ptnum.Text = Format(Val(surveyrec(2, I)) + 1, "######")
                        ss_code.Text = surveyrec(6, I)
                        I = -1
                End Select
            Next I

        End If
        ss_dist.Text = ""
        ss_brg.Text = ""
        ss_vert.Text = ""
        ss_ptnum.Focus()

    End Sub

    Private Sub canceladd_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles canceladd.Click

        'cancels add survey data
        Options.Visible = True
        ADDSURVEY.Visible = False
        Options.Top = topofeditboxes
        Options.Left = OPTIONSLEFT
        listrecords.Enabled = True
        listrecords.Focus()
        ' Re-running the cell click handler restores the edit state of the selected row after the
        ' add panel closes.
        listrecordsCellMouseClick()
    End Sub

    Private Sub cb_pc_accept_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cb_pc_accept.Click
        Dim j As Integer
        '1. ACCEPTS PRISM height
        If addingnewpoint Then
            recordindex = recordindex + 1
            ReDim Preserve surveyrec(6, recordindex)
            listrecords.RowCount = recordindex + 1
            ' After the increment this is true only when the current record was the last, so the
            ' PC record is simply appended.
            If SA_POINTS.recordnum + 1 = recordindex Then
                surveyrec(0, recordindex) = "PC"
                surveyrec(1, recordindex) = tb_prismcorrection.Text
                createlistrecord(recordindex)
                SA_POINTS.recordnum = recordindex
            Else
                ' Records after the current one move down one row, copied from the end so nothing
                ' is overwritten before it is copied; e.g. with records 0 to 9 and current 4, rows
                ' 9 to 5 go to 10 to 6 and the new PC record lands in 5.
                For I = recordindex To SA_POINTS.recordnum + 2 Step -1
                    For j = 0 To 6
                        surveyrec(j, I) = surveyrec(j, I - 1)
                    Next
                    createlistrecord(I)
                Next
                ' The inserted PC record becomes the current record, so the selection set below
                ' follows it.
                SA_POINTS.recordnum = SA_POINTS.recordnum + 1
                surveyrec(0, SA_POINTS.recordnum) = "PC"
                surveyrec(1, SA_POINTS.recordnum) = tb_prismcorrection.Text
                createlistrecord(SA_POINTS.recordnum)
                listrecords.Refresh()
            End If
        Else
            surveyrec(1, SA_POINTS.recordnum) = tb_prismcorrection.Text
            createlistrecord(SA_POINTS.recordnum)
        End If


        instheightaltered = False
        '.1 hides fr_prismcorr
        fr_prismcorr.Visible = False
        Options.Visible = True
        ADDSURVEY.Visible = False
        Options.Top = topofeditboxes
        Options.Left = OPTIONSLEFT
        listrecords.Enabled = True
        listrecords.Rows(SA_POINTS.recordnum).Selected = True
        listrecords.Focus()
        listrecordsCellMouseClick()
    End Sub
    Private Sub cb_pc_cancel_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cb_pc_cancel.Click
        'cancels prism correction
        fr_prismcorr.Visible = False
        Options.Visible = True
        ADDSURVEY.Visible = False
        Options.Top = topofeditboxes
        Options.Left = OPTIONSLEFT
        listrecords.Enabled = True
        listrecords.Focus()
        listrecordsCellMouseClick()

    End Sub

    Private Sub cb_prismcont_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cb_prismcont.Click

        '1. hides add survey frame
        Frame_ss.Visible = False
        Frame_bs.Visible = False
        Frame_note.Visible = False
        Frame_occpt.Visible = False
        addingnewpoint = True

        '2. shows prism correction
        fr_prismcorr.Visible = True
        fr_prismcorr.Top = topofeditboxes
        fr_prismcorr.Left = leftofboxes

        ' The stored prismcorrection value is the default, replaced by the value of the nearest PC
        ' record at or before the current record.
        tb_prismcorrection.Text = Format(prismcorrection, "")
        For I = SA_POINTS.recordnum To 0 Step -1
            If surveyrec(0, I) = "PC" Then
                tb_prismcorrection.Text = surveyrec(1, I)
                Exit For
            End If
        Next I

        tb_prismcorrection.Focus()
    End Sub

    Sub cmd_collate_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmd_collate.Click
    End Sub

    Sub CMD_DIFFERENT_FILE_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMD_DIFFERENT_FILE.Click
        Me.Hide()
        ' COMMANDLINE is cleared before stringer_connect_start runs.
        COMMANDLINE = ""
        stringer_connect_start()
    End Sub
    Public Sub embedxcontrol()
        On Error GoTo err_Renamed
        Dim recordline As Integer
        Dim replacedxcont As Boolean
        Dim controlpointnum As Integer
        Dim k As Integer
        Dim j As Integer
        Dim xctlrsize As Integer
        Dim ctlrsize As Integer
        replacedxcont = False
        controlpointnum = -1
        ' Each incoming point replaces every control_pts entry with the same Number, or is
        ' appended when none matches.
        For xctlrsize = 0 To UBound(xcontrol_pts)
            replacedxcont = False
            ' The temporary handler covers an undimensioned control_pts: UBound then raises, hh
            ' sets ctlrsize to -1 and Resume Next continues, so the match loop is skipped and the
            ' point is appended as element 0.
            On Error GoTo hh
            ctlrsize = UBound(control_pts)
            On Error GoTo err_Renamed
            For k = 0 To ctlrsize
                If control_pts(k).Number = xcontrol_pts(xctlrsize).Number Then
                    control_pts(k) = xcontrol_pts(xctlrsize)
                    replacedxcont = True
                End If
            Next
            If Not replacedxcont Then
                ReDim Preserve control_pts(ctlrsize + 1)
                ctlrsize = UBound(control_pts)
                control_pts(ctlrsize) = xcontrol_pts(xctlrsize)
            End If
            replacedxcont = False
            ' find if this is a xcontrol point
            For recordline = 0 To UBound(surveyrec, 2)
                Select Case surveyrec(0, recordline)
                    Case "Coord"

                        If xcontrol_pts(xctlrsize).Number = Val(surveyrec(1, recordline)) Then
                            surveyrec(2, recordline) = Format(xcontrol_pts(xctlrsize).Easting, "0.0000###")
                            surveyrec(3, recordline) = Format(xcontrol_pts(xctlrsize).Northing, "0.0000###")
                            surveyrec(4, recordline) = Format(xcontrol_pts(xctlrsize).Elevation, "0.0000###")
                            createlistrecord(recordline)
                            replacedxcont = True
                        End If
                End Select
            Next
            ' With no matching Coord record, a new one is inserted at row 0 by shifting all
            ' records down from the end, so the control coordinate comes before every observation.
            If Not replacedxcont Then
                'add a point
                ReDim Preserve surveyrec(6, UBound(surveyrec, 2) + 1)
                listrecords.RowCount = UBound(surveyrec, 2) + 1
                For j = UBound(surveyrec, 2) To 1 Step -1
                    For k = 0 To 6
                        surveyrec(k, j) = surveyrec(k, j - 1)
                    Next
                    createlistrecord(j)
                Next
                surveyrec(0, 0) = "Coord"
                surveyrec(1, 0) = Format(xcontrol_pts(xctlrsize).Number, "")
                surveyrec(2, 0) = Format(xcontrol_pts(xctlrsize).Easting, "0.0000###")
                surveyrec(3, 0) = Format(xcontrol_pts(xctlrsize).Northing, "0.0000###")
                surveyrec(4, 0) = Format(xcontrol_pts(xctlrsize).Elevation, "0.0000###")
                surveyrec(6, 0) = xcontrol_pts(xctlrsize).Rawdescription
                createlistrecord(0)
            End If
        Next
        listrecords.Refresh()
        listrecordsCellMouseClick()

        ' Emptying xcontrol_pts and setting num_xctl to -1 leaves the imported points for only
        ' this one merge.
        ReDim xcontrol_pts(0)
        num_xctl = -1
        Exit Sub

err_Renamed:
        MsgBox(Err.Description)
        Exit Sub
hh:
        ctlrsize = -1
        Resume Next
    End Sub

    Public Sub cmd_acadcontrol_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmd_acadcontrol.Click

    End Sub

    ''' <summary>
    ''' Shows the panel of add buttons and disables the record list, so the selected insertion point
    ''' cannot change while adding.
    ''' </summary>
    Private Sub CMD_INSERT_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMD_INSERT.Click

        Frame_ss.Visible = False
        Frame_bs.Visible = False
        Frame_th.Visible = False
        Frame_note.Visible = False
        Frame_occpt.Visible = False
        Options.Visible = False
        ADDSURVEY.Visible = True
        ADDSURVEY.Top = topofeditboxes
        ADDSURVEY.Left = OPTIONSLEFT
        listrecords.Enabled = False
        addshot.Focus()

    End Sub

    Private Sub CMD_REDUCE_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMD_REDUCE.Click
        ' The button's white fore colour serves as the on state, so each click switches between
        ' highlighting with Highlight_Code and rebuilding every row without it.
        If CMD_REDUCE.ForeColor = Color.White Then
            CMD_REDUCE.ForeColor = SystemColors.ControlText
            CMD_REDUCE.BackColor = SystemColors.Control


            Dim keeprecordnum = SA_POINTS.recordnum
            ' SA_POINTS.recordnum itself is the loop variable, so the selected record is kept and put back.
            For SA_POINTS.recordnum = 0 To recordindex
                createlistrecord(SA_POINTS.recordnum)
            Next
            SA_POINTS.recordnum = keeprecordnum

        Else
            CMD_REDUCE.ForeColor = Color.White
            CMD_REDUCE.BackColor = Color.Red

            Highlight_Code()

        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        collatecontrol = False
        resize_raw_data()
        Try
            ' A tab index of -1 is treated as 0 before the tab switch is handled.
            If mytabindex = -1 Then mytabindex = 0
            If TabControl1.SelectedIndex = 0 Then
                mytabindex = TabControl1.SelectedIndex

                ' Tabs 0 to 2 re-run REDUCE_RW5 on the data file unless coordinateonly is set, so
                ' their lists reflect the latest edits.
                If Not coordinateonly Then REDUCE_RW5(datafilename)
                get_currentsizes()
                ' Each tab sizes its controls from masterformheight; the first tab leaves 210
                ' pixels rather than 100 for the options panel under the record list.
                TabControl1.Height = masterformheight - 210
                TabPage1.Height = TabControl1.Height - 26
                listrecords.Height = TabPage1.Height - 66
                Options.Visible = True
                Options.Top = topofeditboxes

            ElseIf TabControl1.SelectedIndex = 1 Then
                mytabindex = TabControl1.SelectedIndex
                make_all_invisible()
                get_currentsizes()
                TabControl1.Height = masterformheight - 100
                TabPage2.Height = TabControl1.Height - 26
                list_error.Height = TabPage2.Height - 43
                CMD_save_COORDS.Top = TabPage2.Height - 28
                If Not coordinateonly Then REDUCE_RW5(datafilename)


            ElseIf TabControl1.SelectedIndex = 2 Then
                make_all_invisible()
                get_currentsizes()

                mytabindex = TabControl1.SelectedIndex
                TabControl1.Height = masterformheight - 100
                TabPage3.Height = TabControl1.Height - 26
                list_coords.Height = TabPage3.Height - 55
                If Not coordinateonly Then REDUCE_RW5(datafilename)

            ElseIf TabControl1.SelectedIndex = 3 Then
                make_all_invisible()
                mytabindex = TabControl1.SelectedIndex
                get_currentsizes()
                TabControl1.Height = masterformheight - 100
                TabPage4.Height = TabControl1.Height - 26
                Picture1.Height = TabPage4.Height - 40
                Button2.Top = TabPage4.Height - 25
                Button3.Top = Button2.Top
                Label_pointdata.Top = Button2.Top
                Label_coords.Top = Button2.Top
                ' The fourth tab redraws the vectors instead of reducing the file.
                drawvectorstoscreen(0, 0)

            Else
                mytabindex = TabControl1.SelectedIndex

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub CMD_fieldbook_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMD_fieldbook.Click

        'shows the recognised field book commands
        MsgBox("B" & vbTab & "Begin" & vbTab & "> Begin Figure" & vbCrLf &
               "C" & vbTab & "CLOSE" & vbTab & "> Close Figure" & vbCrLf &
               "A" & vbTab & "C3" & vbTab & "> 3 point arc" & vbCrLf &
               "R" & vbTab & "RECTANG" & vbTab & "> Close rectangle" & vbCrLf &
               "RT" & vbTab & "RT" & vbTab & "> Perpendicular Line" & vbCrLf &
               "RECALL" & vbTab & "RECALL" & vbTab & "> Recall a point number" & vbCrLf &
               "OFF" & vbTab & "OFFSET" & vbTab & "> Offset figure" & vbCrLf &
               "PC" & vbTab & "PC" & vbTab & "> Tangential curve" & vbCrLf &
               "MCS" & vbTab & "MCS" & vbTab & "> Start multi point curve" & vbCrLf &
               "MCE" & vbTab & "MCE" & vbTab & "> End multi point curve", , "Commands Recognised for FBK")
    End Sub
    Private Sub CMD_SAVEFILEAS_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles CMD_SAVEFILEAS.Click
        On Error GoTo err_Renamed
        Dim controldir As String = "C:"
        Dim returnvalue As Object
        Dim i As Short
        Dim previousfilename As String = datafilename
        ' Finds the text up to the first colon of the path, though returnvalue is not read again
        ' in this method.
        For i = 1 To Len(datafilename)
            If Mid(datafilename, i, 1) = ":" Then
                returnvalue = Mid(datafilename, 1, i)
                Exit For
            End If
        Next
        cd_saveasrw5Save.InitialDirectory = controldir
        ' The suggested name is the current file name without its extension, so the chosen
        ' filter's extension is added to it.
        For i = Len(datafilename) To 1 Step -1
            If Mid(datafilename, i, 1) = "." Then
                cd_saveasrw5Save.FileName = Mid(datafilename, 1, i - 1)
                Exit For
            End If

        Next i
        cd_saveasrw5Save.Filter = "RW5|*.RW5|Field Book File|*.FBK"

        If cd_saveasrw5Save.ShowDialog() <> DialogResult.OK Then
            MsgBox("Saveas Cancelled")
            Exit Sub
        End If
        datafilename = cd_saveasrw5Save.FileName
        ' The export is picked from the last three characters, upper-cased, of the chosen name:
        ' FBK goes to the field book writer, RW5 to mod_export_rw5 and INP to Export_to_Input.
        If UCase(Microsoft.VisualBasic.Right(datafilename, 3)) = "FBK" Then
            exporttofieldbook(datafilename, surveyrec)

        ElseIf UCase(Microsoft.VisualBasic.Right(datafilename, 3)) = "RW5" Then
            mod_export_rw5(datafilename, surveyrec)

        ElseIf UCase(Microsoft.VisualBasic.Right(datafilename, 3)) = "INP" Then
            Export_to_Input()

        End If
        Me.Text = "File Name : " & datafilename


        Exit Sub
' Any error restores the previous file name, so the form's title and datafilename stay as before
' the attempt.
err_Renamed:
        datafilename = previousfilename
        MsgBox("Saveas Cancelled")

    End Sub
    Sub cmd_selectcontrol_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmd_selectcontrol.Click

    End Sub

    Sub cmd_appendrw5file_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmd_appendrw5file.Click

    End Sub

    Sub getcontroldatacsv()
        Dim inputdat As String
        Dim notecontrolfile As Object
        ReDim xcontrol_pts(0)
        FileOpen(1, controlfilename, OpenMode.Input)
        num_xctl = -1
        ' Each line is split on commas, and only lines with at least five fields become control
        ' points; shorter lines such as blanks are skipped.
        Do While Not EOF(1) ' Loop until end of file.
            inputdat = LineInput(1) ' Read line into variable.
            notecontrolfile = Split(inputdat, ",")
            If UBound(notecontrolfile) >= 4 Then
                num_xctl = num_xctl + 1
                ReDim Preserve xcontrol_pts(num_xctl)
                With xcontrol_pts(num_xctl)

                    ' e.g. "101,5000.123,7000.456,25.3,CP" gives number 101, easting 5000.123,
                    ' northing 7000.456, elevation 25.3 and description "CP"; Val reads a leading
                    ' number and yields 0 for text that does not start with one.
                    .Number = notecontrolfile(0)
                    .Easting = Val(notecontrolfile(1))
                    .Northing = Val(notecontrolfile(2))
                    .True_elevation = Val(notecontrolfile(3))
                    ' Elevation starts equal to the file's true elevation, and origin is set on
                    ' every point read from the file.
                    .Elevation = .True_elevation
                    .Rawdescription = RTrim(notecontrolfile(4))
                    .origin = True
                End With
            End If
        Loop
        FileClose(1) ' Close file.
    End Sub
End Class

' Drives the height and note editing panels of the coordinates form, checks typed numbers and
' angles, appends changed setups to the RTA file, and loads the survey data file into the
' in-memory record table and its grid. Each record is a column of the two-dimensional surveyrec
' array, and field 0 holds its type, such as HT, Shot, Orient, Note or Coord. Each row of
' listrecords shows the record with the same index, drawn by createlistrecord. SA_POINTS.recordnum
' marks the current record and recordindex the last one, and an insertion shifts the later records
' up one slot before writing at recordnum. The shared addingnewpoint flag chooses between adding
' and editing, and instheightaltered records whether the instrument height box was confirmed or
' left, so that accepting can offer to carry the new height forward.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Class FORM_COORDINATES

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds each raw line read from the data file during form load.
    ''' </summary>
    Dim dataline As String
    Dim I As Integer
    ''' <summary>
    ''' Form height used by display_Load, which makes the tab control 200 less than it.
    ''' </summary>
    Dim masterformheight As Short



    ''' <summary>
    ''' Leaves the height panel without touching surveyrec, returns to the options panel, re-enables
    ''' the grid and re-runs listrecordsCellMouseClick for the selected row.
    ''' </summary>
    Private Sub th_cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles th_cancel.Click


        Frame_th.Visible = False
        Options.Visible = True
        ADDSURVEY.Visible = False
        Options.Top = (topofeditboxes)
        Options.Left = OPTIONSLEFT
        listrecords.Enabled = True
        listrecords.Focus()
        listrecordsCellMouseClick()


    End Sub

    ''' <summary>
    ''' Commits the instrument and target heights. In add mode a new HT record goes right after the
    ''' current record, and otherwise the current record's heights are overwritten. The panel then
    ''' closes with that row selected.
    ''' </summary>
    Private Sub th_accept_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles th_accept.Click

        Dim J As Integer
        Dim currentrecindex As Integer


        If addingnewpoint Then
            ' Grows the table by one slot. ReDim Preserve can only resize the last dimension,
            ' which is why records are indexed on the second one.
            recordindex = recordindex + 1
            ReDim Preserve surveyrec(6, recordindex)
            listrecords.RowCount = recordindex + 1

            ' The current record is the last one, so the new HT is appended at the new end without
            ' shifting anything.
            If SA_POINTS.recordnum + 1 = recordindex Then
                surveyrec(0, recordindex) = "HT"

                surveyrec(1, recordindex) = IH_height.Text
                surveyrec(2, recordindex) = TH_HEIGHT.Text
                currentrecindex = recordindex
                createlistrecord(currentrecindex)
                SA_POINTS.recordnum = recordindex
            Else
                With Me
                    ' Example: with recordindex now 6 and recordnum 2, i runs 6, 5, 4 and copies
                    ' records 5→6, 4→5 and 3→4, which frees slot 3. Going from the top down copies
                    ' each record before it can be overwritten.
                    For i = recordindex To SA_POINTS.recordnum + 2 Step -1
                        For j = 0 To 6
                            surveyrec(j, i) = surveyrec(j, i - 1)
                        Next j
                        currentrecindex = i
                        createlistrecord(currentrecindex)
                    Next i
                End With
                SA_POINTS.recordnum = SA_POINTS.recordnum + 1
                surveyrec(0, SA_POINTS.recordnum) = "HT"

                surveyrec(1, SA_POINTS.recordnum) = IH_height.Text
                surveyrec(2, SA_POINTS.recordnum) = TH_HEIGHT.Text
                currentrecindex = SA_POINTS.recordnum
                createlistrecord(currentrecindex)
                listrecords.Refresh() 'issue signal to refresh listrecords list
            End If
            ' Reissues every shot that follows the new setup with its target height.
            If saveinputfile = True Then
                write_th_change_to_inp(SA_POINTS.recordnum)
            End If
        Else

            ' Edit mode: field 1 is the instrument height and field 2 the target height of the
            ' current HT record.
            surveyrec(1, SA_POINTS.recordnum) = IH_height.Text
            surveyrec(2, SA_POINTS.recordnum) = TH_HEIGHT.Text

            currentrecindex = SA_POINTS.recordnum
            createlistrecord(currentrecindex)
            If saveinputfile = True Then
                write_th_change_to_inp(SA_POINTS.recordnum)
            End If
            If instheightaltered = True Then
                ' The height line is written to the input file whichever button is pressed, but
                ' later records change only on OK.
                dosave = MsgBox("Instrument Height Altered. Change for all Observations this setup?", MsgBoxStyle.OkCancel)
                If saveinputfile = True Then
                    write_hi_change_to_inp(SA_POINTS.recordnum)
                End If

                If dosave = MsgBoxResult.Ok Then
                    ' Walks forward from the next record and sets the instrument height of each HT
                    ' record. It stops at the first Orient record, which begins another setup.
                    For SA_POINTS.counter = SA_POINTS.recordnum + 1 To recordindex

                        If surveyrec(0, SA_POINTS.counter) = "Orient" Then
                            Exit For
                        End If
                        If surveyrec(0, SA_POINTS.counter) = "HT" Then
                            surveyrec(1, SA_POINTS.counter) = IH_height.Text
                            currentrecindex = SA_POINTS.counter
                            createlistrecord(currentrecindex)
                        End If
                    Next
                End If
            End If
        End If
        ' Clears the flag so the next edit does not prompt unless the instrument height box is
        ' used again.
        instheightaltered = False
        Frame_th.Visible = False
        Options.Visible = True
        ADDSURVEY.Visible = False
        Options.Top = (topofeditboxes)
        Options.Left = OPTIONSLEFT
        listrecords.Enabled = True
        ' Row index equals record index, so this selects the new or edited record.
        listrecords.Rows(SA_POINTS.recordnum).Selected = True
        listrecords.Focus()

        listrecordsCellMouseClick()

    End Sub

    ''' <summary>
    ''' Enter (code 13) normalises the text through checkisreal and "###0.000##", then moves focus
    ''' to accept. For example "1.5" becomes "1.500", and unparsable text becomes "-9999.000".
    ''' </summary>
    Private Sub th_height_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TH_HEIGHT.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            TH_HEIGHT.Text = VB.Format(checkisreal(TH_HEIGHT.Text), "###0.000##")
            th_accept.Focus()

        End If
        ' The key is passed back unchanged, and only a zero code would be swallowed.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Applies the same normalisation when focus leaves, so tabbing away also formats the value.
    ''' </summary>
    Private Sub th_height_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TH_HEIGHT.Leave
        TH_HEIGHT.Text = VB.Format(checkisreal(TH_HEIGHT.Text), "###0.000##")

    End Sub

    ''' <summary>
    ''' Scans backward from currentrecnumber, inclusive, for the nearest HT record and reprints the
    ''' shot with its target height. If none is found, an empty string goes to printshot.
    ''' </summary>
    Public Sub write_shot_change_to_inp(ByRef currentrecnumber As Integer)

        Dim I As Integer = 0
        Dim holdstring As String = ""

        For I = currentrecnumber To 0 Step -1
            If surveyrec(0, I) = "HT" Then
                holdstring = surveyrec(2, I)
                Exit For
            End If
        Next

        printshot(currentrecnumber, holdstring)
    End Sub


    'this is used when the 6Theta height is changed
    Public Sub write_th_change_to_inp(ByRef currentrecnumber As Integer)
        ' Scans forward from the record after this HT until the next HT or the array end, and
        ' reprints each Shot with this record's target height (field 2). Other record types are
        ' skipped.
        Dim I As Integer
        For I = currentrecnumber + 1 To UBound(surveyrec, 2)
            If surveyrec(0, I) = "HT" Then
                Exit Sub
            End If
            If surveyrec(0, I) = "Shot" Then printshot(I, VB.Format(surveyrec(2, currentrecnumber)))
        Next

    End Sub


    'this is used when the 6 Instrument height is changed
    Public Sub write_hi_change_to_inp(ByRef currentrecnumber As Integer)
        ' Finds the nearest Orient record at or before currentrecnumber and appends one line built
        ' from that Orient's fields 1, 2 and 4 plus the instrument height (field 1) of
        ' currentrecnumber.
        Dim holdstring As String = ""

        Dim I As Integer
        For I = currentrecnumber To 0 Step -1
            If surveyrec(0, I) = "Orient" Then Exit For
        Next
        If I < 0 Then Exit Sub

        ' File number 2 is opened for append and closed straight after, so it must not be open
        ' elsewhere at this point.
        FileOpen(2, RTA_filename, OpenMode.Append)
        ' Example: Orient fields "10", "20" and "30" with height "1.5" give
        ' "200,10,20,VASD,,30,,,1.5,,,".
        holdstring = "200," & surveyrec(1, I) & "," & surveyrec(2, I) & ",VASD,," & surveyrec(4, I) & ",,," & VB.Format(surveyrec(1, currentrecnumber)) & ",,,"
        PrintLine(2, holdstring)
        FileClose(2)

    End Sub
    ''' <summary>
    ''' Writes the same 200-line layout as write_hi_change_to_inp, but from the record at
    ''' currentrecnumber itself. The height comes from the nearest HT at or before it.
    ''' </summary>
    Public Sub write_orientation_change_to_inp(ByRef currentrecnumber As Integer)
        Dim holdstring As String = ""
        Dim holdEast As String = ""
        Dim holdNorth As String = ""
        Dim holdElev As String = ""
        Dim holdHI As String = ""
        Dim I As Integer
        For I = currentrecnumber To 0 Step -1
            If surveyrec(0, I) = "HT" Then Exit For
        Next
        ' With no earlier HT record, "0.0" is written as the height.
        If I < 0 Then
            holdHI = "0.0"
        Else
            holdHI = surveyrec(1, I)
        End If


        FileOpen(2, RTA_filename, OpenMode.Append)
        holdElev = surveyrec(1, currentrecnumber)
        holdNorth = surveyrec(2, currentrecnumber)
        holdEast = surveyrec(4, currentrecnumber)
        holdstring = "200," & surveyrec(1, currentrecnumber) & "," & surveyrec(2, currentrecnumber) & ",VASD,," & surveyrec(4, currentrecnumber) & ",,," & holdHI & ",,,"
        PrintLine(2, holdstring)
        FileClose(2)


    End Sub


    ''' <summary>
    ''' Selects all the text so that typing replaces it.
    ''' </summary>
    Private Sub th_height_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TH_HEIGHT.Enter
        TH_HEIGHT.SelectionStart = 0
        TH_HEIGHT.SelectionLength = Len(TH_HEIGHT.Text)
    End Sub

    ''' <summary>
    ''' Works like the target height handler, but also sets instheightaltered and moves focus to the
    ''' target box, so Enter steps from instrument height to target height to accept.
    ''' </summary>
    Private Sub ih_height_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles IH_height.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            IH_height.Text = VB.Format(checkisreal(IH_height.Text), "###0.000##")
            instheightaltered = True
            TH_HEIGHT.Focus()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Sets the flag on every leave, even when the value is unchanged, so accepting then asks about
    ''' propagation.
    ''' </summary>
    Private Sub IH_height_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles IH_height.Leave
        IH_height.Text = VB.Format(checkisreal(IH_height.Text), "###0.000##")
        instheightaltered = True

    End Sub


    Private Sub ih_height_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles IH_height.Enter
        IH_height.SelectionStart = 0
        IH_height.SelectionLength = Len(IH_height.Text)
    End Sub

    ''' <summary>
    ''' Commits the note text into field 6. Add mode uses the same shift-and-insert as
    ''' th_accept_Click, and edit mode overwrites the current record's text.
    ''' </summary>
    Private Sub note_accept_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles note_accept.Click

        Dim J As Integer

        If addingnewpoint = True Then

            recordindex = recordindex + 1
            ' Rows beyond the old count are filled in by the createlistrecord calls below.
            listrecords.RowCount = recordindex + 1
            ReDim Preserve surveyrec(6, recordindex)
            If SA_POINTS.recordnum + 1 = recordindex Then
                surveyrec(0, recordindex) = "Note"
                surveyrec(6, recordindex) = note_note.Text


                createlistrecord(recordindex)
                SA_POINTS.recordnum = SA_POINTS.recordnum + 1
            Else
                With Me
                    ' Same top-down shift: each record from recordnum+1 upward moves one slot,
                    ' then the note is written at recordnum+1.
                    For I = recordindex To SA_POINTS.recordnum + 2 Step -1
                        For J = 0 To 6
                            surveyrec(J, I) = surveyrec(J, I - 1)
                        Next J
                        createlistrecord(I)
                    Next I
                End With
                SA_POINTS.recordnum = SA_POINTS.recordnum + 1
                surveyrec(0, SA_POINTS.recordnum) = "Note"

                surveyrec(6, SA_POINTS.recordnum) = note_note.Text
                createlistrecord(SA_POINTS.recordnum)
            End If
            Options.Visible = True
            ADDSURVEY.Visible = False
            Options.Top = (topofeditboxes)
            Options.Left = OPTIONSLEFT
            listrecords.Enabled = True

            listrecords.Rows(SA_POINTS.recordnum).Selected = True
            listrecords.Focus()

            ' Add mode ends here, and edit mode leaves the flag as it was.
            addingnewpoint = False
        Else
            surveyrec(6, SA_POINTS.recordnum) = note_note.Text
            createlistrecord(SA_POINTS.recordnum)

        End If
        listrecordsCellMouseClick()
    End Sub

    ''' <summary>
    ''' Hides the note panel and leaves add mode without changing any record. Unlike
    ''' th_cancel_Click, it does not reposition the options panel.
    ''' </summary>
    Private Sub note_cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles note_cancel.Click
        Frame_note.Visible = False
        addingnewpoint = False


    End Sub

    ''' <summary>
    ''' Reads a DDD.MMSS angle. Digits before the last period are degrees, the next two are minutes
    ''' and the two after are seconds, and 60 seconds carry into minutes and 60 minutes into
    ''' degrees. Any character other than a digit or period shows a message and returns -9999.
    ''' </summary>
    Public Function checkisangle(ByRef textstring As String) As Double

        Dim txtCHAR As String
        Dim i As Short
        Dim period_loc As Short
        Dim numstr As String = ""
        Dim degs As Short
        Dim mins As Short
        Dim secs As Short
        For i = 1 To Len(textstring)
            txtCHAR = Mid(textstring, i, 1)
            Select Case txtCHAR
                Case ".", "1", "2", "3", "4", "5", "6", "7", "8", "9", "0"
                    numstr = numstr & txtCHAR
                Case Else
                    MsgBox("Invalid Character in Field")
                    checkisangle = -9999
                    Exit Function
            End Select
        Next i
        ' Ends holding the position of the last period, or 0 when there is none.
        For i = 1 To Len(numstr)
            If Mid(numstr, i, 1) = "." Then period_loc = i
        Next
        degs = 0
        mins = 0
        secs = 0
        ' With no period the whole string is degrees. On Error Resume Next leaves degs at 0 if
        ' conversion fails, so empty input gives 0, and it stays in force for the rest of the
        ' function.
        If period_loc = 0 Then
            degs = 0
            On Error Resume Next
            degs = CShort(numstr)
        Else
            If period_loc > 1 Then
                degs = 0
                On Error Resume Next
                degs = CShort(Mid(numstr, 1, period_loc - 1))
            Else
                degs = 0
            End If
            ' Example: "10.7565" gives 75 minutes and 65 seconds, which carry to 76 minutes and 5
            ' seconds, then 11 degrees 16 minutes, returning 11.1605. A lone third digit counts as
            ' seconds, so "10.305" gives 10.3005.
            If Len(numstr) >= period_loc + 3 Then
                mins = CShort(Mid(numstr, period_loc + 1, 2))
                secs = CShort(Mid(numstr, period_loc + 3, 2))
                Do Until secs < 60
                    mins = mins + 1
                    secs = secs - 60
                Loop
                Do Until mins < 60
                    degs = degs + 1
                    mins = mins - 60
                Loop
            Else
                ' One or two digits after the period count as minutes only, so "10.5" gives 5
                ' minutes and returns 10.05.
                If Len(numstr) >= period_loc + 1 Then
                    mins = CShort(Mid(numstr, period_loc + 1, 2))

                    Do Until mins < 60
                        degs = degs + 1
                        mins = mins - 60
                    Loop
                End If
            End If
        End If
        ' Rebuilds the value with two-digit minutes and seconds, so the result keeps the DDD.MMSS
        ' layout.
        numstr = Format(degs, "##0") & "." & Format(mins, "00") & Format(secs, "00")
        If Len(numstr) > 0 Then
            checkisangle = CDbl(numstr)
        Else
            checkisangle = -9999
        End If
    End Function


    ''' <summary>
    ''' Keeps only sign, period and digit characters, silently dropping the rest, then parses what
    ''' remains. "1.5m" gives 1.5, while "1-2" or empty text gives -9999, the same value a typed
    ''' -9999 would give.
    ''' </summary>
    Public Function checkisreal(ByRef textstring As String) As Double
        Dim txtCHAR As String
        Dim i As Short
        Dim numstr As String = ""
        Dim parsed As Double

        For i = 1 To Len(textstring)
            txtCHAR = Mid(textstring, i, 1)
            Select Case txtCHAR
                Case "+", "-", ".", "1", "2", "3", "4", "5", "6", "7", "8", "9", "0"
                    numstr = numstr & txtCHAR
            End Select
        Next i
        If Len(numstr) > 0 AndAlso Double.TryParse(numstr, parsed) Then
            checkisreal = parsed
        Else
            checkisreal = -9999
        End If
    End Function

    ''' <summary>
    ''' Puts the eight attribute boxes into tb_att so they can be reached by index 0 to 7.
    ''' </summary>
    Public Sub SetControlArray()

        tb_att(0) = txb_att0
        tb_att(1) = txb_att1
        tb_att(2) = txb_att2
        tb_att(3) = txb_att3
        tb_att(4) = txb_att4
        tb_att(5) = txb_att5
        tb_att(6) = txb_att6
        tb_att(7) = txb_att7
    End Sub

    ''' <summary>
    ''' Hides every editing panel and the options panel, and clears the instrument height flag so no
    ''' earlier edit triggers the propagation prompt.
    ''' </summary>
    Public Sub make_all_invisible()
        instheightaltered = False
        resectionbox.Visible = False
        Frame_ss.Visible = False
        Frame_bs.Visible = False
        Frame_th.Visible = False
        Frame_note.Visible = False
        Frame_occpt.Visible = False
        FRM_SEARCHREP.Visible = False
        ADDSURVEY.Visible = False
        Options.Visible = False
    End Sub

    ''' <summary>
    ''' Sets up both grids, then, unless coordinateonly is set, loads datafilename into surveyrec
    ''' and listrecords.
    ''' </summary>
    Private Sub display_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load


        Icon = New System.Drawing.Icon((Me.GetType), "StringerSurveyS.ico")


        Dim user_32_width As Integer
        ' list_coords widths are fractions of FORM_COORDS1.list_coords width over 750. For
        ' example, width 1500 gives 40, 120, 10, 240, 240, 200 and 560.
        user_32_width = FORM_COORDS1.list_coords.Width

        With list_coords
            .ColumnHeadersVisible = False
            .RowHeadersVisible = True
            .AllowUserToOrderColumns = False
            .RowHeadersWidth = 20
            .ColumnCount = 7
            .AllowUserToResizeColumns = True
            .Columns(0).Width = user_32_width * 20 / 750
            .Columns(1).Width = user_32_width * 60 / 750
            .Columns(2).Width = user_32_width * 5 / 750
            .Columns(3).Width = user_32_width * 120 / 750
            .Columns(4).Width = user_32_width * 120 / 750
            .Columns(5).Width = user_32_width * 100 / 750
            .Columns(6).Width = user_32_width * 280 / 750
            .Columns(1).HeaderText = "Orig No"
            .Columns(2).HeaderText = "C3D No"
            .Columns(3).HeaderText = "East"
            .Columns(4).HeaderText = "North"
            .Columns(5).HeaderText = "Elevation"
            .Columns(6).HeaderText = "Code"
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        End With

        Try
            com_points.Enabled = True
            com_points.Text = "Transfer Points"
        Catch ex As Exception
            MsgBox(ex.Message)
            com_points.Enabled = False
        End Try

        SetControlArray()
        replacingcodes = False
        ReDim surveyrec(6, 0)
        make_all_invisible()

        Dim menuscrnwidth As Short
        Dim menuscrnheight As Short
        menuscrnwidth = 400
        menuscrnheight = 750


        get_currentsizes()
        TabControl1.Height = masterformheight - 200

        listrecords.Height = TabControl1.Height - 90

        Options.Visible = True
        Options.Top = (topofeditboxes)
        Dim I As Short
        With listrecords

            ' 8% plus five columns at 10% plus 30% spreads the columns over 88% of the grid width.
            .Columns(0).Width = Convert.ToInt32(listrecords.Width * 0.08)
            For I = 1 To 5
                .Columns(I).Width = Convert.ToInt32(listrecords.Width * 0.1)
            Next I
            .Columns(6).Width = Convert.ToInt32(listrecords.Width * 0.3)
        End With

        Dim z As Short
        z = UBound(surveyrec, 1)
        ' Coordinate-only mode loads no file and only defaults mytabindex to 2 when it is still
        ' -1.
        If coordinateonly Then
            If mytabindex = -1 Then mytabindex = 2
        Else

            TabControl1.SelectTab(0)
            Combo_angle.Items.Clear()
            Combo_angle.Items.Add("DMS")
            Combo_angle.Items.Add("Grads")


            If angletype > 0 Then
                Combo_angle.SelectedIndex = angletype
            Else
                Combo_angle.SelectedIndex = 0
            End If

            Text = "Stringer Connect - File Name : " & datafilename

            ' File numbers 1 and 2 are closed first, so FileOpen on number 1 succeeds even if
            ' either was left open.
            FileClose(1)
            FileClose(2)
            FileOpen(1, datafilename, OpenMode.Input)


            'pointer to index, where new point will be inserted or appended
            recordindex = -1


            ' Restarts the table with a single empty slot 0.
            ReDim surveyrec(6, 0)

            ' Control points fill slots 0 to j as Coord records, and their grid rows are written
            ' directly rather than through createlistrecord.
            If collatecontrol Then

                Dim j As Integer
                j = UBound(control_pts)
                recordindex = 0
                Do While recordindex <= j

                    ReDim Preserve surveyrec(6, recordindex)
                    surveyrec(0, recordindex) = "Coord"
                    surveyrec(1, recordindex) = control_pts(recordindex).Number
                    surveyrec(2, recordindex) = Format(control_pts(recordindex).Easting, "#######0.000####")
                    surveyrec(3, recordindex) = Format(control_pts(recordindex).Northing, "#######0.000####")
                    surveyrec(4, recordindex) = Format(control_pts(recordindex).Elevation, "######0.000####")
                    surveyrec(6, recordindex) = control_pts(recordindex).Rawdescription
                    listrecords.RowCount = recordindex + 1
                    With listrecords

                        listrecords.Item(0, recordindex).Value = "Coord"
                        listrecords.Item(1, recordindex).Value = "PN " & surveyrec(1, recordindex)
                        listrecords.Item(2, recordindex).Value = Format(Val(surveyrec(2, recordindex)), "0.0000")
                        listrecords.Item(3, recordindex).Value = Format(Val(surveyrec(3, recordindex)), "0.0000")
                        listrecords.Item(4, recordindex).Value = Format(Val(surveyrec(4, recordindex)), "0.0000")
                        listrecords.Item(6, recordindex).Value = surveyrec(6, recordindex)
                    End With
                    recordindex = recordindex + 1
                Loop
                ' The loop leaves recordindex at j+1, so this resets it to the last filled slot
                ' and file records append after it.
                recordindex = j

            End If
            Combo_angle.Items.Clear()
            Combo_angle.Items.Add("DMS")
            Combo_angle.Items.Add("Grads")


            If angletype > 0 Then
                Combo_angle.SelectedIndex = angletype
            Else
                Combo_angle.SelectedIndex = 0
            End If

            datatorecord.swapreadings = False
            Do While Not EOF(1)
                dataline = LineInput(1)
                ' When control points are collated, lines starting with SP are skipped. The
                ' "--13Grads" line only switches the angle choice to Grads and adds no record.
                If VB.Left(dataline, 2) = "SP" And collatecontrol Then
                ElseIf dataline = "--13Grads" Then
                    angletype = 1

                    Combo_angle.SelectedIndex = angletype
                Else
                    recordindex = recordindex + 1
                    ' Slot 0 already exists, so the first record from the file needs no resize.
                    If recordindex > 0 Then ReDim Preserve surveyrec(6, recordindex)
                    ' assignrecord receives the raw line, then createlistrecord draws row
                    ' recordindex.
                    datatorecord.assignrecord(dataline)
                    listrecords.RowCount = recordindex + 1
                    createlistrecord(recordindex)

                End If
            Loop


            FileClose(1)

            If saveinputfile Then
                Export_to_Input()
            End If

            listrecords.Rows(0).Selected = True  'select first record

        End If
    End Sub

    ''' <summary>
    ''' Swaps fields 3 and 4 of every Orient record and copies the swap into grid columns 3 and 4 of
    ''' the same rows. Calling it twice restores the original order.
    ''' </summary>
    Private Sub SWITCH_BC_BS()
        Dim I As Integer = 0
        Dim csg As String
        For i = 0 To UBound(surveyrec, 2)
            If surveyrec(0, i) = "Orient" Then
                csg = surveyrec(3, i)
                surveyrec(3, i) = surveyrec(4, i)
                surveyrec(4, i) = csg
                listrecords.Item(3, i).Value = surveyrec(3, i)
                listrecords.Item(4, i).Value = surveyrec(4, i)

            End If
        Next i


    End Sub
End Class

Option Compare Text
Option Strict Off
Option Explicit On
Partial Public Class FORM_COORDINATES
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the orientation frame: it appends or inserts an "Orient" record, or edits the current
    ''' one. With Option Compare Text, every record-type string comparison in this file ignores
    ''' case.
    ''' </summary>
    Private Sub bs_accept_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bs_accept.Click
        Dim amendedtext As String
        Dim insertedrecord As Integer
        Dim cols As Integer
        Dim amendedattribute As Integer

        ' recordindex is the highest record index, not a count. Record 0 through recordindex are
        ' all in use.
        recordindex = UBound(surveyrec, 2)

        ' adding new point

        If addingnewpoint Then
            recordindex = recordindex + 1
            ' Grid rows are zero-based, so the row count is the last index plus one.
            listrecords.RowCount = recordindex + 1
            ' Records sit on the second dimension because ReDim Preserve can only resize the last
            ' dimension of an array.
            ReDim Preserve surveyrec(6, recordindex)

            ' if last record is currently being edited we just add the point to the end
            If SA_POINTS.recordnum + 1 = recordindex Then
                surveyrec(0, recordindex) = "Orient"
                surveyrec(1, recordindex) = bs_op.Text
                surveyrec(2, recordindex) = bs_bs.Text
                surveyrec(3, recordindex) = bs_calc.Text
                surveyrec(4, recordindex) = bs_set.Text

                amendedattribute = recordindex
                createlistrecord(amendedattribute)

                'do not forget to increment the record number!!!
                SA_POINTS.recordnum += 1
            Else

                ' need to do screen redraw as well

                ' new record being inserted amongst other records, so all others need to get one down
                ' copy record to record below itself, do from last record to lowest (which is point added after)
                For I = recordindex To SA_POINTS.recordnum + 2 Step -1
                    ' copy individual columns as well
                    For cols = 0 To 6
                        surveyrec(cols, I) = surveyrec(cols, I - 1)
                    Next cols

                    amendedattribute = I
                    createlistrecord(amendedattribute)
                Next I
                ' After this the current record is the freed slot directly below the old current
                ' record.
                SA_POINTS.recordnum += 1

                surveyrec(0, SA_POINTS.recordnum) = "Orient"
                surveyrec(1, SA_POINTS.recordnum) = bs_op.Text
                surveyrec(2, SA_POINTS.recordnum) = bs_bs.Text
                surveyrec(3, SA_POINTS.recordnum) = bs_calc.Text
                surveyrec(4, SA_POINTS.recordnum) = bs_set.Text

                amendedattribute = SA_POINTS.recordnum
                createlistrecord(amendedattribute)

                insertedrecord = SA_POINTS.recordnum

                ' need to check all other orientations under this point and any shots taken from
                ' this point (or orientation) and update the occupied point
                For SA_POINTS.recordnum = SA_POINTS.recordnum + 1 To listrecords.Rows.Count - 1
                    ' SA_POINTS.recordnum is itself the loop counter, so it must be put back
                    ' afterwards. The scan stops at the next "Orient", so only the shots of this
                    ' setup get the new occupied point. Coord rows are passed over without change.
                    amendedtext = surveyrec(0, SA_POINTS.recordnum)

                    Select Case amendedtext
                        Case Is = "Orient"
                            Exit For

                        Case Is = "Shot", "Face2"

                            ' Column 1 holds the occupied point for shots, so it takes the new
                            ' orientation's occupied point.
                            surveyrec(1, SA_POINTS.recordnum) = bs_op.Text
                            amendedattribute = SA_POINTS.recordnum
                            createlistrecord(amendedattribute)

                    End Select
                Next SA_POINTS.recordnum

                ' restore the recordnum counter
                SA_POINTS.recordnum = insertedrecord

            End If

        Else

            ' editting an exisiting record

            ' use point 2 in record to hold bs,calc, and set so that when deleting the occ_point we can still display occ_point
            surveyrec(2, SA_POINTS.recordnum) = bs_bs.Text
            surveyrec(3, SA_POINTS.recordnum) = bs_calc.Text
            surveyrec(4, SA_POINTS.recordnum) = bs_set.Text

            amendedattribute = SA_POINTS.recordnum
            createlistrecord(amendedattribute)

            ' if last or first propagate change down or up

            If surveyrec(1, SA_POINTS.recordnum) <> bs_op.Text Then

                ' This runs only when the occupied point actually changed, so editing backsight or
                ' angles alone leaves the shots below untouched.
                surveyrec(1, SA_POINTS.recordnum) = bs_op.Text
                amendedattribute = SA_POINTS.recordnum
                createlistrecord(amendedattribute)

                ' Kept because the loop below uses SA_POINTS.recordnum as its counter.
                recordindex = SA_POINTS.recordnum

                ' need to check all shots under this point and update the occupied point
                For SA_POINTS.recordnum = SA_POINTS.recordnum + 1 To listrecords.Rows.Count - 1
                    amendedtext = surveyrec(0, SA_POINTS.recordnum)
                    Select Case amendedtext

                        Case Is = "Orient"
                            Exit For

                        Case Is = "Shot", "Face2"
                            surveyrec(1, SA_POINTS.recordnum) = bs_op.Text
                            amendedattribute = SA_POINTS.recordnum
                            createlistrecord(amendedattribute)

                        Case Else

                    End Select
                Next SA_POINTS.recordnum

                ' restore the recordnum counter
                SA_POINTS.recordnum = recordindex

            End If

        End If

        ' Runs only when saveinputfile is set, after the records and grid rows have already been
        ' updated.
        If saveinputfile = True Then write_orientation_change_to_inp(recordnum)

        Frame_bs.Visible = False
        Options.Visible = True
        ADDSURVEY.Visible = False
        Options.Top = topofeditboxes
        Options.Left = OPTIONSLEFT

        listrecords.Enabled = True
        listrecords.Focus()
        Call listrecordsCellMouseClick() ' need to put this call in as the maths is done within the listbox mouseclick event

    End Sub

    ''' <summary>
    ''' Closes the frame without writing anything to surveyrec. Only the layout and the selection of
    ''' the current row are restored.
    ''' </summary>
    Private Sub bs_cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bs_cancel.Click
        Frame_bs.Visible = False
        Options.Visible = True
        ADDSURVEY.Visible = False
        Options.Top = topofeditboxes
        Options.Left = OPTIONSLEFT

        listrecords.Enabled = True
        listrecords.Rows(SA_POINTS.recordnum).Selected = True
        listrecords.Focus()
        Call listrecordsCellMouseClick() ' need to put this call in as the maths is done within the listbox mouseclick event

    End Sub

    Private Sub bs_op_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles bs_op.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Enter moves on to the next box. KeyAscii is never set to 0 here, so the key itself is
        ' not suppressed.
        If KeyAscii = 13 Then bs_bs.Focus()
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub bs_bs_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles bs_bs.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then bs_calc.Focus()
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    ' check calc for string
    Private Sub bs_calc_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles bs_calc.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then

            ' checkisangle signals an invalid angle with a value of -999 or less, so anything
            ' above that is taken as valid.
            dbltempvariable = checkisangle(bs_calc.Text)
            If dbltempvariable > -999 Then
                ' Four fixed decimals; for example, 12.5 becomes "12.5000".
                bs_calc.Text = Format(dbltempvariable, "###0.0000")
            Else
                ' angle is invalid so assume user has changed his mind and put back original value
                bs_calc.Text = surveyrec(3, SA_POINTS.recordnum)
            End If
            bs_set.Focus()

        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub bs_calc_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bs_calc.Leave

        ' Runs the same check on Leave as on Enter, so an angle reached by mouse or Tab is also
        ' normalised.
        dbltempvariable = checkisangle(bs_calc.Text)
        If dbltempvariable > -999 Then
            bs_calc.Text = Format(dbltempvariable, "###0.0000")
        Else
            ' angle is invalid so assume user has changed his mind and put back original value
            bs_calc.Text = surveyrec(3, SA_POINTS.recordnum)
        End If

    End Sub

    ' check set for string
    Private Sub bs_set_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles bs_set.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then

            dbltempvariable = checkisangle(bs_set.Text)
            If dbltempvariable > -999 Then
                bs_set.Text = Format(dbltempvariable, "###0.0000")
            Else
                ' angle is invalid so assume user has changed his mind and put back original value
                bs_set.Text = surveyrec(4, SA_POINTS.recordnum)
            End If
            bs_accept.Focus()

        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub bs_set_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bs_set.Leave

        ' An invalid entry falls back to column 4 of the current record, where the set angle is
        ' stored.
        dbltempvariable = checkisangle(bs_set.Text)
        If dbltempvariable > -999 Then
            bs_set.Text = Format(dbltempvariable, "###0.0000")
        Else
            ' angle is invalid so assume user has changed his mind and put back original value
            bs_set.Text = surveyrec(4, SA_POINTS.recordnum)
        End If

    End Sub


    Private Sub listrecords_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        cell_text.Visible = False
    End Sub

    Private Sub listrecords_delete(ByVal multirow1 As Integer, ByVal multirow2 As Integer)
        ' small routine to ask user if multiple rows can be deleted
        Dim reply As Object
        Dim step_r As Integer

        If multirow1 <> multirow2 Then
            ' Multi-select is off while the question is shown. It is switched on only for the
            ' duration of the deletes.
            MultiSelect = False
            ' Only runs when the range spans more than one row. A single-row range just resets
            ' MultiSelect and deletes nothing.
            reply = MsgBox("Comment out this selection ?", MsgBoxStyle.YesNo)
            If reply <> MsgBoxResult.Yes Then Exit Sub
            MultiSelect = True
            delete.Text = "To Note"
            ' sort the range of rows
            If multirow1 > multirow2 Then step_r = -1 Else step_r = 1
            ' delete as appropriate
            For recordnum = multirow1 To multirow2 Step step_r
                ' The loop counter is the form-level recordnum, not a local. The step sign lets
                ' the range be given in either order; for example, 7 to 4 visits 7, 6, 5, 4.
                Call deleterecord()
            Next
            MultiSelect = False
        Else
            MultiSelect = False
        End If

    End Sub

    ' currently not used
    Public Sub resection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles resection.Click

    End Sub

    Public Sub spaceremover_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles spaceremover.Click

    End Sub

    Private Sub ss_cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ss_cancel.Click

        Frame_ss.Visible = False
        Options.Visible = True
        ADDSURVEY.Visible = False
        Options.Top = topofeditboxes
        Options.Left = OPTIONSLEFT

        listrecords.Enabled = True
        listrecords.Focus()
        Call listrecordsCellMouseClick() ' need to put this call in as the maths is done within the listbox mouseclick event

    End Sub

    Private Sub ss_ptnum_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ss_ptnum.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then ss_code.Focus()
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub ss_code_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ss_code.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            ss_dist.Focus()
            ss_dist.SelectionStart = 0
            ss_dist.SelectionLength = Len(ss_dist.Text)
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub ss_code_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ss_code.Enter
        ss_code.SelectionStart = 0
        ss_code.SelectionLength = Len(ss_code.Text)
    End Sub

    Private Sub ss_dist_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ss_dist.Leave
        ' "###0.000####" keeps at least three and at most seven decimals. For example, 12.5
        ' becomes "12.500" and 1.23456789 becomes "1.2345679".
        ss_dist.Text = Format(CDbl(checkisreal(ss_dist.Text)), "###0.000####")
    End Sub

    Private Sub ss_dist_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ss_dist.Enter
        ss_dist.SelectionStart = 0
        ss_dist.SelectionLength = Len(ss_dist.Text)
    End Sub

    Private Sub ss_dist_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ss_dist.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            ss_dist.Text = Format(CDbl(checkisreal(ss_dist.Text)), "###0.000####")
            ss_brg.Focus()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub ss_brg_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ss_brg.Leave

        dbltempvariable = checkisangle(ss_brg.Text)
        If dbltempvariable > -999 Then
            ss_brg.Text = Format(dbltempvariable, "###0.0000")
        Else
            ' angle is invalid so assume user has changed his mind and put back original value
            ss_brg.Text = surveyrec(4, SA_POINTS.recordnum)
        End If

    End Sub

    Private Sub ss_brg_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ss_brg.Enter
        ss_brg.SelectionStart = 0
        ss_brg.SelectionLength = Len(ss_brg.Text)
    End Sub

    Private Sub ss_brg_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ss_brg.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then

            dbltempvariable = checkisangle(ss_brg.Text)
            If dbltempvariable > -999 Then
                ss_brg.Text = Format(dbltempvariable, "###0.0000")
            Else
                ' angle is invalid so assume user has changed his mind and put back original value
                ss_brg.Text = surveyrec(4, SA_POINTS.recordnum)
            End If
            ss_vert.Focus()

        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub ss_vert_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ss_vert.Leave

        dbltempvariable = checkisangle(ss_vert.Text)
        If dbltempvariable > -999 Then
            ss_vert.Text = Format(dbltempvariable, "###0.0000")
        Else
            ' angle is invalid so assume user has changed his mind and put back original value
            ss_vert.Text = surveyrec(5, SA_POINTS.recordnum)
        End If

    End Sub

    Private Sub ss_vert_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ss_vert.Enter
        ss_vert.SelectionStart = 0
        ss_vert.SelectionLength = Len(ss_vert.Text)
    End Sub

    Private Sub ss_vert_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ss_vert.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then

            dbltempvariable = checkisangle(ss_vert.Text)
            If dbltempvariable > -999 Then
                ss_vert.Text = Format(dbltempvariable, "###0.0000")
            Else
                ' angle is invalid so assume user has changed his mind and put back original value
                ss_vert.Text = surveyrec(5, SA_POINTS.recordnum)
            End If
            ss_ok.Focus()

        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub ss_ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ss_ok.Click

        Dim cols As Integer
        Dim amendedattribute As Integer

        If addingnewpoint Then
            ' recordindex must already hold the last record index. Unlike bs_accept, it is not
            ' reread from UBound here.
            recordindex = recordindex + 1
            listrecords.RowCount = recordindex + 1
            ReDim Preserve surveyrec(6, recordindex)


            ' if last record is currently being edited we just add the point to the end
            If SA_POINTS.recordnum + 1 = recordindex Then

                ' check vertical angle greater than 180 for face 2
                If Val(ss_vert.Text) > 180 Then
                    ' Vertical readings above 180 are stored as "Face2". For example, 270.0000
                    ' gives Face2, while exactly 180, or text that Val reads as 0, gives "Shot".
                    surveyrec(0, recordindex) = "Face2"
                Else
                    surveyrec(0, recordindex) = "Shot"
                End If

                ' Drops the first nine characters of the occupied-point label and keeps the rest
                ' as the occupied point.
                surveyrec(1, recordindex) = Mid(ss_occpt.Text, 10)
                surveyrec(2, recordindex) = ss_ptnum.Text
                surveyrec(3, recordindex) = ss_dist.Text
                surveyrec(4, recordindex) = ss_brg.Text
                surveyrec(5, recordindex) = ss_vert.Text
                surveyrec(6, recordindex) = ss_code.Text

                'do not forget to increment the record number!!!
                SA_POINTS.recordnum += 1

                ' addattributes writes to SA_POINTS.recordnum, so the increment above must come
                ' first. Boxes 4 to 7 belong to the shot frame.
                amendedattribute = 4
                addattributes(amendedattribute)
                createlistrecord(recordindex)
            Else
                ' need to do screen redraw as well

                ' new record being inserted amongst other records, so all others need to get one down
                ' copy record to record below itself, do from last record to lowest (which is point added after)
                For I = recordindex To SA_POINTS.recordnum + 2 Step -1
                    ' copy individual columns as well
                    For cols = 0 To 6
                        surveyrec(cols, I) = surveyrec(cols, I - 1)
                    Next cols

                    amendedattribute = I
                    createlistrecord(amendedattribute)
                Next I
                ' The new shot goes into the slot freed by the shift loop, directly below the old
                ' current record.
                SA_POINTS.recordnum += 1
                ' check vertical angle greater than 180 for face 2 on insane record in the middle of our other records
                If Val(ss_vert.Text) > 180 Then
                    surveyrec(0, SA_POINTS.recordnum) = "Face2"
                Else
                    surveyrec(0, SA_POINTS.recordnum) = "Shot"
                End If

                surveyrec(1, SA_POINTS.recordnum) = Mid(ss_occpt.Text, 10)
                surveyrec(2, SA_POINTS.recordnum) = ss_ptnum.Text
                surveyrec(3, SA_POINTS.recordnum) = ss_dist.Text
                surveyrec(4, SA_POINTS.recordnum) = ss_brg.Text
                surveyrec(5, SA_POINTS.recordnum) = ss_vert.Text
                surveyrec(6, SA_POINTS.recordnum) = ss_code.Text

                amendedattribute = 4
                addattributes(amendedattribute)
                createlistrecord(SA_POINTS.recordnum)
            End If
        Else

            ' editting an exisiting record

            surveyrec(2, SA_POINTS.recordnum) = ss_ptnum.Text
            surveyrec(3, SA_POINTS.recordnum) = ss_dist.Text
            surveyrec(4, SA_POINTS.recordnum) = ss_brg.Text
            surveyrec(5, SA_POINTS.recordnum) = ss_vert.Text
            surveyrec(6, SA_POINTS.recordnum) = ss_code.Text

            ' Column 6 was just reset from the code box, so appending attributes here does not
            ' repeat ones saved earlier. Editing leaves the record type and occupied point in
            ' columns 0 and 1 unchanged.
            amendedattribute = 4
            addattributes(amendedattribute)
            createlistrecord(SA_POINTS.recordnum)


        End If

        If saveinputfile = True Then write_shot_change_to_inp(recordnum)

        Frame_ss.Visible = False
        Options.Visible = True
        ADDSURVEY.Visible = False
        Options.Top = topofeditboxes
        Options.Left = OPTIONSLEFT

        listrecords.Enabled = True
        ' Re-selects the record that was added or edited, so the mouse-click handler below works
        ' on that record.
        listrecords.Rows(SA_POINTS.recordnum).Selected = True


        listrecords.Focus()
        Call listrecordsCellMouseClick() ' need to put this call in as the maths is done within the listbox mouseclick event

    End Sub

    Private Sub oc_pt_cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles oc_pt_cancel.Click

        Frame_occpt.Visible = False
        Options.Visible = True
        ADDSURVEY.Visible = False
        Options.Top = topofeditboxes
        Options.Left = OPTIONSLEFT

        listrecords.Enabled = True
        listrecords.Refresh()

        listrecords.Rows(SA_POINTS.recordnum).Selected = True

        listrecords.Focus()
        Call listrecordsCellMouseClick() ' need to put this call in as the maths is done within the listbox mouseclick event

    End Sub

    Private Sub TextBox_op_code_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_op_code.Enter
        TextBox_op_code.SelectAll()
    End Sub

    Private Sub txb_att_enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txb_att0.Enter, txb_att1.Enter, txb_att2.Enter, txb_att3.Enter, txb_att4.Enter, txb_att5.Enter, txb_att6.Enter, txb_att7.Enter
        ' The index is the last character of the control name, so "txb_att5" gives 5. This works
        ' only for single-digit suffixes 0 to 7. Reading .name from an Object relies on Option
        ' Strict Off.
        Dim index As Short = CShort(Val(Microsoft.VisualBasic.Right(eventSender.name.ToString, 1)))
        highlighttb(index)
    End Sub

    Private Sub txb_att_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txb_att0.KeyPress, txb_att1.KeyPress, txb_att2.KeyPress, txb_att3.KeyPress, txb_att4.KeyPress, txb_att5.KeyPress, txb_att6.KeyPress, txb_att7.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim index As Short = CShort(Val(Microsoft.VisualBasic.Right(eventSender.name.ToString, 1)))
        att_tb_keypress(index, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Selects the whole text, so typing replaces the value instead of adding to it.
    ''' </summary>
    Private Sub highlighttb(ByVal index As Short)
        tb_att(index).SelectionStart = 0
        tb_att(index).SelectionLength = tb_att(index).TextLength
    End Sub

    Private Sub att_tb_keypress(ByVal index As Short, ByVal keyascii As Short)
        ' check whether to move on to next or end on enter key

        If keyascii = 13 Then
            ' Boxes 0 to 3 belong to the coordinate frame and end at cb_op_ok. Boxes 4 to 7 belong
            ' to the shot frame and end at ss_ok.
            Select Case index
                Case 0, 1, 2
                    tb_att(index + 1).Focus()
                Case 3
                    cb_op_ok.Focus()
                Case 4, 5, 6
                    tb_att(index + 1).Focus()
                Case 7
                    ss_ok.Focus()
            End Select
        End If

    End Sub

    Private Sub TextBox_op_ptnum_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_op_ptnum.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then TextBox_op_code.Focus()
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub TextBox_op_code_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_op_code.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then TextBox_op_east.Focus()
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub TextBox_op_east_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBox_op_east.Leave
        TextBox_op_east.Text = Format(CDbl(checkisreal(TextBox_op_east.Text)), "###0.000####")
    End Sub

    Private Sub TextBox_op_east_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_op_east.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            TextBox_op_east.Text = Format(CDbl(checkisreal(TextBox_op_east.Text)), "###0.000####")
            TextBox_op_north.Focus()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub TextBox_op_east_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBox_op_east.Enter
        TextBox_op_east.SelectionStart = 0
        TextBox_op_east.SelectionLength = Len(TextBox_op_east.Text)
    End Sub

    Private Sub TextBox_op_north_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBox_op_north.Leave
        TextBox_op_north.Text = Format(CDbl(checkisreal(TextBox_op_north.Text)), "###0.000####")
    End Sub

    Private Sub TextBox_op_north_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_op_north.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            TextBox_op_north.Text = Format(CDbl(checkisreal(TextBox_op_north.Text)), "###0.000####")
            TextBox_op_rl.Focus()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub TextBox_op_north_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBox_op_north.Enter
        TextBox_op_north.SelectionStart = 0
        TextBox_op_north.SelectionLength = Len(TextBox_op_north.Text)
    End Sub

    Private Sub TextBox_op_rl_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBox_op_rl.Leave
        TextBox_op_rl.Text = Format(CDbl(checkisreal(TextBox_op_rl.Text)), "###0.000####")
    End Sub

    Private Sub TextBox_op_rl_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBox_op_rl.Enter
        TextBox_op_rl.SelectionStart = 0
        TextBox_op_rl.SelectionLength = Len(TextBox_op_rl.Text)
    End Sub

    Private Sub TextBox_op_rl_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_op_rl.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            TextBox_op_rl.Text = Format(CDbl(checkisreal(TextBox_op_rl.Text)), "###0.000####")
            cb_op_ok.Focus()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Appends up to four attribute boxes, starting at attributenumber, to column 6 of the current
    ''' record, each preceded by a comma. It stops at the first box reading "&lt;empty&gt;", so
    ''' later boxes are ignored even if filled. For example, code "TREE" with boxes "OAK", "5",
    ''' "&lt;empty&gt;" gives "TREE,OAK,5".
    ''' </summary>
    Private Sub addattributes(ByRef attributenumber As Integer)

        Dim I As Integer

        For I = 0 To 3
            ' With Option Compare Text, "<EMPTY>" also counts as empty.
            If tb_att(I + attributenumber).Text <> "<empty>" Then
                surveyrec(6, SA_POINTS.recordnum) = surveyrec(6, SA_POINTS.recordnum) + "," + tb_att(I + attributenumber).Text
            Else
                Exit For
            End If
        Next I


    End Sub

    ''' <summary>
    ''' Saves the coordinate frame: it appends or inserts a "Coord" record, or edits the current
    ''' one. Column 5 is never set for coordinates.
    ''' </summary>
    Private Sub cb_op_ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cb_op_ok.Click

        Dim cols As Integer
        Dim amendedattribute As Integer

        If addingnewpoint Then
            ' Same growth as the other frames. recordindex must hold the last record index on
            ' entry.
            recordindex = recordindex + 1
            listrecords.RowCount = recordindex + 1
            ReDim Preserve surveyrec(6, recordindex)


            ' if last record is currently being edited we just add the point to the end
            If SA_POINTS.recordnum + 1 = recordindex Then
                surveyrec(0, recordindex) = "Coord"
                surveyrec(1, recordindex) = TextBox_op_ptnum.Text
                surveyrec(2, recordindex) = TextBox_op_east.Text
                surveyrec(3, recordindex) = TextBox_op_north.Text
                surveyrec(4, recordindex) = TextBox_op_rl.Text
                surveyrec(6, recordindex) = TextBox_op_code.Text

                'do not forget to increment the record number!!!
                SA_POINTS.recordnum = recordindex

                ' The current record already equals recordindex at this point, so addattributes
                ' appends to the new record and not the old one. Boxes 0 to 3 belong to this
                ' frame.
                amendedattribute = 0
                addattributes(amendedattribute)
                amendedattribute = recordindex
                createlistrecord(amendedattribute)
            Else

                ' need to do screen redraw as well

                ' new record being inserted amongst other records, so all others need to get one down
                ' copy record to record below itself, do from last record to lowest (which is point added after)
                For I = recordindex To SA_POINTS.recordnum + 2 Step -1
                    ' copy individual columns as well
                    For cols = 0 To 6
                        surveyrec(cols, I) = surveyrec(cols, I - 1)
                    Next cols

                    amendedattribute = I
                    createlistrecord(amendedattribute)
                Next I
                ' The current record now points at the freed slot, before columns and attributes
                ' are written into it.
                SA_POINTS.recordnum += 1

                surveyrec(0, SA_POINTS.recordnum) = "Coord"
                surveyrec(1, SA_POINTS.recordnum) = TextBox_op_ptnum.Text
                surveyrec(2, SA_POINTS.recordnum) = TextBox_op_east.Text
                surveyrec(3, SA_POINTS.recordnum) = TextBox_op_north.Text
                surveyrec(4, SA_POINTS.recordnum) = TextBox_op_rl.Text
                surveyrec(6, SA_POINTS.recordnum) = TextBox_op_code.Text

                amendedattribute = 0
                addattributes(amendedattribute)
                amendedattribute = SA_POINTS.recordnum
                createlistrecord(amendedattribute)
            End If

            If saveinputfile = True Then write_coord_change_to_inp(recordnum)

        Else

            ' editing a coord line
            surveyrec(1, SA_POINTS.recordnum) = TextBox_op_ptnum.Text
            surveyrec(2, SA_POINTS.recordnum) = TextBox_op_east.Text
            surveyrec(3, SA_POINTS.recordnum) = TextBox_op_north.Text
            surveyrec(4, SA_POINTS.recordnum) = TextBox_op_rl.Text
            surveyrec(6, SA_POINTS.recordnum) = TextBox_op_code.Text

            ' Column 6 was just reset from the code box, so the attributes are appended once to
            ' the fresh code.
            amendedattribute = 0
            addattributes(amendedattribute)
            amendedattribute = SA_POINTS.recordnum
            createlistrecord(amendedattribute)


        End If

        If saveinputfile = True Then write_coord_change_to_inp(recordnum)

        Frame_occpt.Visible = False
        Options.Visible = True
        ADDSURVEY.Visible = False
        Options.Top = topofeditboxes
        Options.Left = OPTIONSLEFT
        listrecords.Enabled = True

        ' Selects the affected row before the mouse-click handler reruns its calculations on it.
        listrecords.Rows(SA_POINTS.recordnum).Selected = True
        listrecords.Focus()

        Call listrecordsCellMouseClick() ' need to put this call in as the maths is done within the listbox mouseclick event


    End Sub

End Class

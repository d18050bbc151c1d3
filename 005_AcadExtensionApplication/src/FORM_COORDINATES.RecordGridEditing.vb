' Keeps a grid of survey records in step with the shared surveyrec array, where field 0 holds the
' record type and fields 1 to 6 its values, and lets the user edit, move and delete rows.
' createlistrecord draws one record into a grid row, choosing text colours and short prefixes such
' as "OP " or "SD " by record type. Selecting a row runs listrecords_SelectionChanged, which
' remembers the previous row, handles Shift and Ctrl, then calls listrecordsCellMouseClick to
' finish any pending move, open the edit frame for that type and set typeofvariable from the
' column. CellBeginEdit strips that prefix so the raw value is edited, and CellEndEdit validates
' and formats the text, writes it to surveyrec and puts the prefix back. Menu handlers close the
' form or load extra control points from a CSV or RW5 file.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Public Class FORM_COORDINATES
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' Starts as the name part of datafilename, then is replaced by the upper-cased path chosen in
    ''' the dialog.
    ''' </summary>
    Dim controlfilename As String

    ''' <summary>
    ''' Row selected before the latest selection change; it is the source row of a move and the row
    ''' CellEndEdit writes back to.
    ''' </summary>
    Dim oldrecordnum As Integer

    ''' <summary>
    ''' Prefix label of the column being edited, such as "SD" or "TXT". It is empty when the column
    ''' has no meaning for the record type, which sends CellEndEdit to its Case Else and restores
    ''' the stored value.
    ''' </summary>
    Dim typeofvariable As String

    ''' <summary>
    ''' Grid column of the current cell, also used as the field index into surveyrec; it is read
    ''' after each GET_CELL_COORDS call.
    ''' </summary>
    Dim colnumber As Short

    Dim dbltempvariable As Double
    ''' <summary>
    ''' Form-level loop counter shared by createlistrecord and listrecordsCellMouseClick; the nested
    ''' calls work only because each caller's ic loop has ended before createlistrecord reuses it.
    ''' </summary>
    Dim ic As Integer
    Dim CodeText As String
    ''' <summary>
    ''' Column 6 text split on attributeseparator; element 0 goes into the code box of the edit
    ''' frame.
    ''' </summary>
    Dim codearray() As String

    ''' <summary>
    ''' Redraws grid row currentindex from surveyrec: column 0 shows the type and is locked, and
    ''' every cell gets a ButtonFace background. The type then picks the colours and the prefixes
    ''' that CellBeginEdit and CellEndEdit later strip and restore. For untyped rows, a leading "."
    ''' or "+" also rewrites surveyrec, so this routine changes data as well as the display.
    ''' </summary>
    Public Sub createlistrecord(ByRef currentindex As Integer)

        listrecords.Item(0, currentindex).Value = surveyrec(0, currentindex)
        listrecords.Item(0, currentindex).ReadOnly = True
        For ic = 0 To 6
            listrecords.Item(ic, currentindex).Style.BackColor = System.Drawing.SystemColors.ButtonFace
        Next ic
        ' Option Compare Text makes these type matches case-insensitive.
        Select Case surveyrec(0, currentindex)

            Case "Coord"
                For ic = 0 To 6
                    listrecords.Item(ic, currentindex).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Next ic
                ' Only the point number carries a prefix; the three coordinate values are shown
                ' raw and column 5 is blanked.
                listrecords.Item(1, currentindex).Value = "PN " & surveyrec(1, currentindex)
                listrecords.Item(2, currentindex).Value = surveyrec(2, currentindex)
                listrecords.Item(3, currentindex).Value = surveyrec(3, currentindex)
                listrecords.Item(4, currentindex).Value = surveyrec(4, currentindex)
                listrecords.Item(5, currentindex).Value = ""
                listrecords.Item(6, currentindex).Value = surveyrec(6, currentindex)
                ' Text holding more than one comma-separated value gets its own colour; for
                ' example "TREE,OAK" splits into two elements, so UBound is 1.
                If UBound(Split(surveyrec(6, currentindex), ",")) > 0 Then
                    listrecords.Item(6, currentindex).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF00FF)
                End If

            Case "Orient"
                For ic = 0 To 6
                    listrecords.Item(ic, currentindex).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                Next ic
                For ic = 5 To 6
                    listrecords.Item(ic, currentindex).Value = ""
                Next ic

                listrecords.Item(1, currentindex).Value = "OP " & surveyrec(1, currentindex)
                listrecords.Item(2, currentindex).Value = "BP " & surveyrec(2, currentindex)
                listrecords.Item(3, currentindex).Value = "BC " & surveyrec(3, currentindex)
                listrecords.Item(4, currentindex).Value = "BS " & surveyrec(4, currentindex)


            Case "PC"
                For ic = 0 To 6
                    listrecords.Item(ic, currentindex).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(&H40C0)
                Next ic
                For ic = 1 To 6
                    listrecords.Item(ic, currentindex).Value = ""
                Next ic
                ' PC rows show only column 1, with every other value cell blanked.
                listrecords.Item(1, currentindex).Value = surveyrec(1, currentindex)
                'NB Do NOT enter any other values

            Case "HT"
                For ic = 0 To 6
                    listrecords.Item(ic, currentindex).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF00FF)
                Next ic

                For ic = 3 To 6
                    listrecords.Item(ic, currentindex).Value = ""
                Next ic
                listrecords.Item(1, currentindex).Value = "HI " & surveyrec(1, currentindex)
                listrecords.Item(2, currentindex).Value = "TH " & surveyrec(2, currentindex)


            ' Shot and Face2 use the same layout, with column 6 coloured apart from the measured
            ' columns.
            Case "Shot", "Face2"

                For ic = 0 To 5
                    listrecords.Item(ic, currentindex).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(&H0)
                Next ic
                listrecords.Item(6, currentindex).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)

                listrecords.Item(1, currentindex).Value = "OP " & surveyrec(1, currentindex)
                listrecords.Item(2, currentindex).Value = "FP " & surveyrec(2, currentindex)
                listrecords.Item(3, currentindex).Value = "SD " & surveyrec(3, currentindex)
                listrecords.Item(4, currentindex).Value = "AR " & surveyrec(4, currentindex)
                listrecords.Item(5, currentindex).Value = "ZE " & surveyrec(5, currentindex)
                listrecords.Item(6, currentindex).Value = surveyrec(6, currentindex)

                If UBound(Split(surveyrec(6, currentindex), ",")) > 0 Then
                    listrecords.Item(6, currentindex).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF00FF)
                End If

            ' Same layout as Shot, but with no colour for multi-value text.
            Case "Trav"


                For ic = 0 To 5
                    listrecords.Item(ic, currentindex).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC000C0)
                Next ic
                listrecords.Item(6, currentindex).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)

                listrecords.Item(1, currentindex).Value = "OP " & surveyrec(1, currentindex)
                listrecords.Item(2, currentindex).Value = "FP " & surveyrec(2, currentindex)
                listrecords.Item(3, currentindex).Value = "SD " & surveyrec(3, currentindex)
                listrecords.Item(4, currentindex).Value = "AR " & surveyrec(4, currentindex)
                listrecords.Item(5, currentindex).Value = "ZE " & surveyrec(5, currentindex)
                listrecords.Item(6, currentindex).Value = surveyrec(6, currentindex)

            ' Any other type, Note among them, shows only its text in column 6.
            Case Else

                For ic = 0 To 6
                    listrecords.Item(ic, currentindex).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)
                Next ic

                For ic = 1 To 6
                    listrecords.Item(ic, currentindex).Value = ""
                Next ic

                ' A leading "." joins the text onto the previous row with a space. For example, a
                ' previous row "FENCE" and this row ".OLD" become "FENCE OLD" and "OLD". The dot
                ' is removed from surveyrec, so a later redraw does not join it again; on row 0
                ' only the dot is removed.
                If Microsoft.VisualBasic.Left(surveyrec(6, currentindex), 1) = "." Then

                    surveyrec(6, currentindex) = Mid(surveyrec(6, currentindex), 2)
                    listrecords.Item(6, currentindex).Value = surveyrec(6, currentindex)
                    If currentindex > 0 Then
                        surveyrec(6, currentindex - 1) = surveyrec(6, currentindex - 1) & " " & surveyrec(6, currentindex)
                        listrecords.Item(6, currentindex - 1).Value = surveyrec(6, currentindex - 1)
                    End If

                ElseIf Microsoft.VisualBasic.Left(surveyrec(6, currentindex), 1) = "+" Then

                    ' A leading "+" works the same way but joins with a comma, so "TREE" and
                    ' "+OAK" become "TREE,OAK". The previous row then counts as holding several
                    ' values when it is redrawn.
                    surveyrec(6, currentindex) = Mid(surveyrec(6, currentindex), 2)
                    listrecords.Item(6, currentindex).Value = surveyrec(6, currentindex)
                    If currentindex > 0 Then
                        surveyrec(6, currentindex - 1) = surveyrec(6, currentindex - 1) & "," & surveyrec(6, currentindex)
                        listrecords.Item(6, currentindex - 1).Value = surveyrec(6, currentindex - 1)
                    End If

                Else

                    listrecords.Item(6, currentindex).Value = surveyrec(6, currentindex)
                End If

        End Select
    End Sub
    ''' <summary>
    ''' The replace label and its Proceed button are enabled only when there is search text, and
    ''' focus then moves straight to the replacement box.
    ''' </summary>
    Private Sub txt_searchfor_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txt_searchfor.Leave
        If txt_searchfor.Text = "" Then
            lbl_replacewith.Enabled = False
            cmd_txtrep_proceed.Enabled = False
        Else
            lbl_replacewith.Enabled = True
            cmd_txtrep_proceed.Enabled = True

            txt_replace.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Edit frames are placed 170 pixels above the bottom of the form's current height, so they
    ''' follow a resize the next time a row is selected.
    ''' </summary>
    Public Sub get_currentsizes()

        masterformheight = Me.Height

        topofeditboxes = (masterformheight - 170)

    End Sub
    ''' <summary>
    ''' Finishes any pending move from oldrecordnum to recordnum, then shows the edit frame that
    ''' fits the selected record and sets typeofvariable for the current column.
    ''' </summary>
    Private Sub listrecordsCellMouseClick()
        Dim formercoords(6) As String
        Dim ib As Integer

        get_currentsizes()


        If listrecords.CurrentRow.Index < 0 Then
            listrecords.Rows(1).Selected = True
        End If

        ' During a resection the selection does nothing further here, so the frames and any
        ' pending move stay as they are.
        If resection_active = True Then
            Exit Sub
        End If

        ' Every edit frame is hidden first, so only the one for the selected type is shown below.
        cell_text.Visible = False
        Frame_ss.Visible = False

        Frame_bs.Visible = False
        Frame_th.Visible = False
        Frame_note.Visible = False
        Frame_occpt.Visible = False

        ADDSURVEY.Visible = False
        addingnewpoint = False

        delete.Text = "To Note"


        ' Takes the record out of oldrecordnum, shifts the rows in between by one towards the gap,
        ' then puts the record at recordnum, redrawing each changed row.
        If moverecactive = True Then

            For ic = 0 To 6
                formercoords(ic) = surveyrec(ic, oldrecordnum)

            Next ic
            ' Moving up, for example with old 5 and new 2: rows 5, 4 and 3 take the values of rows
            ' 4, 3 and 2, and the saved record lands in row 2.
            If oldrecordnum > recordnum Then
                For ib = oldrecordnum To recordnum + 1 Step -1

                    For ic = 0 To 6
                        surveyrec(ic, ib) = surveyrec(ic, ib - 1)
                    Next ic

                    createlistrecord(ib)



                Next ib
            Else

                ' Moving down, for example with old 2 and new 5: rows 2, 3 and 4 take the values
                ' of rows 3, 4 and 5, and the saved record lands in row 5. When both are equal,
                ' the loop is skipped.
                For ib = oldrecordnum To recordnum - 1

                    For ic = 0 To 6
                        surveyrec(ic, ib) = surveyrec(ic, ib + 1)
                    Next ic
                    createlistrecord(ib)


                Next ib
            End If

            For ic = 0 To 6
                surveyrec(ic, recordnum) = formercoords(ic)
            Next ic

            createlistrecord(recordnum)

            moverecactive = False
            moveactive.Visible = False

        End If

        ' Cleared so that a column not listed below leaves no prefix from the previous selection.
        typeofvariable = ""




        Select Case surveyrec(0, recordnum)
            Case "Shot", "Face2"

                Frame_ss.Visible = True
                Frame_ss.Top = topofeditboxes
                Frame_ss.Left = leftofboxes
                ss_occpt.Text = "Station " & surveyrec(1, recordnum)

                ss_ptnum.Text = surveyrec(2, recordnum)
                ss_dist.Text = surveyrec(3, recordnum)
                ss_brg.Text = surveyrec(4, recordnum)
                ss_vert.Text = surveyrec(5, recordnum)
                CodeText = surveyrec(6, recordnum)

                codearray = Split(CodeText, attributeseparator)
                Call showattributes(4)
                ' The Else branch covers an empty split result, leaving the whole text as the
                ' code.
                If UBound(codearray) > -1 Then
                    ss_code.Text = codearray(0)
                Else
                    ss_code.Text = CodeText
                End If

                ' These labels match the prefixes createlistrecord writes into the row, so the
                ' begin and end edit handlers can strip them.
                Select Case colnumber

                    Case 1
                        typeofvariable = "OP"
                    Case 2
                        typeofvariable = "FP"
                    Case 3
                        typeofvariable = "SD"
                    Case 4
                        typeofvariable = "AR"
                    Case 5
                        typeofvariable = "ZE"
                    Case 6
                        typeofvariable = "TXT"

                End Select

            Case "Coord"
                addingnewpoint = False
                Frame_occpt.Visible = True
                Frame_occpt.Top = topofeditboxes
                Frame_occpt.Left = leftofboxes
                TextBox_op_ptnum.Text = surveyrec(1, recordnum)

                TextBox_op_east.Text = surveyrec(2, recordnum)

                TextBox_op_north.Text = surveyrec(3, recordnum)

                TextBox_op_rl.Text = surveyrec(4, recordnum)
                CodeText = surveyrec(6, recordnum)
                codearray = Split(CodeText, attributeseparator)
                Call showattributes(0)
                If UBound(codearray) > -1 Then
                    TextBox_op_code.Text = codearray(0)
                Else
                    TextBox_op_code.Text = CodeText
                End If

                ' createlistrecord writes no EC, NC or ZC prefix, so stripping finds nothing and
                ' the values pass through. Column 5 is not listed, so edits to it are discarded.
                Select Case colnumber

                    Case 1
                        typeofvariable = "PN"

                    Case 2
                        typeofvariable = "EC"

                    Case 3
                        typeofvariable = "NC"

                    Case 4
                        typeofvariable = "ZC"

                    Case 6
                        typeofvariable = "TXT"
                End Select

            Case "Orient"

                Select Case colnumber

                    Case 1

                        typeofvariable = "OP"
                    Case 2

                        typeofvariable = "BP"

                    Case 3
                        typeofvariable = "BC"

                    Case 4

                        typeofvariable = "BS"

                End Select

                Frame_bs.Visible = True
                Frame_bs.Top = topofeditboxes
                Frame_bs.Left = leftofboxes
                bs_op.Text = surveyrec(1, recordnum)
                bs_bs.Text = surveyrec(2, recordnum)
                bs_calc.Text = surveyrec(3, recordnum)
                bs_set.Text = surveyrec(4, recordnum)

            Case "HT"
                Select Case colnumber
                    Case 1
                        typeofvariable = "HI"

                    Case 2
                        typeofvariable = "TH"

                End Select

                Frame_th.Visible = True
                Frame_th.Top = topofeditboxes
                Frame_th.Left = leftofboxes
                TH_HEIGHT.Text = surveyrec(2, recordnum)
                IH_height.Text = surveyrec(1, recordnum)

            ' PC rows open no frame; column 1 holds free text stored as typed.
            Case "PC"
                Call GET_CELL_COORDS()
                typeofvariable = "PC"

            Case "Note"

                Call checkifconvertednote()

                Frame_note.Visible = True
                Frame_note.Top = topofeditboxes
                Frame_note.Left = leftofboxes
                note_note.Text = surveyrec(6, recordnum)


                Select Case colnumber

                    ' Column 0 is listed but sets nothing, leaving typeofvariable empty.
                    Case 0

                    Case 6
                        typeofvariable = "TXT"

                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Removes the type prefix before editing starts, so the user edits only the value.
    ''' </summary>
    Private Sub listrecords_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles listrecords.CellBeginEdit

        If resection_active = True Then
            Exit Sub
        End If


        Call GET_CELL_COORDS()

        ' This local string hides the cell_text control used in listrecordsCellMouseClick.
        Dim cell_text As String = listrecords.Item(colnumber, recordnum).Value
        If Mid(cell_text, 1, Len(typeofvariable)) = typeofvariable Then
            ' For example "SD 12.345" with typeofvariable "SD" becomes "12.345". With an empty
            ' typeofvariable the test always passes and the text is only trimmed.
            listrecords.Item(colnumber, recordnum).Value = Trim(Mid(cell_text, Len(typeofvariable) + 1))
        End If

    End Sub

    Private Sub listrecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listrecords.SelectionChanged
        ' The previous row is saved before GET_CELL_COORDS runs; the move, the delete range and
        ' CellEndEdit all depend on it.
        oldrecordnum = recordnum
        Call GET_CELL_COORDS()


        ' Shift-selecting passes the range from the previous row to the new one to
        ' listrecords_delete.
        If My.Computer.Keyboard.ShiftKeyDown = True Then

            Call listrecords_delete(oldrecordnum, recordnum)
        ElseIf My.Computer.Keyboard.CtrlKeyDown = True Then

            ' Ctrl-click switches move mode on, and listrecordsCellMouseClick then at once moves
            ' the previous row's record to the clicked row. If move mode was already on, Ctrl
            ' cancels it and nothing moves.
            If moverecactive = True Then
                moverecactive = False
            Else
                moverecactive = True
            End If

        End If

        Call listrecordsCellMouseClick()

    End Sub

    ''' <summary>
    ''' Writes the edited cell back into surveyrec after checks by type, then redisplays the stored
    ''' value with its prefix. Input that fails the checks leaves surveyrec unchanged, and the old
    ''' value reappears.
    ''' </summary>
    Private Sub listrecords_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles listrecords.CellEndEdit

        ' Editing ends after the selection may have moved, so the edited row is taken from
        ' oldrecordnum.
        recordnum = oldrecordnum

        Call GET_CELL_COORDS()

        ' The type in column 0 cannot be changed here; the stored type is put back.
        If colnumber = 0 Then
            ' no changes for 0 column
            listrecords.Item(colnumber, recordnum).Value = surveyrec(colnumber, recordnum)
            Exit Sub

        End If


        Dim cell_text As String = listrecords.Item(colnumber, recordnum).Value
        If Mid(cell_text, 1, Len(typeofvariable)) = typeofvariable Then cell_text = Trim(Mid(cell_text, Len(typeofvariable) + 1))


        Select Case typeofvariable
            Case "HI"

                ' checkisreal results above -999 count as valid. HI is written whenever it is
                ' valid, even if unchanged.
                If checkisreal(cell_text) > -999 Then

                    ' "###0.000#" keeps three or four decimals, so 1.5 shows as "1.500" and
                    ' 1.23456 as "1.2346".
                    surveyrec(colnumber, recordnum) = Format(Val(cell_text), "###0.000#")


                End If


                listrecords.Item(colnumber, recordnum).Value = typeofvariable & " " & surveyrec(colnumber, recordnum)

            Case "TH"

                ' TH, SD and the coordinate cases store only when the numeric value differs from
                ' the stored one.
                If Val(surveyrec(colnumber, recordnum)) <> Val(cell_text) Then
                    If checkisreal(cell_text) > -999 Then
                        surveyrec(colnumber, recordnum) = Format(Val(cell_text), "###0.000#")

                    End If


                End If

                listrecords.Item(colnumber, recordnum).Value = typeofvariable & " " & surveyrec(colnumber, recordnum)

            Case "SD"

                If Val(surveyrec(colnumber, recordnum)) <> Val(cell_text) Then
                    If checkisreal(cell_text) > -999 Then
                        ' "###0.0000###" keeps four to seven decimals, so 12.3 becomes "12.3000".
                        surveyrec(colnumber, recordnum) = Format(Val(cell_text), "###0.0000###")
                    End If


                End If

                listrecords.Item(colnumber, recordnum).Value = typeofvariable & " " & surveyrec(colnumber, recordnum)


            ' PC text is stored exactly as typed and shown with no prefix.
            Case "PC"

                surveyrec(colnumber, recordnum) = cell_text
                listrecords.Item(colnumber, recordnum).Value = surveyrec(colnumber, recordnum)

            Case "EC", "NC", "ZC"

                ' The cell is refreshed only when the value changes, so an unchanged entry keeps
                ' the text the user typed.
                If Val(surveyrec(colnumber, recordnum)) <> Val(cell_text) Then

                    If checkisreal(cell_text) > -999 Then
                        surveyrec(colnumber, recordnum) = Format(Val(cell_text), "###0.0000###")
                    End If

                    listrecords.Item(colnumber, recordnum).Value = surveyrec(colnumber, recordnum)
                End If

            ' Point identifiers are stored as typed, with no numeric check.
            Case "FP", "PN", "OP", "BP"


                surveyrec(colnumber, recordnum) = cell_text
                listrecords.Item(colnumber, recordnum).Value = typeofvariable & " " & surveyrec(colnumber, recordnum)

            Case "TXT" 'any text in new information


                ' Free text is stored without a prefix and only when it differs.
                If surveyrec(colnumber, recordnum) <> cell_text Then
                    surveyrec(colnumber, recordnum) = cell_text
                    listrecords.Item(colnumber, recordnum).Value = surveyrec(colnumber, recordnum)
                End If

            Case "AR", "ZE"
                ' checkisangle turns the text into a number, with -999 or below meaning invalid.
                ' The result is stored to four decimals only when it differs from the stored
                ' value.
                dbltempvariable = checkisangle(CStr(cell_text))


                If Val(surveyrec(colnumber, recordnum)) <> Val(dbltempvariable) Then

                    If dbltempvariable > -999 Then
                        surveyrec(colnumber, recordnum) = Format(Val(dbltempvariable), "###0.0000")

                    End If


                End If

                listrecords.Item(colnumber, recordnum).Value = typeofvariable & " " & surveyrec(colnumber, recordnum)

            Case "BC", "BS"

                dbltempvariable = checkisangle(CStr(cell_text))
                If Val(surveyrec(colnumber, recordnum)) <> Val(dbltempvariable) Then

                    If dbltempvariable > -999 Then
                        surveyrec(colnumber, recordnum) = Format(Val(dbltempvariable), "###0.0000")
                    End If
                End If

                listrecords.Item(colnumber, recordnum).Value = typeofvariable & " " & surveyrec(colnumber, recordnum)

            ' Columns with no type label are not editable, so the stored value replaces whatever
            ' was typed.
            Case Else

                listrecords.Item(colnumber, recordnum).Value = surveyrec(colnumber, recordnum)

        End Select

    End Sub

    Private Sub TextBox_op_code_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_op_code.TextChanged

    End Sub



    ''' <summary>
    ''' Two buttons share this close action.
    ''' </summary>
    Private Sub cmd_closecoords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_closecoords.Click, CommandButton2.Click
        Me.Close()


    End Sub

    ''' <summary>
    ''' Closes the form, clears collatecontrol, then starts stringer_connect_start.
    ''' </summary>
    Private Sub ToolStripMenuItem21_Click(sender As Object, e As System.EventArgs) Handles ToolStripMenuItem21.Click

        Me.Close()

        collatecontrol = False
        Call stringer_connect_start()

    End Sub

    ''' <summary>
    ''' Lets the user pick a CSV or RW5 control file, starting in the folder of the current data
    ''' file, and loads its points by file type.
    ''' </summary>
    Private Sub ToolStripMenuItem22_Click(sender As Object, e As System.EventArgs) Handles ToolStripMenuItem22.Click
        Dim i As Integer
        Dim thepath As String
        Dim ans As Object

        On Error GoTo errhand

        thepath = "C:"
        controlfilename = datafilename
        ' Scans back to the last backslash, so "D:\jobs\site.rw5" gives the folder "D:\jobs\" and
        ' the name "site.rw5". With no backslash, the folder stays "C:".
        For i = Len(datafilename) To 1 Step -1

            If Mid(datafilename, i, 1) = "\" Then
                thepath = Mid(datafilename, 1, i)
                controlfilename = Mid(datafilename, i + 1)
                Exit For
            End If
        Next i

        CD_OPENFILE.InitialDirectory = thepath

        CD_OPENFILE.FileName = ""
        CD_OPENFILE.Title = "Select Control File"
        CD_OPENFILE.Filter = "CSV|*.CSV|RW5|*.RW5"

        CD_OPENFILE.ShowDialog()


        ' Upper-casing makes the extension test match "x.csv" as "CSV". A cancelled dialog leaves
        ' an empty name that matches neither case.
        controlfilename = StrConv(CD_OPENFILE.FileName, VbStrConv.Uppercase)
        Select Case Microsoft.VisualBasic.Right(controlfilename, 3)
            Case "RW5"
                Call getcontroldata()
            Case "CSV"
                Call getcontroldatacsv()
        End Select


        ' num_xctl is a zero-based count, so 0 means one point, and the message shows num_xctl +
        ' 1.
        If num_xctl > -1 Then
            ans = MsgBox(Format(num_xctl + 1, "####") & " Points Added" & vbCrLf & "Add to RW5 file?", MsgBoxStyle.YesNo)

            If ans = vbYes Then
                Call embedxcontrol()
            End If
        End If

        ' Set after every run that reaches this line, whether or not any points were loaded.
        savextracontrol = "set"

        Exit Sub

' Any runtime error in this routine ends here and shows the same cancellation message.
errhand:
        MsgBox("Control File Access Cancelled")

    End Sub


End Class

' Keeps three editable preset lists for a BricsCAD add-in: line types, text styles and pre-entered
' text lines, each stored under a base folder. It also lists commands with descriptions read from
' XTRA.LST, and double-clicking one sends it to the drawing. All three preset panels share one row
' buffer, string_arraylist, so arraycount and ARRAY_RECORD only describe the panel loaded last.
' Opening a panel reloads the buffer from its file and discards unsaved rows. Load must run first
' to set STRKEYFILEPATH_pr, and each save handler writes the shared buffer back as comma-joined
' rows.
Option Compare Text
Imports System.Runtime.InteropServices.Marshal
Imports Infralution.Licensing
Imports Microsoft.Win32
Imports System.IO.File
Imports System.Windows.Forms.MessageBox
Imports BricscadApp
Imports BricscadDb
Imports BricscadGe

Partial Public Class STRINGERX

    ''' <summary>
    ''' Set by cb_textentry_Click to the textcont.DAT path; savepretext writes there, so a pre-text
    ''' add or save only works after that panel has been opened.
    ''' </summary>
    Dim STRCONTFILEPATH As String       'PRE-ENTERED TEXT
    ''' <summary>
    ''' Column 0 holds an upper-cased command name, or a raw "*" separator line. Column 1 holds its
    ''' description, with file lines joined by single spaces. Rows 0 to counter are valid.
    ''' </summary>
    Dim commandseq(150, 1) As String
    ''' <summary>
    ''' Shared row buffer for whichever panel was opened last. Column 0 is the entry name. Columns 1
    ''' to 5 hold line properties, or 1 to 7 hold text-style properties; pre-text uses column 0
    ''' only. Rows 0 to 100 give room for 101 entries.
    ''' </summary>
    Dim string_arraylist(100, 7) As String
    Dim TEMPARRAY(7) As String
    ''' <summary>
    ''' Index of the last valid row in string_arraylist, or -1 when the current list is empty;
    ''' loaders and deletes reset it from the list's Items.Count.
    ''' </summary>
    Dim arraycount As Integer
    ''' <summary>
    ''' Shared loop counters for the save routines; some handlers declare their own local i and j
    ''' instead.
    ''' </summary>
    Dim i As Short
    Dim j As Short

    ''' <summary>
    ''' Appends the text box as a new last row, selects it, and then rewrites textcont.DAT. The file
    ''' is rewritten even when the box is empty.
    ''' </summary>
    Private Sub CB_ADDPRETEXT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_ADDPRETEXT.Click
        If Len(TB_PRETEXT.Text) > 0 Then
            LB_PRETEXT.Items.Add(TB_PRETEXT.Text)
            ' The newly added item's index, which is also the new last row, so savepretext writes
            ' it out.
            arraycount = LB_PRETEXT.Items.Count - 1
            LB_PRETEXT.SelectedIndex = arraycount
            string_arraylist(arraycount, 0) = TB_PRETEXT.Text
        End If
        savepretext()
    End Sub

    ''' <summary>
    ''' Shows the line-type panel, clears the property labels and loads LINETYPE.DAT. Each
    ''' comma-separated line becomes one row, and its first field is shown in co_LIST. A line may
    ''' hold at most eight fields, the buffer's column count.
    ''' </summary>
    Private Sub CB_LINES_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_LINES.Click
        fr_LTsettings.Visible = True
        FR_PRETEXT.Visible = False
        fr_textsettings.Visible = False
        lb1.Text = "Line Type"
        LB1T.Text = ""
        lb2.Text = "Layer"
        LB2T.Text = ""
        lb3.Text = "Line Colour"
        LB3T.Text = ""
        lb4.Text = "Layer Colour"
        LB4T.Text = ""
        lb5.Text = "Layer Linetype"
        LB5T.Text = ""

        ' Kept in a shared variable so cm_linesave_Click writes back to the same file.
        STRLINEFILEPATH = STRKEYFILEPATH_pr & "LINES\LINETYPE.DAT"
        ' File number 2 is reused by every preset load and save, so only one of those files is
        ' open at a time.
        FileOpen(2, STRLINEFILEPATH, OpenMode.Input)
        ' The Finally block closes file 2 even if reading or splitting a line throws.
        Try
        arraycount = 0
        co_LIST.Items.Clear()
        Do Until EOF(2)
            Dim LINE_INPUT As String = LineInput(2)
            Dim LINEARRAY As Object = Split(LINE_INPUT, ",")
            For i As Short = 0 To UBound(LINEARRAY)
                string_arraylist(arraycount, i) = LINEARRAY(i)
            Next i

            co_LIST.Items.Add(string_arraylist(arraycount, 0))

            arraycount = arraycount + 1
        Loop
        Finally
        FileClose(2)
        End Try
        ' Resets arraycount from the combo count, so it ends at the last loaded row, e.g. 4 lines
        ' give 3.
        arraycount = co_LIST.Items.Count - 1
        ' Selecting item 0 changes the combo text, which runs co_LIST_TextChanged and fills the
        ' labels from row 0.
        co_LIST.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Overwrites the pre-text file with column 0 of rows 0 to arraycount, one per line; output
    ''' mode truncates the old contents first.
    ''' </summary>
    Private Sub savepretext()
        FileOpen(2, STRCONTFILEPATH, OpenMode.Output)
        For i = 0 To arraycount
            PrintLine(2, string_arraylist(i, 0))

        Next i
        FileClose(2)
    End Sub

    ''' <summary>
    ''' Replaces the selected row's text with the text box and rebuilds the list from the buffer,
    ''' then rewrites the file. The rebuilt list has no selection until the user picks again.
    ''' </summary>
    Private Sub CB_SAVEPRETEXT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_SAVEPRETEXT.Click
        If Len(TB_PRETEXT.Text) > 0 AndAlso LB_PRETEXT.SelectedIndex > -1 Then
            string_arraylist(LB_PRETEXT.SelectedIndex, 0) = TB_PRETEXT.Text
            LB_PRETEXT.Items.Clear()
            For counter As Long = 0 To arraycount
                LB_PRETEXT.Items.Add(string_arraylist(counter, 0))
            Next counter
        End If
        savepretext()
    End Sub

    ''' <summary>
    ''' Same load pattern as CB_LINES_Click, but for textstyl.DAT, where each row has a name plus
    ''' seven style fields.
    ''' </summary>
    Private Sub cb_text_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cb_text.Click
        fr_textsettings.Visible = True
        fr_LTsettings.Visible = False
        FR_PRETEXT.Visible = False
        ' Places the text panel where the line panel sits, so the panels share one spot on the
        ' form.
        fr_textsettings.Top = fr_LTsettings.Top
        LBTT1.Text = ""
        LBTT2.Text = ""
        LBTT3.Text = ""
        LBTT4.Text = ""
        LBTT5.Text = ""
        LBTT6.Text = ""
        LBTT7.Text = ""

        STRTEXTFILEPATH = STRKEYFILEPATH_pr & "TEXTSTYL\textstyl" & ".DAT"
        FileOpen(2, STRTEXTFILEPATH, OpenMode.Input)
        Try
        arraycount = 0
        co_text.Items.Clear()
        Do Until EOF(2)
            Dim LINE_INPUT As Object = LineInput(2)
            Dim LINEARRAY As Object = Split(LINE_INPUT, ",")
            For i = 0 To UBound(LINEARRAY)
                string_arraylist(arraycount, i) = LINEARRAY(i)
            Next i
            co_text.Items.Add(string_arraylist(arraycount, 0))

            arraycount = arraycount + 1
        Loop
        Finally
        FileClose(2)
        End Try
        arraycount = co_text.Items.Count - 1

        co_text.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Loads textcont.DAT whole lines without splitting, so commas stay inside the stored text.
    ''' Column 0 of each row holds one line.
    ''' </summary>
    Private Sub cb_textentry_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cb_textentry.Click
        FR_PRETEXT.Visible = True

        fr_LTsettings.Visible = False
        fr_textsettings.Visible = False
        FR_PRETEXT.Top = fr_LTsettings.Top


        STRCONTFILEPATH = STRKEYFILEPATH_pr & "TEXTSTYL\textcont" & ".DAT"
        FileOpen(2, STRCONTFILEPATH, OpenMode.Input)

        LB_PRETEXT.Items.Clear()
        arraycount = 0
        Do Until EOF(2)
            Dim LINE_INPUT As Object = LineInput(2)
            LB_PRETEXT.Items.Add(LINE_INPUT)
            string_arraylist(arraycount, 0) = LINE_INPUT

            arraycount = arraycount + 1
        Loop
        arraycount = LB_PRETEXT.Items.Count - 1
        FileClose(2)

        LB_PRETEXT.SelectedIndex = 0
    End Sub

    Private Sub cm_addline_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cm_addline.Click
        Dim outpoint As Object
        Dim temp As Object
        Dim DUMMY(0) As Short
        ' The form is hidden so the user can pick in the drawing, and it is shown again at
        ' ETITHWES on every path.
        Me.Hide()
        Dim pr As AcadEntity = Nothing

        ' A cancelled pick or any COM failure jumps straight to ETITHWES, which skips the label
        ' updates and only re-shows the form.
        On Error GoTo ETITHWES
        App.ActiveDocument.Utility.GetEntity(pr, outpoint, "Select the LINE")

        ' Option Compare Text makes this check case-insensitive.
        If pr.ObjectName <> "AcDbLine" Then
            MsgBox("Not a LINE - " & pr.ObjectName)

        Else
            LB1T.Text = pr.Linetype
            LB2T.Text = pr.Layer
            ' Reads the entity's layer from the layer table to show that layer's own colour and
            ' linetype alongside the entity's values.
            temp = App.ActiveDocument.Layers.Item(pr.Layer)
            If pr.color = ACAD_COLOR.acByLayer Then
                LB3T.Text = "ByLayer"
            Else
                ' A non-ByLayer colour is shown as its plain number, since the format string is
                ' empty.
                LB3T.Text = Format(pr.color, "")
            End If

            LB5T.Text = temp.color
            LB4T.Text = temp.linetype

            ' Switches to name-entry mode; tb_newlt_Exit later stores the labels under the typed
            ' name and restores these controls.
            cm_addline.Visible = False
            cm_delline.Visible = False
            co_LIST.Visible = False
            lb_prompt.Visible = True
            tb_newlt.Visible = True
            tb_newlt.Text = ""
            tb_newlt.Focus()
        End If
ETITHWES:
        Me.Show()
    End Sub

    ''' <summary>
    ''' Picks a sample text entity and copies its style, layer, height, colour, font file, oblique
    ''' angle and width factor into the labels. It then waits for a name in TB_NEWTS, as
    ''' cm_addline_Click does for lines.
    ''' </summary>
    Private Sub cm_addtext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cm_addtext.Click
        Dim outpoint As Object
        Dim myfont As Object
        Dim DUMMY(0) As Short
        Me.Hide()

        Dim pr As AcadEntity = Nothing
        Dim CUROBJ As Object
        Dim TEMPCOLOUR As Object

        On Error GoTo ETEXTSHOW
        App.ActiveDocument.Utility.GetEntity(pr, outpoint, "Select the Sample TEXT")

        If pr.ObjectName <> "AcDbText" Then
            MsgBox("Not TEXT.")
        Else
            LBTT1.Text = CObj(pr).StyleName
            LBTT2.Text = pr.Layer
            myfont = App.ActiveDocument.TextStyles.Item(CObj(pr).StyleName)
            curscale = currentscale()
            If pr.color = ACAD_COLOR.acByLayer Then
                LBTT4.Text = "ByLayer"
            Else
                LBTT4.Text = Format(pr.color, "")
            End If

            LBTT5.Text = myfont.fontFile

            ' The height is stored relative to the drawing scale when one is set; e.g. height 250
            ' at scale 100 shows 2.5.
            If curscale > 0 Then
                LBTT3.Text = CObj(pr).height / curscale
            Else
                LBTT3.Text = CObj(pr).height
            End If
            ' Converts the style's oblique angle from radians to degrees with one decimal place;
            ' e.g. 0.2618 gives 15.0.
            LBTT6.Text = Format(180.0 * myfont.ObliqueAngle / 3.14159265358979, "##.0")
            LBTT7.Text = myfont.Width
            cm_addtext.Visible = False
            cm_deltext.Visible = False
            co_text.Visible = False
            lb_prompt.Visible = True
            TB_NEWTS.Visible = True
            TB_NEWTS.Text = ""
            TB_NEWTS.Left = 10
            TB_NEWTS.Focus()

        End If
ETEXTSHOW:
        Me.Show()
    End Sub

    Private Sub cm_delline_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cm_delline.Click

        ' ARRAY_RECORD is the combo index saved by co_LIST_TextChanged; -1 means nothing is
        ' selected, so nothing is deleted.
        If ARRAY_RECORD > -1 Then
            ' Count - 2 is the last index after one entry is removed.
            arraycount = co_LIST.Items.Count - 2
            ' Rows after the deleted one shift up one place. With 4 rows and row 1 deleted, row 2
            ' moves to 1 and row 3 moves to 2. When the last row is deleted, no shift is needed.
            If ARRAY_RECORD <= arraycount Then

                For i As Long = ARRAY_RECORD + 1 To arraycount + 1

                    For j As Long = 0 To 5
                        string_arraylist(i - 1, j) = string_arraylist(i, j)
                    Next j

                Next i

            End If

            co_LIST.Items.Clear()
            For i As Long = 0 To arraycount
                co_LIST.Items.Add(string_arraylist(i, 0))
            Next i
            ' Deleting the only entry leaves the list empty, and no entry is then selected.
            If co_LIST.Items.Count > 0 Then co_LIST.SelectedIndex = 0
            arraycount = co_LIST.Items.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected text style the same way as cm_delline_Click, but moves all eight
    ''' columns of each later row.
    ''' </summary>
    Private Sub cm_deltext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cm_deltext.Click
        If ARRAY_RECORD > -1 Then
            arraycount = co_text.Items.Count - 2


            If ARRAY_RECORD <= arraycount Then
                For i As Long = ARRAY_RECORD + 1 To arraycount + 1
                    For j As Long = 0 To 7
                        string_arraylist(i - 1, j) = string_arraylist(i, j)
                    Next j

                Next i
            End If
            co_text.Items.Clear()
            For i As Long = 0 To arraycount
                co_text.Items.Add(string_arraylist(i, 0))
            Next i
            If co_text.Items.Count > 0 Then co_text.SelectedIndex = 0
            arraycount = co_text.Items.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' Rewrites LINETYPE.DAT from rows 0 to arraycount as six comma-joined fields, the layout
    ''' CB_LINES_Click reads back. It should follow the line panel's load, because the buffer is
    ''' shared.
    ''' </summary>
    Private Sub cm_linesave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cm_linesave.Click
        FileOpen(2, STRLINEFILEPATH, OpenMode.Output)
        Dim line_print As String
        For i = 0 To arraycount
            line_print = string_arraylist(i, 0)
            For j = 1 To 5
                line_print = line_print & "," & string_arraylist(i, j)
            Next j
            PrintLine(2, line_print)
        Next i
        FileClose(2)
    End Sub

    ''' <summary>
    ''' Rewrites textstyl.DAT from rows 0 to arraycount as eight comma-joined fields, matching what
    ''' cb_text_Click splits.
    ''' </summary>
    Private Sub cm_textsave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cm_textsave.Click
        FileOpen(2, STRTEXTFILEPATH, OpenMode.Output)
        Dim line_print As String
        For i = 0 To arraycount
            line_print = string_arraylist(i, 0)
            For j = 1 To 7
                line_print = line_print & "," & string_arraylist(i, j)
            Next j
            PrintLine(2, line_print)
        Next i

        FileClose(2)

    End Sub

    ''' <summary>
    ''' Records the selected row in ARRAY_RECORD for delete and shows its seven style fields. Typed
    ''' text that matches no item gives -1, which leaves the labels as they were.
    ''' </summary>
    Private Sub co_text_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles co_text.TextChanged
        ARRAY_RECORD = co_text.SelectedIndex
        If ARRAY_RECORD > -1 Then
            LBTT1.Text = string_arraylist(ARRAY_RECORD, 1)
            LBTT2.Text = string_arraylist(ARRAY_RECORD, 2)
            LBTT3.Text = string_arraylist(ARRAY_RECORD, 3)
            LBTT4.Text = string_arraylist(ARRAY_RECORD, 4)
            LBTT5.Text = string_arraylist(ARRAY_RECORD, 5)
            LBTT6.Text = string_arraylist(ARRAY_RECORD, 6)
            LBTT7.Text = string_arraylist(ARRAY_RECORD, 7)
        End If
    End Sub

    ''' <summary>
    ''' Same as co_text_TextChanged for line types, showing columns 1 to 5.
    ''' </summary>
    Private Sub co_LIST_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles co_LIST.TextChanged
        ARRAY_RECORD = co_LIST.SelectedIndex

        If ARRAY_RECORD > -1 Then
            LB1T.Text = string_arraylist(ARRAY_RECORD, 1)
            LB2T.Text = string_arraylist(ARRAY_RECORD, 2)
            LB3T.Text = string_arraylist(ARRAY_RECORD, 3)
            LB4T.Text = string_arraylist(ARRAY_RECORD, 4)
            LB5T.Text = string_arraylist(ARRAY_RECORD, 5)
        End If
    End Sub

    Private Sub lb_commands_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lb_commands.SelectedIndexChanged
        ' recordnum is also set by LB_PRETEXT, so it holds whichever list changed selection last.
        recordnum = lb_commands.SelectedIndex
        tb_cmd_descr.Text = commandseq(recordnum, 1)
    End Sub

    ''' <summary>
    ''' Parses XTRA.LST. A "\" line starts a new command, named by the rest of the line in upper
    ''' case. A "*" line adds a "****" separator. Any other line is appended to the current entry's
    ''' description; e.g. "\zoomx", "Zoom to", "extents" gives ZOOMX with "Zoom to extents". The
    ''' file must begin with a marker line, because counter starts at -1.
    ''' </summary>
    Public Sub GETCOMMANDS()
        Dim LINE_INPUT As String
        Dim lcounter As Short
        lcounter = 1
        counter = -1
        FileOpen(lcounter, STRKEYFILEPATH, OpenMode.Input)
        Do Until EOF(lcounter)
            LINE_INPUT = LineInput(lcounter)
            Select Case Strings.Left(LINE_INPUT, 1)
                Case "\" : counter = counter + 1
                    commandseq(counter, 0) = UCase(Mid(LINE_INPUT, 2))
                    lb_commands.Items.Add(UCase(Mid(LINE_INPUT, 2)))

                Case "*" : lb_commands.Items.Add("****")
                    counter = counter + 1
                    commandseq(counter, 0) = LINE_INPUT
                Case Else
                    If commandseq(counter, 1) = "" Then
                        commandseq(counter, 1) = LINE_INPUT
                    Else
                        commandseq(counter, 1) = commandseq(counter, 1) & " " & LINE_INPUT
                    End If
            End Select


        Loop
        FileClose(lcounter)
        lb_commands.SelectedIndex = 0
        recordnum = lb_commands.SelectedIndex
        tb_cmd_descr.Text = commandseq(recordnum, 1)
    End Sub

    Private Sub lb_commands_DblClick(ByVal Cancel As Microsoft.Vbe.Interop.Forms.ReturnBoolean)


    End Sub

    Private Sub LB_PRETEXT_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LB_PRETEXT.SelectedIndexChanged
        ' Copies the selected pre-text into the edit box, so CB_SAVEPRETEXT_Click can write the
        ' edited version back.
        TB_PRETEXT.Text = LB_PRETEXT.Text
        recordnum = LB_PRETEXT.SelectedIndex
    End Sub

    ''' <summary>
    ''' Stores the edited description and rewrites XTRA.LST in the layout GETCOMMANDS reads. While
    ''' more than 60 characters remain, each line breaks at the first space at or after position 50.
    ''' For example, a 75-character text with a space at 55 gives a 54-character line, then the last
    ''' 20 characters. Because lines are rejoined with single spaces on load, this wrapping
    ''' round-trips.
    ''' </summary>
    Private Sub tb_cmd_descr_AfterUpdate()
        commandseq(recordnum, 1) = tb_cmd_descr.Text
        FileOpen(2, STRKEYFILEPATH, OpenMode.Output)
        Dim record1 As Object
        Dim spcpos As Integer
        For i = 0 To counter
            If Strings.Left(commandseq(i, 0), 1) = "*" Then
                PrintLine(2, commandseq(i, 0))
            Else
                PrintLine(2, "\" & commandseq(i, 0))
                record1 = commandseq(i, 1)
                Do While Len(record1) > 60
                    spcpos = InStr(50, record1, " ", CompareMethod.Text)
                    If spcpos > 0 Then
                        PrintLine(2, Strings.Left(record1, spcpos - 1))
                        record1 = Mid(record1, spcpos + 1)
                    Else
                        PrintLine(2, record1)
                        record1 = ""
                    End If
                Loop
                If Len(record1) > 0 Then PrintLine(2, record1)
            End If
        Next i
        FileClose(2)
        MsgBox("File Updated")
    End Sub

    Private Sub tb_newlt_Exit(ByVal Cancel As Microsoft.Vbe.Interop.Forms.ReturnBoolean)

        ' With a name typed, the picked properties become a new last row, and it is selected.
        ' Otherwise the labels are refilled from the current selection, undoing the values shown
        ' by the pick.
        If Len(tb_newlt.Text) > 0 Then
            co_LIST.Visible = True
            co_LIST.Items.Add(tb_newlt.Text)
            arraycount = co_LIST.Items.Count - 1

            string_arraylist(arraycount, 0) = tb_newlt.Text
            string_arraylist(arraycount, 1) = LB1T.Text
            string_arraylist(arraycount, 2) = LB2T.Text
            string_arraylist(arraycount, 3) = LB3T.Text
            string_arraylist(arraycount, 4) = LB4T.Text
            string_arraylist(arraycount, 5) = LB5T.Text
            co_LIST.SelectedIndex = arraycount
            tb_newlt.Text = ""

            tb_newlt.Visible = False
        Else
            Call co_LIST_TextChanged(co_LIST, New System.EventArgs())
        End If
        fr_LTsettings.Enabled = True
        cm_addline.Visible = True
        cm_delline.Visible = True
        co_LIST.Visible = True
        lb_prompt.Visible = False
        tb_newlt.Visible = False
    End Sub

    Private Sub TB_NEWTS_Exit(ByVal Cancel As Microsoft.Vbe.Interop.Forms.ReturnBoolean)

        ' Mirrors tb_newlt_Exit for text styles, storing all seven label values in columns 1 to 7.
        If Len(TB_NEWTS.Text) > 0 Then
            co_text.Visible = True
            co_text.Items.Add(TB_NEWTS.Text)
            arraycount = co_text.Items.Count - 1
            string_arraylist(arraycount, 0) = TB_NEWTS.Text
            string_arraylist(arraycount, 1) = LBTT1.Text
            string_arraylist(arraycount, 2) = LBTT2.Text
            string_arraylist(arraycount, 3) = LBTT3.Text
            string_arraylist(arraycount, 4) = LBTT4.Text
            string_arraylist(arraycount, 5) = LBTT5.Text
            string_arraylist(arraycount, 6) = LBTT6.Text
            string_arraylist(arraycount, 7) = LBTT7.Text
            co_text.SelectedIndex = arraycount
            TB_NEWTS.Text = ""
            TB_NEWTS.Visible = False
        Else
            Call co_text_TextChanged(co_text, New System.EventArgs())
        End If
        fr_textsettings.Enabled = True
        cm_addtext.Visible = True
        cm_deltext.Visible = True
        co_text.Visible = True
        lb_prompt.Visible = False
        TB_NEWTS.Visible = False
    End Sub

    Private Sub UserForm_Activate()

    End Sub

    Private Sub UserForm_Initialize()

    End Sub

    Private Sub STRINGERX_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' If reading the registry value or any later step fails, error_handler sets a default
        ' folder prefix. Resume Next then continues with the statement after the one that failed.
        NAME_OF_FORM = Me.Text
        On Error GoTo error_handler
        If sub_registry.StringerData = Nothing Then getbasefolder()
        LB_STRINGERSA.Text = STRINGERVERSION
        STRKEYFILEPATH_pr = sub_registry.StringerData & "ADITCAD\"
        STRKEYFILEPATH = STRKEYFILEPATH_pr & "XTRA.LST"
        keyfilepath.Text = STRKEYFILEPATH

        fr_textsettings.Top = 10
        Call GETCOMMANDS()


        Exit Sub
error_handler:
        MsgBox("Registry Entry has not been set. Using Default Path   C:\stringer")
        STRKEYFILEPATH_pr = "c:\stringer\ADITCAD\"
        Resume Next


    End Sub

    Private Sub STRINGERX_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        Hide()
    End Sub

    ''' <summary>
    ''' Hides the form as closing begins; e.Cancel is left unset, so the close still goes ahead.
    ''' </summary>
    Private Sub STRINGERX_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        Hide()
    End Sub

    Private Sub lb_commands_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lb_commands.MouseDoubleClick
        ' "****" entries are separators rather than commands. For a real command, the trailing
        ' space acts as Enter on the CAD command line.
        If lb_commands.Text = "****" Then Exit Sub
        Me.Hide()
        App.ActiveDocument.SendCommand(lb_commands.Text & " ")
    End Sub

    Private Sub fr_LTsettings_Enter(sender As Object, e As EventArgs) Handles fr_LTsettings.Enter

    End Sub
End Class

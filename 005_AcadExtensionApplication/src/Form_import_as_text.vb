' Shows a dialog that imports survey points from a comma-separated text file and lets the user
' choose how code, elevation and point-number text are placed, before handing off to place_text.
' On load it restores settings from a fixed settings file, reads a correlation table that maps
' three-character codes to descriptions and colours, fills the layer list from the active
' document, and then asks at once for the coordinate file. File number 1 is shared by the
' settings, correlation and coordinate readers, so each must close it before the next one opens
' it. STORE_VALUES writes the same settings back through file number 2. Option Compare Text makes
' the string comparisons here ignore case, such as "false", "R", "SDB", "Maximum" and the colour
' names.
Option Compare Text

Imports Bricscad.ApplicationServices
Imports BricscadApp
Imports BricscadDb
Imports BricscadEditor

Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime

Partial Public Class Form_import_as_text
    ''' <summary>
    ''' The point currently being built. read_coord_file fills it, and collate_and_draw also uses it
    ''' as its loop variable.
    ''' </summary>
    Private coord_point As coordinate_data
    Private list_of_points As List(Of coordinate_data)
    ''' <summary>
    ''' ln and line_array are scratch buffers reused by every reader in this form. They hold the
    ''' last raw line and its comma-split fields.
    ''' </summary>
    Private ln As String
    Private line_array() As String
    ''' <summary>
    ''' Path of the correlation table. It is persisted as the first line of the settings file and
    ''' shown on Button_correlationFile.
    ''' </summary>
    Private code_list_file As String
    ''' <summary>
    ''' Stays empty until a coordinate file is picked, so a type change before then makes
    ''' read_coord_file return at once.
    ''' </summary>
    Private COORDINATE_FILE As String = ""
    ''' <summary>
    ''' Fallback layer for points whose code has no match. The settings file and the layer combo
    ''' both overwrite it.
    ''' </summary>
    Private Default_layer_name As String = "999-Unknown"

    Private Sub Form_import_as_text_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = Panel1.Width + 30
        Me.Height = Panel1.Height + 60
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = New Icon(Me.GetType, "StringerSurveyS.ico")

        ' Defaults for the three text styles. Later settings lines only switch a value away from
        ' these, so a missing or short line leaves the default in place.
        code_text = New text_values(True, "L", 90)
        elevation_text = New text_values(True, "L", 45)
        ptnum_text = New text_values(True, "R", 90)

        ' This runs before the settings are read. The SelectedIndex it sets fires the layer combo
        ' handler, and the stored layer name read below then replaces the name that handler
        ' picked.
        populate_layer_list()

        ' If this changes the index, the handler re-reads COORDINATE_FILE, which is still empty,
        ' so nothing is loaded yet.
        ComboBox_TYPE.SelectedIndex = 0

        Try
            'Tells Visual Basic which file to open.
            'Should be recorded in Stringer Data folder C:\programdata
            FileOpen(1, "C:\programdata\Import_as_text.txt", Microsoft.VisualBasic.OpenMode.Input)
            ' The settings file is read line by line in the order STORE_VALUES writes it:
            ' correlation path, decimals, layer, three text-style lines, then the display size.
            ' Each step after the first is guarded by EOF, so an older, shorter file still loads.
            code_list_file = LineInput(1)
            If Not EOF(1) Then
                ln = LineInput(1)
                ' Implicit conversion of the text line into NUM_DECIMALS.
                NUM_DECIMALS = ln
            End If

            If Not EOF(1) Then
                Default_layer_name = LineInput(1)
            End If

            If Not EOF(1) Then
                ln = LineInput(1)
                ' Each text-style line is "flag,justification,angle". For example "false,R,45"
                ' turns code text off, right-justifies it and sets the angle to 45. Too few fields
                ' throws, and the Catch keeps whatever was already applied.
                line_array = Split(ln, ",")
                Try
                    If line_array(0) = "false" Then
                        code_text.place_text = False
                    End If
                    If line_array(1) = "R" Then
                        code_text.justification = "R"
                    End If
                    If IsNumeric(line_array(2)) Then
                        code_text.text_angle = Val(line_array(2))
                    End If
                Catch
                    'most likely does not exist yet. Stick with defaults
                End Try
            End If

            If Not EOF(1) Then
                ln = LineInput(1)
                line_array = Split(ln, ",")
                Try
                    If line_array(0) = "false" Then
                        elevation_text.place_text = False
                    End If
                    If line_array(1) = "R" Then
                        elevation_text.justification = "R"
                    End If
                    If IsNumeric(line_array(2)) Then
                        elevation_text.text_angle = Val(line_array(2))
                    End If
                Catch
                    'most likely does not exist yet. Stick with defaults
                End Try
            End If
            If Not EOF(1) Then
                ln = LineInput(1)
                line_array = Split(ln, ",")
                Try
                    If line_array(0) = "false" Then
                        ptnum_text.place_text = False
                    End If
                    ' Point numbers default to right justification, so only "L" is tested here,
                    ' the reverse of the two blocks above.
                    If line_array(1) = "L" Then
                        ptnum_text.justification = "L"
                    End If
                    If IsNumeric(line_array(2)) Then
                        ptnum_text.text_angle = Val(line_array(2))
                    End If
                Catch
                    'most likely does not exist yet. Stick with defaults
                End Try

            End If
            If Not EOF(1) Then
                ln = LineInput(1)
                ' "Maximum" restores the expanded layout. Any other text gives the compact one.
                If ln = "Maximum" Then
                    toggle_display(True)
                Else
                    toggle_display(False)
                End If
            End If
            FileClose(1)
        Catch
            ' Reached when the settings file is missing or unreadable. The user must pick a
            ' correlation file, and the settings are then written fresh so the next load succeeds.
            FileClose(1)
            code_list_file = CHOOSE_CORRELATION_FILE("")
            ' When the picker is cancelled CHOOSE_CORRELATION_FILE returns Nothing, and in VB
            ' Nothing compares equal to "", so the form closes here.
            If code_list_file = "" Then
                Me.Close()
                Exit Sub
            End If
            STORE_VALUES()
        End Try

        Dim TooltipCorrelation As New ToolTip
        Button_correlationFile.Text = code_list_file
        TooltipCorrelation.SetToolTip(Button_correlationFile, code_list_file)
        ' The correlation table is read only after the settings file has been closed, because both
        ' use file number 1.
        READ_CORRELATION_FILE()


        'sets fields
        CheckBox_code.Checked = code_text.place_text
        CODE_JUST.Text = code_text.justification
        code_angle.Value = code_text.text_angle

        CheckBox_elevation.Checked = elevation_text.place_text
        elev_just.Text = elevation_text.justification
        elevation_angle.Value = elevation_text.text_angle

        CheckBox_point_number.Checked = ptnum_text.place_text
        ptnum_just.Text = ptnum_text.justification
        ptnum_angle.Value = ptnum_text.text_angle

        NumericUpDown1.Value = NUM_DECIMALS
        ' A stored layer that is now off, locked, frozen or absent is missing from the filtered
        ' list. It is added so it can still be shown as the selection.
        If Not ComboBox_layernames.Items.Contains(Default_layer_name) Then
            ComboBox_layernames.Items.Add(Default_layer_name)
        End If

        ComboBox_layernames.Text = Default_layer_name


        ' Opening the form goes straight to the coordinate file picker. Cancelling it closes the
        ' form.
        select_coordinate_file()

    End Sub
    ''' <summary>
    ''' Returns the chosen path, or Nothing when cancelled. The form closes on cancel only if no
    ''' correlation file was set before, because then there is nothing to fall back to.
    ''' </summary>
    Public Function CHOOSE_CORRELATION_FILE(ByVal EXISTING_FILE As String) As String
        OpenFileDialog1.Title = "Select Code Allocation File"
        OpenFileDialog1.FileName = "Import_text_Codelist.csv"
        OpenFileDialog1.InitialDirectory = ""
        OpenFileDialog1.Filter = "Code List File|*.csv|Stringer Data Base Correlation File|*.SDB"
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim X As String = OpenFileDialog1.FileName
            CHOOSE_CORRELATION_FILE = X
        Else
            If EXISTING_FILE = "" Then Me.Close()
        End If
    End Function
    ''' <summary>
    ''' Rebuilds correlation_of_codes and ListView1 from code_list_file. The first line is skipped
    ''' as a header, and each later line is "code,description[,colour]".
    ''' </summary>
    Public Sub READ_CORRELATION_FILE()
        Dim THIS_FILE_IS_SDB As Boolean = False
        Dim dd As String

        ' Database correlation files ignore any third column and keep colour 7. The extension test
        ' ignores case because of Option Compare Text.
        If Microsoft.VisualBasic.Right(code_list_file, 3) = "SDB" Then THIS_FILE_IS_SDB = True

        Try
            ' An open failure is swallowed here. The first LineInput below then throws, the Catch
            ' takes it, and the table is left empty.
            FileOpen(1, code_list_file, Microsoft.VisualBasic.OpenMode.Input)
        Catch
        End Try

        ListView1.Items.Clear()
        correlation_of_codes = New Dictionary(Of String, correlation)
        Try
            ln = LineInput(1)
            ' A line with fewer than two fields throws on line_array(1). That ends the whole loop,
            ' and the rows added so far are kept.
            Do While Not EOF(1)
                ln = LineInput(1)
                line_array = Split(ln, ",")
                dd = line_array(0)

                If IsNumeric(dd) Then
                    ' Numeric codes below 100 are padded to three digits, so "5" becomes "005" and
                    ' "42" becomes "042". They then match the three-character keys
                    ' collate_and_draw looks up.
                    If Val(dd) < 100 Then
                        dd = Format(Val(dd), "000")
                    End If
                End If

                ' On a duplicate code the first row wins, and later rows with the same code are
                ' ignored.
                If Not correlation_of_codes.ContainsKey(dd) Then
                    ' Cleared before filling, so nothing from the previous row carries into this
                    ' entry.
                    correlation_data = Nothing
                    Dim stringer_event As New ListViewItem
                    stringer_event.Text = dd
                    stringer_event.SubItems.Add(line_array(1))
                    correlation_data.description = line_array(1)
                    correlation_data.colour = 7
                    ' The colour column takes either a number, used as is, or a name mapped to the
                    ' standard colour numbers 1 to 7. For example "cyan" gives 4. An unknown name
                    ' falls back to 7.
                    If Not THIS_FILE_IS_SDB And UBound(line_array) > 1 Then
                        If IsNumeric(line_array(2)) Then
                            correlation_data.colour = Val(line_array(2))
                        Else
                            Select Case line_array(2)
                                Case "red"
                                    correlation_data.colour = 1
                                Case "yellow"
                                    correlation_data.colour = 2
                                Case "green"
                                    correlation_data.colour = 3
                                Case "cyan"
                                    correlation_data.colour = 4
                                Case "blue"
                                    correlation_data.colour = 5
                                Case "magenta"
                                    correlation_data.colour = 6
                                Case "white"
                                    correlation_data.colour = 7
                                Case Else
                                    correlation_data.colour = 7
                            End Select
                        End If
                    End If

                    stringer_event.SubItems.Add(correlation_data.colour)
                    ListView1.Items.Add(stringer_event)
                    correlation_of_codes.Add(dd, correlation_data)

                End If

            Loop
        Catch

        Finally
            FileClose(1)
        End Try


    End Sub

    ''' <summary>
    ''' Lists only layers that can take new text. It skips DEFPOINTS, external-reference layers
    ''' (whose names contain "|"), and layers that are off, locked or frozen.
    ''' </summary>
    Public Sub populate_layer_list()

        Dim passed As Boolean
        For Each alayer As AcadLayer In sub_registry.App.ActiveDocument.Layers
            passed = True
            If UCase(alayer.Name) = "DEFPOINTS" Then passed = False
            If InStr(1, alayer.Name, "|") > 0 Then passed = False
            If Not alayer.LayerOn Then passed = False
            If alayer.Lock Then passed = False
            If alayer.Freeze Then passed = False

            If passed Then
                ComboBox_layernames.Items.Add(alayer.Name)
            End If
        Next
        ' Selects the first eligible layer. This fires the combo handler, which sets
        ' Default_layer_name.
        ComboBox_layernames.SelectedIndex = 0

    End Sub
    ''' <summary>
    ''' Picks the coordinate file and loads it. Cancelling closes the form, and any error raised
    ''' while reading is swallowed, leaving whatever had been loaded.
    ''' </summary>
    Public Sub select_coordinate_file()

        OpenFileDialog1.Title = "Select File to Import"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = ""
        OpenFileDialog1.Filter = "TXT Coordinate File|*.TXT|CSV Coordinate File|*.CSV"

        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            COORDINATE_FILE = OpenFileDialog1.FileName
            Try
                read_coord_file(COORDINATE_FILE)
            Catch

            End Try

        Else
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Replaces points_array and ListView2 with the file's contents. ComboBox_TYPE decides the
    ''' column layout, except for rows long enough to hold several points.
    ''' </summary>
    Public Sub read_coord_file(ByVal filetoread As String)
        ''runs the whole way through and loads up a global array of required coordinates
        If filetoread = "" Then Exit Sub

        FileOpen(1, filetoread, Microsoft.VisualBasic.OpenMode.Input)
        points_array = New List(Of coordinate_data)
        ListView2.Items.Clear()
        Try
            Do While Not EOF(1)
                ln = LineInput(1)

                ' Blank lines are skipped. A trailing blank line can still reach the split below
                ' as an empty row.
                Do While ln.Length = 0 And Not EOF(1)
                    ln = LineInput(1)
                Loop

                line_array = Split(ln, ",")
                ' A row with more than seven fields is read as repeated groups of code, two
                ' coordinates and elevation, each without a point number. Eight fields give two
                ' points, from ct = 0 and ct = 4. A trailing incomplete group throws, and the
                ' inner Catch drops it.
                If UBound(line_array) > 6 Then
                    ' The column-type choice does not apply to these rows, so it is disabled.
                    ComboBox_TYPE.Enabled = False

                    Dim ct As Long
                    For ct = 0 To UBound(line_array) Step 4
                        Try
                            coord_point = New coordinate_data("-", line_array(ct + 1), line_array(ct + 2))
                            coord_point.elevation = line_array(ct + 3)
                            coord_point.code = line_array(ct)

                            Dim stringer_point As New ListViewItem
                            stringer_point.Text = coord_point.ptnum
                            stringer_point.SubItems.Add(Format(coord_point.easting, "0.000"))
                            stringer_point.SubItems.Add(Format(coord_point.northing, "0.000"))
                            stringer_point.SubItems.Add(Format(coord_point.elevation, "0.000"))
                            stringer_point.SubItems.Add(coord_point.code)
                            ListView2.Items.Add(stringer_point)

                            points_array.Add(coord_point)

                        Catch

                        End Try

                    Next


                Else
                    ComboBox_TYPE.Enabled = True


                    ' Layouts 0 and 1 start with a point number, and 2 and 3 have none. Within
                    ' each pair the two coordinate columns are passed in swapped order. Layout 4
                    ' starts with the code. A non-numeric elevation is stored as -999, and a row
                    ' too short for its layout throws and ends reading.
                    Select Case ComboBox_TYPE.SelectedIndex
                        Case 0
                            coord_point = New coordinate_data(line_array(0), line_array(1), line_array(2))
                            If UBound(line_array) > 2 Then
                                If IsNumeric(line_array(3)) Then
                                    coord_point.elevation = line_array(3)
                                Else
                                    coord_point.elevation = -999
                                End If
                            End If
                            If UBound(line_array) > 3 Then
                                'reading master code file with elevations
                                coord_point.code = line_array(4)
                            End If

                        Case 1
                            coord_point = New coordinate_data(line_array(0), line_array(2), line_array(1))
                            If UBound(line_array) > 2 Then
                                If IsNumeric(line_array(3)) Then
                                    coord_point.elevation = line_array(3)
                                Else
                                    coord_point.elevation = -999
                                End If
                            End If
                            If UBound(line_array) > 3 Then
                                'reading master code file with elevations
                                coord_point.code = line_array(4)
                            End If
                        Case 2
                            coord_point = New coordinate_data("-", line_array(0), line_array(1))
                            If UBound(line_array) > 1 Then
                                If IsNumeric(line_array(2)) Then
                                    coord_point.elevation = line_array(2)
                                Else
                                    coord_point.elevation = -999
                                End If
                            End If
                            If UBound(line_array) > 2 Then
                                'reading master code file with elevations
                                coord_point.code = line_array(3)
                            End If
                        Case 3
                            coord_point = New coordinate_data("-", line_array(1), line_array(0))
                            If UBound(line_array) > 1 Then
                                If IsNumeric(line_array(2)) Then
                                    coord_point.elevation = line_array(2)
                                Else
                                    coord_point.elevation = -999
                                End If
                            End If
                            If UBound(line_array) > 2 Then
                                'reading master code file with elevations
                                coord_point.code = line_array(3)
                            End If
                        Case 4
                            coord_point = New coordinate_data("-", line_array(1), line_array(2))
                            If UBound(line_array) > 2 Then
                                If IsNumeric(line_array(3)) Then
                                    coord_point.elevation = line_array(3)
                                Else
                                    coord_point.elevation = -999
                                End If
                            End If
                            ' In layout 4 the code is the first column and is always present, so
                            ' it is not guarded by a length check.
                            coord_point.code = line_array(0)
                    End Select
                    ' Each ListView2 row shows the point number, both coordinates and elevation to
                    ' three decimals, and the code.
                    Dim stringer_point As New ListViewItem
                    stringer_point.Text = coord_point.ptnum
                    stringer_point.SubItems.Add(Format(coord_point.easting, "0.000"))
                    stringer_point.SubItems.Add(Format(coord_point.northing, "0.000"))
                    stringer_point.SubItems.Add(Format(coord_point.elevation, "0.000"))
                    stringer_point.SubItems.Add(coord_point.code)
                    ListView2.Items.Add(stringer_point)
                    points_array.Add(coord_point)
                End If
            Loop
        Catch

        Finally
            FileClose(1)
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        select_coordinate_file()
    End Sub
    ''' <summary>
    ''' One handler serves all three justification buttons. It flips the clicked one between "R" and
    ''' "L" (any text other than "R" becomes "R") and then copies all three buttons into their text
    ''' styles.
    ''' </summary>
    Private Sub CODE_JUST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CODE_JUST.Click, elev_just.Click, ptnum_just.Click
        If sender.Text = "R" Then
            sender.Text = "L"
        Else
            sender.Text = "R"
        End If
        code_text.justification = CODE_JUST.Text
        elevation_text.justification = elev_just.Text
        ptnum_text.justification = ptnum_just.Text
    End Sub

    Private Sub CheckBox_code_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_code.CheckedChanged
        code_text.place_text = sender.CHECKED
        CODE_JUST.Enabled = sender.Checked
        code_angle.Enabled = sender.Checked
    End Sub

    Private Sub CheckBox_elevation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_elevation.CheckedChanged
        elevation_text.place_text = sender.CHECKED
        elev_just.Enabled = sender.Checked
        elevation_angle.Enabled = sender.Checked
    End Sub

    Private Sub CheckBox_point_number_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_point_number.CheckedChanged
        ptnum_text.place_text = sender.CHECKED
        ptnum_just.Enabled = sender.Checked
        ptnum_angle.Enabled = sender.Checked
    End Sub

    Private Sub code_angle_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles code_angle.ValueChanged
        code_text.text_angle = code_angle.Value
    End Sub
    Private Sub elevation_angle_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles elevation_angle.ValueChanged
        elevation_text.text_angle = elevation_angle.Value
    End Sub
    ''' <summary>
    ''' Output mode truncates the settings file. The seven lines must stay in the order the Load
    ''' handler reads them.
    ''' </summary>
    Public Sub STORE_VALUES()
        ''print in order
        'C:\programdata\Import_as_text.txt
        'code_list_file
        'NUM_DECIMALS

        'Default_layer_name

        'code_text  bool, just, angle

        'elevation_text  bool, just, angle

        'ptnum_text  bool, just, angle
        FileOpen(2, "C:\programdata\Import_as_text.txt", Microsoft.VisualBasic.OpenMode.Output)
        PrintLine(2, code_list_file) 'location of code file

        ' Written as a whole number, since the Load handler reads the line back as a plain value.
        PrintLine(2, Format(NUM_DECIMALS, "0"))
        PrintLine(2, Default_layer_name)

        PrintLine(2, CREATE_STORE_STRING(code_text))
        PrintLine(2, CREATE_STORE_STRING(elevation_text))
        PrintLine(2, CREATE_STORE_STRING(ptnum_text))
        ' The expanded layout is remembered through the visibility of GroupBox_MasterControls,
        ' which toggle_display controls.
        If GroupBox_MasterControls.Visible Then
            PrintLine(2, "Maximum")
        Else
            PrintLine(2, "Minimum")
        End If

        FileClose(2)
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        NUM_DECIMALS = NumericUpDown1.Value
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Settings are saved first so the next import reopens with the same choices, layer and
        ' layout.
        STORE_VALUES()
        Me.Close()
        place_text(Default_layer_name, CheckBox_flatten.Checked, CheckBox_separate_layers.Checked) 'release the dogs
    End Sub


    ''' <summary>
    ''' Changing the layout re-reads the same file from scratch, so the list always reflects the
    ''' current column order.
    ''' </summary>
    Private Sub ComboBox_TYPE_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_TYPE.SelectedIndexChanged
        read_coord_file(COORDINATE_FILE)
    End Sub

    Private Sub ComboBox_layernames_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_layernames.SelectedIndexChanged
        Default_layer_name = ComboBox_layernames.Text
    End Sub

    Private Sub ptnum_angle_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ptnum_angle.ValueChanged
        ptnum_text.text_angle = ptnum_angle.Value
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Works out a layer name and colour for each point. The first three characters of the code are
    ''' the lookup key, so "012A" uses "012". A match gives the layer "code description" and the
    ''' table colour. Otherwise the point keeps Default_layer_name and colour 7.
    ''' </summary>
    Public Sub collate_and_draw()


        For Each coord_point In points_array
            Dim this_layer_name As String = Default_layer_name
            Dim mini_event_code As String
            Dim mini_event_description As String
            Dim mini_event_colour As Integer = 7

            ' Numeric codes shorter than three characters are padded here, so "5" becomes "005".
            If coord_point.code.Length < 3 And IsNumeric(coord_point.code) Then coord_point.code = Format(Val(coord_point.code), "000")

            ' Codes still shorter than three characters after padding, such as "5A", are not
            ' looked up and keep the defaults.
            If coord_point.code.Length >= 3 Then
                mini_event_code = Mid(coord_point.code, 1, 3)
                If correlation_of_codes.ContainsKey(mini_event_code) Then
                    correlation_data = correlation_of_codes(mini_event_code)

                    mini_event_description = mini_event_code & " " & correlation_data.description
                    mini_event_colour = correlation_data.colour
                    this_layer_name = mini_event_description
                End If

            End If

        Next

    End Sub
    ''' <summary>
    ''' A cancelled choice keeps the current file. A new one is saved to the settings and the table
    ''' is reloaded from it at once.
    ''' </summary>
    Private Sub Button_correlationFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_correlationFile.Click
        Dim px As String = CHOOSE_CORRELATION_FILE(code_list_file)
        If px = "" Then Exit Sub
        code_list_file = px
        Button_correlationFile.Text = code_list_file
        STORE_VALUES()
        READ_CORRELATION_FILE()

    End Sub

    ''' <summary>
    ''' Switches between the expanded layout, with the master controls, layout choice and both lists
    ''' at a fixed 760 by 476 and resizable, and the compact fixed dialog sized to Panel1.
    ''' </summary>
    Private Sub toggle_display(ByVal maximum_size As Boolean)
        GroupBox_MasterControls.Visible = maximum_size
        CheckBox_separate_layers.Visible = GroupBox_MasterControls.Visible
        ComboBox_TYPE.Visible = GroupBox_MasterControls.Visible
        ListView1.Visible = GroupBox_MasterControls.Visible
        ListView2.Visible = GroupBox_MasterControls.Visible

        If GroupBox_MasterControls.Visible Then
            Me.Height = 476
            Me.Width = 760
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
        Else
            Me.Width = Panel1.Width + 50
            Me.Height = Panel1.Height + 50
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        End If

    End Sub


    ''' <summary>
    ''' Double-clicking the form flips the layout. STORE_VALUES remembers the choice the next time
    ''' settings are saved.
    ''' </summary>
    Private Sub Form_import_as_text_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick
        toggle_display(Not GroupBox_MasterControls.Visible)

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub
End Class

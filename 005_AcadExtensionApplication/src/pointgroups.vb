' Drives a point-group dialog: the list on the left shows point_group_array, and choosing an entry
' loads that group's filters into the text boxes, rebuilds group_of_points and redraws the grid.
' Edits move back into the array in two ways. uppdatepointgroupdisplay keeps them in memory only,
' while Process_point_group also writes them to the drawing through xrecords_class.creategroup
' under a 1-based record name. The group index is kept in the shared POINT_COUNTER field, which
' most handlers reset from the list's SelectedIndex before use. Export, transform, table and
' comparison buttons hide the form and pass the current group_of_points to routines defined
' elsewhere. Option Compare Text makes every string comparison here case-insensitive, including
' the "contourable" name tests and the attribute tag matches.
Option Compare Text
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices


Partial Public Class pointgroups
    ''' <summary>
    ''' Starting view height for grid zooming; it is overwritten from VIEWSIZE before each zoom, so
    ''' this value is not used by the shown zoom.
    ''' </summary>
    Dim ZOOMVALUE As Double = 30
    ''' <summary>
    ''' Used both as a loop counter and as the index of the selected group; update_drawing_points
    ''' reads whatever value the last handler left here.
    ''' </summary>
    Dim POINT_COUNTER As Integer
    Dim KeyAscii As Short = 0
    ''' <summary>
    ''' Set by Button9 and read by displaypoints: while True, the next group shown is taken as the
    ''' second group of a comparison.
    ''' </summary>
    Dim waitingfor2ndgroup As Boolean = False
    ''' <summary>
    ''' Holds the first group's points captured by Button9 until the second group is chosen.
    ''' </summary>
    Dim groupofpoints2() As surveypoint
    Private Sub pointgroups_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        waitingfor2ndgroup = False
        Panel1.Enabled = True
        command_to_run_after_form = ""
        aecpoints = Nothing

        ' Style names are upper-cased for display; Option Compare Text keeps later comparisons
        ' against stored style names case-insensitive.
        point_styles.Items.Clear()
        For POINT_COUNTER = 0 To Pointstyles.Count - 1
            point_styles.Items.Add(Pointstyles(POINT_COUNTER).ToUpper)
        Next
        ListBoxofgroups.Items.Clear()
        ' Every group name is listed, and the group named "contourable" (in any letter case) is
        ' filtered once into aecpoints, which displaypoints uses to mark non-contourable points in
        ' red.
        For POINT_COUNTER = 0 To UBound(point_group_array)
            ListBoxofgroups.Items.Add(point_group_array(POINT_COUNTER).pointgroupname)
            If point_group_array(POINT_COUNTER).pointgroupname = "contourable" Then
                aecpoints = xrecords_class.filter_points(point_group_array(POINT_COUNTER))
            End If

        Next
        ' The order of these entries must match the Case numbers in Button4_Click, which selects
        ' the export format by index.
        ComboBox_exportgroup.Items.Add("SDR 20")
        ComboBox_exportgroup.Items.Add("SDR 33")
        ComboBox_exportgroup.Items.Add("CSV (P,E,N,Z,C)")
        ComboBox_exportgroup.Items.Add("CSV No Number (E,N,Z,C)")
        ComboBox_exportgroup.Items.Add("CSV (P,N,E,Z,C)")
        ComboBox_exportgroup.Items.Add("CSV No Number (N,E,Z,C)")
        ComboBox_exportgroup.Items.Add("GSI")
        ComboBox_exportgroup.Items.Add("ARE")
        ComboBox_exportgroup.SelectedIndex = 0
        ' Setting the index raises SelectedIndexChanged, which fills the filter boxes for group 0
        ' and draws the grid, so the list must be filled first.
        ListBoxofgroups.SelectedIndex = 0
    End Sub

    Private Sub ListBoxofgroups_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxofgroups.DoubleClick
        ' Every group's ordernumber is set to 1, and then the selected one is tested; because it
        ' was just set to 1, it ends at 0, so afterwards only the double-clicked group holds 0.
        For POINT_COUNTER = 0 To point_group_array.GetLength(0) - 1
            point_group_array(POINT_COUNTER).ordernumber = 1
            If POINT_COUNTER = ListBoxofgroups.SelectedIndex Then
                If point_group_array(POINT_COUNTER).ordernumber = 0 Then
                    point_group_array(POINT_COUNTER).ordernumber = 1

                Else
                    point_group_array(POINT_COUNTER).ordernumber = 0
                End If
            End If
        Next

        POINT_COUNTER = ListBoxofgroups.SelectedIndex
    End Sub

    Private Sub ListBoxofgroups_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxofgroups.MouseClick

    End Sub


    ''' <summary>
    ''' Copies the chosen group's filters into the controls and rebuilds group_of_points before
    ''' redrawing. Group 0 always holds every point, so its filter boxes and name are disabled;
    ''' other groups are built by xrecords_class.filter_points.
    ''' </summary>
    Private Sub ListBoxofgroups_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxofgroups.SelectedIndexChanged
        POINT_COUNTER = ListBoxofgroups.SelectedIndex
        With point_group_array(POINT_COUNTER)
            group_name.Text = .pointgroupname
            Include_raw.Text = .includeraw
            exclude_raw.Text = .excluderaw
            Include_elev.Text = .includeElev
            Exclude_Elev.Text = .excludeElev
            include_ptnums.Text = .include_pointnumbers
            exclude_ptnums.Text = .exclude_pointnumbers
            point_styles.Text = .pointstyle

            ' override_style is stored as 1 or 0 rather than a Boolean; any value other than 1
            ' shows as unchecked.
            If .override_style = 1 Then
                CheckBox_override.Checked = True
            Else
                CheckBox_override.Checked = False
            End If

            If POINT_COUNTER = 0 Then
                group_name.Enabled = False
                Dim u As Long = -1
                ' With no points in the drawing, group_of_points becomes Nothing, and
                ' displaypoints then shows the "No Points Satisfy Filters" placeholder.
                If all_pointsarray Is Nothing Then
                    group_of_points = Nothing
                Else
                    ' The array is sized to the point count and u starts at -1, so three points
                    ' fill indices 0, 1 and 2 in the collection's order.
                    ReDim group_of_points(all_pointsarray.Count - 1)
                    For Each aecpoint In all_pointsarray.Values.ToList
                        u = u + 1
                        group_of_points(u) = aecpoint
                    Next

                End If

                Include_raw.Enabled = False
                exclude_raw.Enabled = False
                Include_elev.Enabled = False
                Exclude_Elev.Enabled = False
                include_ptnums.Enabled = False
                exclude_ptnums.Enabled = False
            Else
                group_of_points = xrecords_class.filter_points(point_group_array(POINT_COUNTER))
                group_name.Enabled = True
                Include_raw.Enabled = True
                exclude_raw.Enabled = True
                Include_elev.Enabled = True
                Exclude_Elev.Enabled = True
                include_ptnums.Enabled = True
                exclude_ptnums.Enabled = True
            End If
        End With
        displaypoints()
    End Sub

    ''' <summary>
    ''' Centres the drawing on the double-clicked row's easting and northing while keeping the
    ''' current view height. The cells hold text formatted to three decimals, which is converted
    ''' back to Double here. Any error, such as a header row giving RowIndex -1, is swallowed and
    ''' the view is left unchanged.
    ''' </summary>
    Private Sub DataGridView1_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentDoubleClick
        Dim NewCenterpoint(2) As Double
        Try
            ZOOMVALUE = App.ActiveDocument.GetVariable("VIEWSIZE")
            Debug.Print(e.RowIndex, DataGridView1.CurrentCellAddress.Y)
            ' oPoint receives the row's point; grid row numbers match group_of_points indices
            ' because displaypoints fills rows in array order.
            oPoint = group_of_points(e.RowIndex)
            NewCenterpoint(0) = DataGridView1.Item(1, e.RowIndex).Value
            NewCenterpoint(1) = DataGridView1.Item(2, e.RowIndex).Value
            App.ActiveDocument.Application.ZoomCenter(NewCenterpoint, ZOOMVALUE)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Redraws the grid from group_of_points and, when a comparison is pending, starts it. An empty
    ''' or missing group gives a single blank placeholder column. Otherwise five columns are shown,
    ''' and each point number missing from the contourable group is coloured red.
    ''' </summary>
    Private Sub displaypoints()
        Dim dgv_width As Integer = DataGridView1.Width
        Dim pointcounter As Integer = -1
        Dim columncount As Integer = 0
        Dim tempboolean As Boolean = False
        DataGridView1.Refresh()

        DataGridView1.ForeColor = Color.Navy
        Try
            With DataGridView1

                If group_of_points Is Nothing Then
                    Label_numberofpoints.Text = "Number of Points in Group : 0"
                    .RowCount = 1
                    .ColumnCount = 1
                    .Columns.Item(0).Width = dgv_width
                    .Item(0, 0).Value = ""
                    .Columns.Item(0).HeaderText = "No Points Satisfy Filters"
                ElseIf group_of_points.Count = 0 Then
                    Label_numberofpoints.Text = "Number of Points in Group : 0"
                    .RowCount = 1
                    .ColumnCount = 1
                    .Columns.Item(0).Width = dgv_width
                    .Item(0, 0).Value = ""
                    .Columns.Item(0).HeaderText = "No Points Satisfy Filters"
                Else
                    Label_numberofpoints.Text = "Number of Points in Group : " & UBound(group_of_points) + 1
                    ' UBound plus one is the element count, so an array with indices 0 to 9 gives
                    ' ten rows.
                    .RowCount = UBound(group_of_points) + 1

                    .ColumnCount = 5

                    .Columns.Item(0).Width = 120
                    .Columns.Item(1).Width = 140
                    .Columns.Item(2).Width = 140
                    .Columns.Item(3).Width = 120
                    ' The first four columns use 520 pixels, and the code column gets the grid
                    ' width minus 550; a 900-pixel grid leaves it 350.
                    .Columns.Item(4).Width = dgv_width - 550


                    .Columns.Item(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns.Item(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns.Item(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns.Item(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns.Item(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                    .Columns.Item(0).HeaderText = "Pt Num"
                    .Columns.Item(1).HeaderText = "Easting"
                    .Columns.Item(2).HeaderText = "Northing"
                    .Columns.Item(3).HeaderText = "Elevation"
                    .Columns.Item(4).HeaderText = "Code"


                    For Each point In group_of_points
                        pointcounter = pointcounter + 1
                        .Item(0, pointcounter).Value = point.Number
                        .Item(1, pointcounter).Value = Format(point.Easting, "0.000")
                        .Item(2, pointcounter).Value = Format(point.Northing, "0.000")
                        ' An elevation of exactly -999 is shown as a blank cell.
                        If point.True_elevation <> -999 Then
                            .Item(3, pointcounter).Value = Format(point.True_elevation, "0.000")
                        Else
                            .Item(3, pointcounter).Value = ""
                        End If
                        .Item(4, pointcounter).Value = point.Rawdescription
                        tempboolean = False
                        ' Every row is reset to black first, so red from a previous display does
                        ' not stay on rows that are now contourable.
                        For columncount = 0 To 4
                            DataGridView1.Item(columncount, pointcounter).Style.ForeColor = Color.Black
                        Next
                        ' Inside the contourable group itself no point is checked, so every row
                        ' stays black.
                        If group_name.Text = "contourable" Then
                        Else
                            Try
                                ' A linear search by point number for each row; if aecpoints is
                                ' Nothing the loop throws, the catch leaves the flag False, and
                                ' the row turns red.
                                For Each aecpoint In aecpoints
                                    If aecpoint.Number = point.Number Then
                                        tempboolean = True
                                        Exit For
                                    End If
                                Next
                            Catch
                                tempboolean = False
                            End Try
                            If tempboolean = True Then
                            Else
                                For columncount = 0 To 4
                                    DataGridView1.Item(columncount, pointcounter).Style.ForeColor = Color.Red
                                Next
                            End If
                        End If
                    Next
                End If
            End With
            ' Second step of the comparison begun in Button9_Click: once the user picks another
            ' group, its points are compared with those saved earlier. The form is hidden and not
            ' shown again here.
            If waitingfor2ndgroup Then
                waitingfor2ndgroup = False
                Panel1.Enabled = True
                Me.Hide()
                Call comparepoints_pointgroup(groupofpoints2, group_of_points)
            End If
        Catch Ex As Exception
            MsgBox(Ex.Message)
            Label_numberofpoints.Text = "Number of Points in Group : 0"
            DataGridView1.RowCount = 1
            DataGridView1.ColumnCount = 1
            DataGridView1.Columns.Item(0).Width = 700
            DataGridView1.Item(0, 0).Value = ""
            DataGridView1.Columns.Item(0).HeaderText = "No Points Satisfy Filters"
            Panel1.Enabled = True
            waitingfor2ndgroup = False
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Call Process_point_group()
    End Sub
    ''' <summary>
    ''' Saves the selected group's controls into point_group_array and into the drawing record
    ''' "Stringer_group_" plus the 1-based index, so list entry 2 is stored as Stringer_group_3. It
    ''' then rebuilds the list, reselects the same entry and redisplays the group filtered by the
    ''' saved settings.
    ''' </summary>
    Public Sub Process_point_group()
        Dim temp_counter As Integer
        POINT_COUNTER = ListBoxofgroups.SelectedIndex
        With point_group_array(POINT_COUNTER)
            .pointgroupname = group_name.Text
            .includeraw = Include_raw.Text
            .excluderaw = exclude_raw.Text
            .pointstyle = point_styles.Text
            .includeElev = Include_elev.Text
            .excludeElev = Exclude_Elev.Text
            .include_pointnumbers = include_ptnums.Text
            .exclude_pointnumbers = exclude_ptnums.Text
            If CheckBox_override.Checked Then
                .override_style = 1
            Else
                .override_style = 0
            End If
            ' The contour override is cleared on every save, whatever it held before.
            .contouroverride = 0

            xrecords_class.creategroup("Stringer_group_" & POINT_COUNTER + 1, .pointgroupname, .includeraw, .excluderaw, .includeElev, .excludeElev, .pointstyle, POINT_COUNTER + 1, .override_style, .contouroverride, .include_pointnumbers, .exclude_pointnumbers)

        End With
        ' Rebuilding the list picks up a renamed group; reselecting the index raises
        ' SelectedIndexChanged, which reloads the controls from the values just stored.
        ListBoxofgroups.Items.Clear()
        For temp_counter = 0 To point_group_array.GetLength(0) - 1
            ListBoxofgroups.Items.Add(point_group_array(temp_counter).pointgroupname)
        Next
        ListBoxofgroups.SelectedIndex = POINT_COUNTER
        ' This refilters even group 0, replacing the full point list built by SelectedIndexChanged
        ' with the output of filter_points for group 0's settings.
        group_of_points = xrecords_class.filter_points(point_group_array(POINT_COUNTER))
        displaypoints()

    End Sub
    ''' <summary>
    ''' For the group at POINT_COUNTER with a style override, each point whose block name differs
    ''' from the override style is reinserted with that style. Its attributes are then refreshed,
    ''' along with its scale, layer and symbol. Points already using the style are left untouched.
    ''' </summary>
    Private Sub update_drawing_points()
        Dim COUNTER As Integer = 0

        REFRESH_POINTS(True)
        Dim num_decimals As String = "0"


        If point_group_array(POINT_COUNTER).override_style = 1 Then

            pointstyleoverride = point_group_array(POINT_COUNTER).pointstyle
            For COUNTER = 0 To UBound(group_of_points)
                point = group_of_points(COUNTER)
                ' Block names are compared case-insensitively under Option Compare Text.
                If pointstyleoverride <> point.blockref.Name Then
                    DELETE_X_SYMBOL(point)
                    point.blockref.Delete()
                    point.pointstyleblock = pointstyleoverride
                    ' The old block is deleted and stringer_addpoint builds a new one from the
                    ' updated pointstyleblock, so the later attribute edits act on the new
                    ' blockref.
                    stringer_addpoint(point)


                    Dim attri As Object = point.blockref.GetAttributes



                    Dim h As Long


                    For h = 0 To UBound(attri)
                        Dim tag As BricscadDb.AcadAttribute = attri(h)

                        ' Tag names such as "Description" match in any letter case because Select
                        ' Case follows Option Compare Text.
                        Select Case tag.TagString
                            Case "Description"
                                Dim curcode As String = Trim(UCase(attri(h).textString))
                                subcheckifstring.checkifstring(curcode)

                                Setkeyrecord(curcodeonly)
                            Case "num_decimals"
                                ' num_decimals is read here so that the second attribute pass
                                ' below can format coordinates at the precision stored on the
                                ' block.
                                point.num_decimals = CInt(attri(h).textstring)

                        End Select
                    Next
                    ' The decimal count becomes a Format pattern: 0 gives "0", 3 gives "0." plus
                    ' three zeros ("0.000"), and anything outside 0 to 5 falls back to three
                    ' decimals.
                    Select Case point.num_decimals
                        Case 0
                            num_decimals = "0"
                        Case 1 To 5
                            num_decimals = "0." & Strings.Left("0000000", point.num_decimals)
                        Case Else
                            num_decimals = "0.000"
                    End Select


                    For h = 0 To UBound(attri)
                        Dim tag As BricscadDb.AcadAttribute = attri(h)
                        Select Case tag.TagString
                            Case "elevation"
                                ' Any elevation of -999 or lower is written as an empty attribute.
                                If point.True_elevation <= -999 Then
                                    attri(h).textString = ""
                                Else
                                    attri(h).textString = Format(point.True_elevation, num_decimals)


                                End If
                            Case "easting"
                                attri(h).textString = Format(point.Easting, num_decimals)
                            Case "northing"
                                attri(h).textString = Format(point.Northing, num_decimals)
                            Case Else

                        End Select

                    Next

                    ' The key record is set again from curcodeonly before its scale, layer and
                    ' symbol name are read below.
                    Setkeyrecord(curcodeonly)
                    point.blockref.XScaleFactor = curscale
                    point.blockref.YScaleFactor = curscale
                    point.blockref.ZScaleFactor = curscale



                    ' The point's layer is created with colour 7 before the block is moved onto
                    ' it.
                    CreateLayer(keyrecord.ptlayer, 7)
                    point.blockref.Layer = keyrecord.ptlayer


                    ' A symbol is inserted only when the key record names one.
                    If Len(keyrecord.symname) > 0 Then
                        insertsymbol(keyrecord.symname, point)
                    End If
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Appends a new group as a copy of the last one, named from its 1-based position; with groups
    ''' 0 to 2, the new index is 3 and it is named "Stringer Group 4". Style override is cleared so
    ''' that two groups do not carry it.
    ''' </summary>
    Private Sub Button_addnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_addnew.Click
        Try
            POINT_COUNTER = UBound(point_group_array) + 1
            ReDim Preserve point_group_array(POINT_COUNTER)
            point_group_array(POINT_COUNTER) = point_group_array(POINT_COUNTER - 1)
            point_group_array(POINT_COUNTER).pointgroupname = "Stringer Group " & POINT_COUNTER + 1

            point_group_array(POINT_COUNTER).ordernumber = 1
            point_group_array(POINT_COUNTER).override_style = 0
            ListBoxofgroups.Items.Add(point_group_array(POINT_COUNTER).pointgroupname)
            ' Selection moves to group 0 before saving, so Process_point_group stores the controls
            ' under group 0's record rather than the new entry.
            ListBoxofgroups.SelectedIndex = 0
            Call Process_point_group()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Exports the displayed group in the format picked in ComboBox_exportgroup. The chosen path
    ''' goes to the exporters through the shared AccessFileName, and nothing is exported if the save
    ''' dialog is cancelled. The form is shown again at the end in every case.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim MyDialogResult As DialogResult
        Me.Hide()
        SaveFileDialog1.Title = "Export Point Group"
        SUBFILENAME = App.ActiveDocument.Name
        SaveFileDialog1.FileName = ""
        Select Case ComboBox_exportgroup.SelectedIndex

            Case 0
                SaveFileDialog1.Filter = "SDR 20|*.sdr"
                MyDialogResult = SaveFileDialog1.ShowDialog()
                If MyDialogResult = Windows.Forms.DialogResult.OK Then
                    AccessFileName = SaveFileDialog1.FileName
                    exportsdr20(group_of_points)
                End If
            Case 1
                SaveFileDialog1.Filter = "SDR 33|*.sdr"
                MyDialogResult = SaveFileDialog1.ShowDialog()
                If MyDialogResult = Windows.Forms.DialogResult.OK Then
                    AccessFileName = SaveFileDialog1.FileName
                    exportsdr33(group_of_points)
                End If
            Case 2
                SaveFileDialog1.Filter = "CSV (P,E,N,Z,C)|*.CSV"
                MyDialogResult = SaveFileDialog1.ShowDialog()
                If MyDialogResult = Windows.Forms.DialogResult.OK Then
                    AccessFileName = SaveFileDialog1.FileName
                    Me.Hide()
                    ' The second argument picks the CSV column layout: 0 for P,E,N,Z,C, 1 for
                    ' P,N,E,Z,C, 2 for E,N,Z,C and 3 for N,E,Z,C; this differs from the combo
                    ' order.
                    exportCSV(group_of_points, 0)
                    Me.Show()
                End If
            Case 3
                SaveFileDialog1.Filter = "CSV (E,N,Z,C)|*.CSV"
                MyDialogResult = SaveFileDialog1.ShowDialog()
                If MyDialogResult = Windows.Forms.DialogResult.OK Then
                    AccessFileName = SaveFileDialog1.FileName
                    Me.Hide()
                    exportCSV(group_of_points, 2)
                    Me.Show()
                End If
            Case 4
                SaveFileDialog1.Filter = "CSV (P,N,E,Z,C)|*.CSV"
                MyDialogResult = SaveFileDialog1.ShowDialog()
                If MyDialogResult = Windows.Forms.DialogResult.OK Then
                    AccessFileName = SaveFileDialog1.FileName
                    Me.Hide()
                    exportCSV(group_of_points, 1)
                    Me.Show()
                End If
            Case 5
                SaveFileDialog1.Filter = "CSV (N,E,Z,C)|*.CSV"
                MyDialogResult = SaveFileDialog1.ShowDialog()
                If MyDialogResult = Windows.Forms.DialogResult.OK Then
                    AccessFileName = SaveFileDialog1.FileName
                    Me.Hide()
                    exportCSV(group_of_points, 3)
                    Me.Show()
                End If
            Case 6
                SaveFileDialog1.Filter = "GSI|*.GSI"
                MyDialogResult = SaveFileDialog1.ShowDialog()
                If MyDialogResult = Windows.Forms.DialogResult.OK Then
                    AccessFileName = SaveFileDialog1.FileName
                    exportgsi(group_of_points)
                End If
            Case 7
                SaveFileDialog1.Filter = "ARE|*.ARE"
                MyDialogResult = SaveFileDialog1.ShowDialog()
                If MyDialogResult = Windows.Forms.DialogResult.OK Then
                    AccessFileName = SaveFileDialog1.FileName
                    exportare(group_of_points)
                End If

        End Select
        Me.Show()
    End Sub

    ''' <summary>
    ''' At most one group carries a style override: checking the box clears the flag on every group
    ''' and then sets it on the selected one. Unchecking changes nothing here; the cleared state is
    ''' stored when the fields are next saved.
    ''' </summary>
    Private Sub CheckBox_override_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_override.CheckedChanged

        POINT_COUNTER = ListBoxofgroups.SelectedIndex
        If CheckBox_override.Checked Then
            Dim counter As Integer

            For counter = 0 To UBound(point_group_array)
                point_group_array(counter).override_style = 0
            Next

            With point_group_array(POINT_COUNTER)
                .override_style = 1
            End With

        End If
    End Sub
    ''' <summary>
    ''' Same transfer of controls into the selected group as Process_point_group, but without
    ''' writing the drawing record, so these edits last only until the next save or reload.
    ''' Reselecting the index raises SelectedIndexChanged, which refilters group_of_points from the
    ''' edited filters before displaying.
    ''' </summary>
    Private Sub uppdatepointgroupdisplay()

        POINT_COUNTER = ListBoxofgroups.SelectedIndex
        With point_group_array(POINT_COUNTER)
            .pointgroupname = group_name.Text
            .includeraw = Include_raw.Text
            .excluderaw = exclude_raw.Text
            .includeElev = Include_elev.Text
            .excludeElev = Exclude_Elev.Text
            .include_pointnumbers = include_ptnums.Text
            .exclude_pointnumbers = exclude_ptnums.Text
            .pointstyle = point_styles.Text
            If CheckBox_override.Checked Then
                .override_style = 1
            Else
                .override_style = 0
            End If
            .contouroverride = 0
        End With

        ListBoxofgroups.Items.Clear()
        For temp_counter = 0 To point_group_array.GetLength(0) - 1
            ListBoxofgroups.Items.Add(point_group_array(temp_counter).pointgroupname)
        Next
        ListBoxofgroups.SelectedIndex = POINT_COUNTER

        displaypoints()
    End Sub
    ''' <summary>
    ''' Leaving the include-codes box applies its text to the in-memory group at once.
    ''' </summary>
    Private Sub Include_raw_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Include_raw.LostFocus
        Call uppdatepointgroupdisplay()
    End Sub

    ''' <summary>
    ''' The form is hidden while the move routine works in the drawing, then shown again; the other
    ''' transform buttons below follow the same pattern.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Me.Hide()
        movepointgroup(group_of_points)
        Me.Show()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Me.Hide()
        scalepointgroup(group_of_points)
        Me.Show()
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Me.Hide()
        rotatepointgroup(group_of_points)
        Me.Show()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Me.Hide()
        add_to_elevation_pointgroup(group_of_points)
        Me.Show()
    End Sub

    ''' <summary>
    ''' First step of a group comparison: the current group's points are stored in groupofpoints2
    ''' and the panel is disabled. The user must then pick the second group in the list, and
    ''' displaypoints runs the comparison. Cancel restores the panel.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim MyDialogResult As DialogResult ' Value returned by MessageBox.
        Panel1.Enabled = False
        MyDialogResult = MsgBox("Select Group to Compare to:", MsgBoxStyle.OkCancel)
        If MyDialogResult = Windows.Forms.DialogResult.OK Then
            waitingfor2ndgroup = True
            groupofpoints2 = group_of_points
            ListBoxofgroups.Focus()
        Else
            waitingfor2ndgroup = False
            Panel1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Halves the view height about the current view centre; a view 100 units high becomes 50.
    ''' </summary>
    Private Sub Button_ZOOMIN_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_ZOOMIN.Click
        Dim VIEWHEIGHT As Double
        Dim VIEWCENTER
        Try
            VIEWHEIGHT = App.ActiveDocument.GetVariable("VIEWSIZE") / 2
            VIEWCENTER = App.ActiveDocument.GetVariable("VIEWCTR")
            App.ActiveDocument.Application.ZoomCenter(VIEWCENTER, VIEWHEIGHT)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Doubles the view height about the current centre; a view 100 units high becomes 200.
    ''' </summary>
    Private Sub Button_ZOOMOUT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_ZOOMOUT.Click
        Dim VIEWHEIGHT As Double
        Dim VIEWCENTER
        Try
            VIEWHEIGHT = App.ActiveDocument.GetVariable("VIEWSIZE") * 2
            VIEWCENTER = App.ActiveDocument.GetVariable("VIEWCTR")
            App.ActiveDocument.Application.ZoomCenter(VIEWCENTER, VIEWHEIGHT)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Enter in the exclude-codes box applies the edit to memory without leaving the field.
    ''' </summary>
    Private Sub exclude_raw_KeyDown(sender As Object, e As KeyEventArgs) Handles exclude_raw.KeyDown
        If e.KeyCode = Keys.Enter Then
            uppdatepointgroupdisplay()
        End If
    End Sub

    Private Sub exclude_raw_LostFocus(sender As Object, e As EventArgs) Handles exclude_raw.LostFocus
        uppdatepointgroupdisplay()
    End Sub

    Private Sub Button_create_table_Click(sender As Object, e As EventArgs) Handles Button_create_table.Click
        Me.Hide()
        createacadtable(group_of_points, group_name.Text)
        Me.Show()
    End Sub

    ''' <summary>
    ''' Limits the elevation filter to digits, backspace, minus, period and comma. Enter, tab or
    ''' line feed moves focus to the exclude-elevation box. A comma is refused in an empty box, and
    ''' a less-than or greater-than sign is refused after anything except a comma. Refused keys have
    ''' KeyChar overwritten.
    ''' </summary>
    Private Sub Include_elev_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Include_elev.KeyPress
        'Select KEY values Checking
        Select Case Asc(e.KeyChar)
            Case 13, 9, 10
                Exclude_Elev.Focus()
            Case 8, 48 To 57
                Exit Sub
            Case 45
                Exit Sub
            Case 46
                Exit Sub
            Case 60, 62
                If Len(sender.Text) > 0 Then
                    If Strings.Right(sender.Text, 1) = "," Then
                        Exit Sub
                    Else
                        e.KeyChar = ""
                    End If
                End If
            Case 44
                If Len(sender.Text) = 0 Then
                    e.KeyChar = ""
                End If
            Case Else
                e.KeyChar = ""
        End Select
    End Sub

    Private Sub Include_elev_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Include_elev.LostFocus
        Call uppdatepointgroupdisplay()
    End Sub

    ''' <summary>
    ''' Same character rules as the include-elevation box; Enter, tab or line feed moves focus on to
    ''' the include-point-numbers box.
    ''' </summary>
    Private Sub Exclude_Elev_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Exclude_Elev.KeyPress
        'Select KEY values Checking
        Select Case Asc(e.KeyChar)
            Case 13, 9, 10
                include_ptnums.Focus()
            Case 8, 48 To 57
                Exit Sub
            Case 45
                Exit Sub
            Case 46
                Exit Sub
            Case 60, 62
                If Len(sender.Text) > 0 Then
                    If Strings.Right(sender.Text, 1) = "," Then
                        Exit Sub
                    Else
                        e.KeyChar = ""
                    End If
                End If
            Case 44
                If Len(sender.Text) = 0 Then
                    e.KeyChar = ""
                End If
            Case Else
                e.KeyChar = ""
        End Select
    End Sub

    Private Sub Exclude_Elev_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Exclude_Elev.LostFocus
        Call uppdatepointgroupdisplay()
    End Sub

    ''' <summary>
    ''' Appends a copy of the last group as in Button_addnew_Click, but selects the new entry before
    ''' saving. The copied settings load into the controls and are written under the new record
    ''' name, such as Stringer_group_4 for index 3.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        ListBoxofgroups.SelectedIndex = 0
        POINT_COUNTER = UBound(point_group_array) + 1
        ReDim Preserve point_group_array(POINT_COUNTER)
        point_group_array(POINT_COUNTER) = point_group_array(POINT_COUNTER - 1)
        point_group_array(POINT_COUNTER).pointgroupname = "Stringer Group " & POINT_COUNTER + 1

        point_group_array(POINT_COUNTER).ordernumber = 1
        point_group_array(POINT_COUNTER).override_style = 0
        ListBoxofgroups.Items.Add(point_group_array(POINT_COUNTER).pointgroupname)
        ListBoxofgroups.SelectedIndex = POINT_COUNTER
        Call Process_point_group()
    End Sub
    ''' <summary>
    ''' Deletes the selected group; indices 0 and 1 cannot be deleted. Later groups shift down one
    ''' place, and each is rewritten under its new 1-based record name. The last record is removed
    ''' and the array shrinks by one.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim MyDialogResult As DialogResult
        Dim counter As Integer
        POINT_COUNTER = ListBoxofgroups.SelectedIndex
        If POINT_COUNTER < 2 Then
            MsgBox("You can't delete this Point Group", , "Stringer Point Groups")
            Exit Sub
        End If
        MyDialogResult = MsgBox("Confirm you wish to delete Group " & point_group_array(POINT_COUNTER).pointgroupname & " <Ok> : ", MsgBoxStyle.OkCancel, "Stringer Point Groups")
        If MyDialogResult = DialogResult.OK Then
            ' With five groups and index 2 deleted, groups 3 and 4 move to 2 and 3, records
            ' Stringer_group_3 and Stringer_group_4 are rewritten, Stringer_group_5 is deleted,
            ' and the array ends at index 3.
            For counter = POINT_COUNTER To point_group_array.Count - 2
                point_group_array(counter) = point_group_array(counter + 1)
                With point_group_array(counter)
                    xrecords_class.creategroup("Stringer_group_" & counter + 1, .pointgroupname, .includeraw, .excluderaw, .includeElev, .excludeElev, .pointstyle, counter + 1, .override_style, .contouroverride, .include_pointnumbers, .exclude_pointnumbers)

                End With

            Next
            xrecords_class.deletegroup("Stringer_group_" & point_group_array.Count)
            POINT_COUNTER = point_group_array.Count() - 2
            ReDim Preserve point_group_array(POINT_COUNTER)

            ' After the delete, group 0 is selected and saved so the list and grid are rebuilt
            ' from the shortened array.
            ListBoxofgroups.SelectedIndex = 0
            Call Process_point_group()
        End If
    End Sub

    ''' <summary>
    ''' Hands the current group to SELECTGROUP with the form hidden; it is not shown again here.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Me.Hide()
        SELECTGROUP(group_of_points)
    End Sub

    ''' <summary>
    ''' Point-number filter accepts digits and backspace only, with comma and hyphen as separators
    ''' that are refused in an empty box; less-than and greater-than are allowed only when the box
    ''' is empty or ends in a comma. Enter, tab or line feed moves focus to the exclude-numbers box.
    ''' </summary>
    Private Sub include_ptnums_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles include_ptnums.KeyPress
        'Select KEY values Checking
        Select Case Asc(e.KeyChar)
            Case 13, 9, 10
                exclude_ptnums.Focus()
            Case 8, 48 To 57
                Exit Sub
            Case 60, 62
                If Len(sender.Text) > 0 Then
                    If Strings.Right(sender.Text, 1) = "," Then
                        Exit Sub
                    Else
                        e.KeyChar = ""
                    End If
                End If
            Case 44, 45
                If Len(sender.Text) = 0 Then
                    e.KeyChar = ""

                End If
            Case Else
                e.KeyChar = ""
        End Select
    End Sub

    ''' <summary>
    ''' One handler serves both point-number boxes: Enter applies the typed filter to memory.
    ''' </summary>
    Private Sub exclude_ptnums_KeyDown(sender As Object, e As KeyEventArgs) Handles exclude_ptnums.KeyDown, include_ptnums.KeyDown
        If e.KeyCode = Keys.Enter Then
            uppdatepointgroupdisplay()
        End If
    End Sub

    ''' <summary>
    ''' Same rules as the include-numbers box, and a comma or hyphen is also refused straight after
    ''' another comma or hyphen, so "1,,2" and "1--3" cannot be typed. Enter, tab or line feed moves
    ''' focus to the save button.
    ''' </summary>
    Private Sub exclude_ptnums_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles exclude_ptnums.KeyPress
        'Select KEY values Checking
        Select Case Asc(e.KeyChar)
            Case 13, 9, 10
                Button2.Focus()
            Case 8, 48 To 57
                Exit Sub
            Case 60, 62
                If Len(sender.Text) > 0 Then
                    If Strings.Right(sender.Text, 1) = "," Then
                        Exit Sub
                    Else
                        e.KeyChar = ""
                    End If
                End If
            Case 44, 45
                If Len(sender.Text) = 0 Then
                    e.KeyChar = ""
                End If
                If Strings.Right(sender.Text, 1) = "," Then
                    e.KeyChar = ""
                End If
                If Strings.Right(sender.Text, 1) = "-" Then
                    e.KeyChar = ""
                End If
            Case Else
                e.KeyChar = ""
        End Select
    End Sub

    ''' <summary>
    ''' Collects point numbers with getblockpts, sorts them and compresses runs into ranges for the
    ''' include-numbers filter. For example, 1, 2, 3, 7, 9 and 10 become "1-3,7,9-10". A single
    ''' number gives just that number, and a repeated number appears twice because equal neighbours
    ''' do not join a run. The filter is applied in memory only.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Dim counter As Integer
        Me.Hide()
        getblockpts()
        pointsarray.Sort()
        Dim firstpoint As Long = pointsarray(0)
        Dim secondpoint As Long
        Dim mystringlist As List(Of String) = New List(Of String)

        Dim currentstate As Long = pointsarray(0)
        Dim startstring As String = ""
        Dim Mystring As String = ""
        For counter = 1 To pointsarray.Count - 1
            secondpoint = pointsarray(counter)
            ' A gap of exactly 1 extends the current run; any other gap closes it, as a single
            ' number when the run has one member or as "start-end" otherwise.
            If secondpoint - firstpoint = 1 Then
            Else
                If firstpoint = currentstate Then
                    mystringlist.Add(currentstate)
                    currentstate = secondpoint
                Else
                    mystringlist.Add(currentstate & "-" & firstpoint)
                    currentstate = secondpoint
                End If
            End If
            firstpoint = secondpoint
        Next
        ' The final run is closed after the loop, since the loop only closes a run when it reaches
        ' a gap.
        If firstpoint = currentstate Then
            mystringlist.Add(currentstate)
        Else
            mystringlist.Add(currentstate & "-" & secondpoint)
        End If
        If mystringlist.Count > 0 Then
            Mystring = mystringlist(0)
            For counter = 1 To mystringlist.Count - 1
                Mystring = Mystring & "," & mystringlist(counter)
            Next
            include_ptnums.Text = Mystring
        End If
        Call uppdatepointgroupdisplay()
        Me.Show()
    End Sub

    Private Sub Button_transform_Click(sender As Object, e As EventArgs) Handles Button_transform.Click
        Me.Hide()
        transformpointgroup(group_of_points)
        Me.Show()
    End Sub

    ''' <summary>
    ''' Passes the displayed group to deletepoints_in_group with the form hidden during the
    ''' operation.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Me.Hide()
        deletepoints_in_group(group_of_points)
        Me.Show()
    End Sub

    ''' <summary>
    ''' Compares the displayed group with a surface through compare_to_surface_pointgroup while the
    ''' form is hidden.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Me.Hide()
        compare_to_surface_pointgroup(group_of_points)
        Me.Show()
    End Sub
End Class

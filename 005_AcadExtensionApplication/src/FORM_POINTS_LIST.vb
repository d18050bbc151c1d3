' Shows every drawing point in an editable grid, lets the user zoom the active drawing and exports
' all points in one of eight file formats. Load fills one row per entry of the shared
' all_pointsarray and marks a point contourable when its number appears in the points filtered
' from the group named "contourable". Each row's point number in column 0 is the key that the edit
' handler uses to find the same point object again, so edits change the shared point in place.
' Zoom actions read the document's VIEWSIZE and VIEWCTR variables. Option Compare Text makes
' string tests ignore case, so a group named "Contourable" also matches.
Option Compare Text

Public Class FORM_POINTS_LIST
    Private Sub FORM_POINTS_LIST_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim aecflag As Boolean
        Dim count As Integer
        Dim ii As Integer
        Dim jj As Integer
        aecflag = False
        ' A missing collection and an empty one get the same message, and the form closes from
        ' inside its own Load.
        If all_pointsarray Is Nothing Then
            MsgBox("There are no points in the drawing")
            Me.Close()
            Exit Sub
        End If
        If all_pointsarray.Count = 0 Then
            MsgBox("There are no points in the drawing")
            Me.Close()
            Exit Sub
        End If

        ComboBox_exportgroup.Items.Clear()
        ComboBox_exportgroup.Items.Add("SDR 20")
        ComboBox_exportgroup.Items.Add("SDR 33")
        ComboBox_exportgroup.Items.Add("CSV (P,E,N,Z,C)")
        ComboBox_exportgroup.Items.Add("CSV No Number (E,N,Z,C)")
        ComboBox_exportgroup.Items.Add("CSV (P,N,E,Z,C)")
        ComboBox_exportgroup.Items.Add("CSV No Number (N,E,Z,C)")
        ComboBox_exportgroup.Items.Add("GSI")
        ComboBox_exportgroup.Items.Add("ARE")
        ComboBox_exportgroup.SelectedIndex = 0


        ' aecpoints is shared state. If several groups carry the name, the last one wins. If none
        ' does, aecpoints keeps whatever it held before this form opened.
        For ii = 0 To UBound(point_group_array)
            If point_group_array(ii).pointgroupname = "contourable" Then aecpoints = xrecords_class.filter_points(point_group_array(ii))
        Next

        ' Starting at -1 lets the increment at the top of the loop give row 0 for the first point.
        count = -1
        jj = 0

        Me.DataGridView1.Refresh()
        With Me.DataGridView1
            ' One grid row per dictionary entry, so the loop below fills every row exactly once.
            .RowCount = all_pointsarray.Count
            .ColumnCount = 7
            .Columns(0).Width = 70
            .Columns(1).Width = 120
            .Columns(2).Width = 120
            .Columns(3).Width = 120
            .Columns(4).Width = 100
            .Columns(5).Width = 80
            ' The least width allowed keeps the row-index column nearly hidden while still holding
            ' a value.
            .Columns(6).Width = .Columns(6).MinimumWidth


            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(0).HeaderText = "Pt Num"
            .Columns(1).HeaderText = "Easting"
            .Columns(2).HeaderText = "Northing"
            .Columns(3).HeaderText = "Elevation"
            .Columns(4).HeaderText = "Code"
            .Columns(5).HeaderText = "Contourable"
            .Columns(6).HeaderText = "Index Number"

            .Columns(0).ReadOnly = True
            .Columns(5).ReadOnly = True
            .Columns(6).ReadOnly = True

            ' Rows follow the dictionary's enumeration order. The export button copies points in
            ' that same order.
            For Each point In all_pointsarray.Values.ToList

                count = count + 1
                .Item(0, count).Value = point.Number

                .Item(1, count).Value = Format(point.Easting, "0.000")
                .Item(2, count).Value = Format(point.Northing, "0.000")
                ' Elevations of -999 or lower show as a blank cell, and any higher value shows
                ' with three decimals. A blank cell later fails TryParse in the edit handler, so
                ' clearing it never changes the point.
                If point.True_elevation > -999 Then .Item(3, count).Value = Format(point.True_elevation, "0.000") Else .Item(3, count).Value = ""
                .Item(4, count).Value = point.Rawdescription
                ' Column 6 holds the row position as text, so the first point shows "0".
                .Item(6, count).Value = CStr(count)
                aecflag = False
                .Item(5, count).Value = "No"
                ' Every row starts as "No" with red text (OLE colours are BGR, so &HFF is red).
                ' Only a match below turns it black.
                For jj = 0 To 5
                    DataGridView1.Item(jj, count).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Next

                ' Any error during the scan, for example aecpoints being Nothing, is swallowed and
                ' leaves the row red and "No".
                Try
                    ' Linear search by point number, so the load cost grows with the grid rows
                    ' times the contourable points.
                    For Each aecpoint In aecpoints
                        If aecpoint.Number = point.Number Then

                            aecflag = True
                            .Item(5, count).Value = "Yes"
                            For jj = 0 To 5
                                DataGridView1.Item(jj, count).Style.ForeColor = System.Drawing.Color.Black
                            Next

                            Exit For
                        End If

                    Next

                Catch


                End Try



            Next

        End With
    End Sub


    ''' <summary>
    ''' Hiding instead of closing keeps this form instance and its grid for a later Show.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Hide()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Zooms to the row's easting and northing while keeping the current VIEWSIZE. The cells hold
    ''' "0.000" text that converts implicitly to Double. A header row (RowIndex -1), unparsable text
    ''' or a missing document raises an error that the empty Catch ignores.
    ''' </summary>
    Private Sub DataGridView1_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentDoubleClick

        Dim point_coord(2) As Double
        Dim viewsize As Double

        Try
            Debug.Print(CStr(e.RowIndex), DataGridView1.CurrentCellAddress.Y)

            viewsize = CDbl(App.ActiveDocument.GetVariable("VIEWSIZE"))
            Debug.Print(CStr(e.RowIndex), DataGridView1.CurrentCellAddress.Y)
            point_coord(0) = DataGridView1.Item(1, e.RowIndex).Value

            point_coord(1) = DataGridView1.Item(2, e.RowIndex).Value

            App.ActiveDocument.Application.ZoomCenter(point_coord, CDbl(viewsize))
            Exit Sub
        Catch
        End Try



    End Sub

    ''' <summary>
    ''' Runs after a cell edit. The point is found again through column 0, which is read-only, so
    ''' the key cannot be edited away. The new value is parsed only from the edited column. An
    ''' unparsable or unchanged value exits without touching the point, but the cell keeps the typed
    ''' text. For example, typing "abc" under Easting leaves the point where it was.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        Dim point_coord(2) As Double
        Dim pointnumber As Long
        Dim desc As String
        Dim index As Long
        Dim parsed(2) As Boolean
        pointnumber = CLng(DataGridView1.Item(0, e.RowIndex).Value)
        ' aecpoint is shared state and is overwritten with the edited row's point.
        aecpoint = Nothing
        aecpoint = all_pointsarray(pointnumber)

        parsed(0) = Double.TryParse(Convert.ToString(DataGridView1.Item(1, e.RowIndex).Value), point_coord(0))

        parsed(1) = Double.TryParse(Convert.ToString(DataGridView1.Item(2, e.RowIndex).Value), point_coord(1))
        parsed(2) = Double.TryParse(Convert.ToString(DataGridView1.Item(3, e.RowIndex).Value), point_coord(2))
        desc = DataGridView1.Item(4, e.RowIndex).Value
        index = Val(DataGridView1.Item(6, e.RowIndex).Value)
        Select Case e.ColumnIndex
            Case 1
                If Not parsed(0) OrElse point_coord(0) = aecpoint.Easting Then Exit Sub
                aecpoint.Easting = point_coord(0)
                pointgroupcommands.update_point_location_info(aecpoint, False)
            Case 2
                If Not parsed(1) OrElse point_coord(1) = aecpoint.Northing Then Exit Sub
                aecpoint.Northing = point_coord(1)
                pointgroupcommands.update_point_location_info(aecpoint, False)
            ' Elevation edits compare against True_elevation and then set both Elevation and
            ' True_elevation, so the two stay equal after an edit.
            Case 3
                If Not parsed(2) OrElse point_coord(2) = aecpoint.True_elevation Then Exit Sub
                aecpoint.Elevation = point_coord(2)
                aecpoint.True_elevation = point_coord(2)
                pointgroupcommands.update_point_location_info(aecpoint, False)
            ' A code change goes through UPDATEPOINT, while coordinate changes go through
            ' update_point_location_info.
            Case 4
                If desc = aecpoint.Rawdescription Then Exit Sub
                aecpoint.Rawdescription = desc
                UPDATEPOINT(aecpoint)

        End Select
    End Sub


    ''' <summary>
    ''' Halves the view height around the current centre, so a VIEWSIZE of 200 becomes 100. Errors
    ''' are ignored.
    ''' </summary>
    Private Sub Button_ZOOMIN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ZOOMIN.Click
        Dim viewsize As Double
        Dim viewctr As Object

        Try


            viewsize = CDbl(App.ActiveDocument.GetVariable("VIEWSIZE") / 2)
            viewctr = App.ActiveDocument.GetVariable("VIEWCTR")
            App.ActiveDocument.Application.ZoomCenter(viewctr, viewsize)
            Exit Try
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Doubles the view height around the current centre, so 200 becomes 400.
    ''' </summary>
    Private Sub Button_ZOOMOUT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ZOOMOUT.Click
        Dim viewsize As Double
        Dim viewctr As Object
        Try


            viewsize = CDbl(App.ActiveDocument.GetVariable("VIEWSIZE") * 2)
            viewctr = App.ActiveDocument.GetVariable("VIEWCTR")
            App.ActiveDocument.Application.ZoomCenter(viewctr, viewsize)
            Exit Try
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' The form hides before the save dialog and stays hidden on Cancel in every case. SUBFILENAME
    ''' and AccessFileName are set in shared state before each writer is called, and the writer
    ''' receives only the point array.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim response As System.Windows.Forms.DialogResult
        Dim temppointgroup() As surveypoint
        Dim index As Long

        Me.Hide()
        SaveFileDialog1.Title = "Export Point Group"
        SUBFILENAME = App.ActiveDocument.Name
        SaveFileDialog1.FileName = ""
        index = -1
        ' The array size matches the dictionary count. A count of 0 gives ReDim(-1), which is an
        ' empty array.
        ReDim temppointgroup(all_pointsarray.Count - 1)
        For Each point In all_pointsarray.Values.ToList
            index = index + 1
            temppointgroup(CInt(index)) = point
        Next
        ' The case numbers depend on the order in which Load added the combo items. Reordering
        ' those items without changing these cases would send points to the wrong writer.
        Select Case ComboBox_exportgroup.SelectedIndex
            Case 0
                SaveFileDialog1.Filter = "SDR 20|*.sdr"

                response = SaveFileDialog1.ShowDialog()

                If response = System.Windows.Forms.DialogResult.OK Then
                    AccessFileName = SaveFileDialog1.FileName
                    exportsdr20(temppointgroup)

                End If
            Case 1
                SaveFileDialog1.Filter = "SDR 33|*.sdr"

                response = SaveFileDialog1.ShowDialog()

                If response = System.Windows.Forms.DialogResult.OK Then
                    AccessFileName = SaveFileDialog1.FileName
                    exportsdr33(temppointgroup)

                End If

            Case 2
                SaveFileDialog1.Filter = "CSV (P,E,N,Z,C)|*.CSV"

                response = SaveFileDialog1.ShowDialog()

                If response = System.Windows.Forms.DialogResult.OK Then
                    AccessFileName = SaveFileDialog1.FileName
                    Me.Hide()
                    ' The second argument is a column-layout code. Here item 2 passes 0, item 3
                    ' passes 2, item 4 passes 1 and item 5 passes 3, so the codes do not follow the
                    ' list order.
                    exportCSV(temppointgroup, 0)
                    ' The CSV cases show the form again after writing. The SDR, GSI and ARE cases
                    ' leave it hidden.
                    Me.Show()
                End If

            Case 3
                SaveFileDialog1.Filter = "CSV (E,N,Z,C)|*.CSV"

                response = SaveFileDialog1.ShowDialog()

                If response = System.Windows.Forms.DialogResult.OK Then
                    AccessFileName = SaveFileDialog1.FileName
                    Me.Hide()
                    exportCSV(temppointgroup, 2)
                    Me.Show()
                End If


            Case 4
                SaveFileDialog1.Filter = "CSV (P,N,E,Z,C)|*.CSV"

                response = SaveFileDialog1.ShowDialog()

                If response = System.Windows.Forms.DialogResult.OK Then
                    AccessFileName = SaveFileDialog1.FileName
                    Me.Hide()
                    exportCSV(temppointgroup, 1)
                    Me.Show()
                End If

            Case 5
                SaveFileDialog1.Filter = "CSV (N,E,Z,C)|*.CSV"

                response = SaveFileDialog1.ShowDialog()

                If response = System.Windows.Forms.DialogResult.OK Then
                    AccessFileName = SaveFileDialog1.FileName
                    Me.Hide()
                    exportCSV(temppointgroup, 3)
                    Me.Show()
                End If

            Case 6
                SaveFileDialog1.Filter = "GSI|*.GSI"

                response = SaveFileDialog1.ShowDialog()

                If response = System.Windows.Forms.DialogResult.OK Then
                    AccessFileName = SaveFileDialog1.FileName
                    exportgsi(temppointgroup)

                End If

            Case 7
                SaveFileDialog1.Filter = "ARE|*.ARE"

                response = SaveFileDialog1.ShowDialog()

                If response = System.Windows.Forms.DialogResult.OK Then
                    AccessFileName = SaveFileDialog1.FileName
                    exportare(temppointgroup)

                End If

        End Select

    End Sub


End Class

' Commands that act on an array of survey point block references in the active drawing: they build
' a coordinate table, move, two-point transform, rotate and scale the points, add to heights,
' delete them, compare them with another group or a surface, and select them. The geometric
' commands follow one path: picks come through get_base_point, which leaves the result in the
' module field acadpt; a new easting and northing is computed for each point; the block's
' insertion point and attributes are updated; and the point number is recorded in pointsarray
' before joinarrayofnumbers and exporttofile(False) run. The module-level fields pt1 to pt4, de,
' dn and rotationval are scratch state that each command overwrites, so they carry nothing from
' one call to the next. Option Compare Text makes string comparisons in this module
' case-insensitive, including attribute tag matches and keyword results.
Option Compare Text
Imports Teigha.DatabaseServices
Imports Bricscad.EditorInput
Imports Bricscad.ApplicationServices

Module pointgroupcommands
    Dim retvar As Object
    ''' <summary>
    ''' Holds the result of the last get_base_point call: a coordinate array after a successful
    ''' pick, or the integer 1 after an error or cancel, which callers detect with IsArray.
    ''' </summary>
    Dim acadpt As Object
    ''' <summary>
    ''' Scratch plan position used by rotatepointgroup for each point in turn.
    ''' </summary>
    Dim inspoint(2) As Double
    Dim surfaceht As Double
    ''' <summary>
    ''' pt1 to pt4 hold picked points with Z forced to 0, except in scalepointgroup, which keeps the
    ''' picked Z in pt1. pt2 is also reused as the buffer that holds each point's new insertion
    ''' point.
    ''' </summary>
    Dim pt1(2) As Double
    Dim pt2(2) As Double
    Dim pt3(2) As Double
    Dim pt4(2) As Double
    Dim COMPNUMBER As Object
    Dim rotationval As Double
    Dim dwgscale As Double
    Dim i As Integer
    Dim ptscale As Double
    Dim htdatum As Double
    Dim ELEVDIF As Double
    ''' <summary>
    ''' Offsets that movepointgroup and transformpointgroup add to every point's easting and
    ''' northing.
    ''' </summary>
    Dim de As Double
    Dim dn As Double
    Dim DistApart As Double
    ''' <summary>
    ''' Plain coordinate record. In the comparison commands, code holds the matched distance
    ''' formatted to three decimals rather than a point code.
    ''' </summary>
    Public Structure basicpoint
        Public e As Double
        Public n As Double
        Public z As Double
        Public code As String
    End Structure
    ''' <summary>
    ''' Filled by the comparison commands and keyed by point number. It is recreated on each pass,
    ''' so only the matches for the latest tolerance remain, and only the first match found for each
    ''' point is kept.
    ''' </summary>
    Public group_of_comparisons As System.Collections.Generic.Dictionary(Of Long, basicpoint)
    ''' <summary>
    ''' Builds one row per point plus a title row and a header row: a group with upper bound 9 gives
    ''' 12 rows, with row 0 as the title, row 1 as the headers and rows 2 to 11 as data. Sizes are
    ''' laid out at unit scale and the finished table is scaled once at the end.
    ''' </summary>
    Public Sub createacadtable(ByRef groupofpoints() As surveypoint, ByVal tableheading As String)
        Dim inspt(2) As Double
        ' curscale is forced to 1 so that every height and width below is in unscaled units.
        curscale = 1
        Dim pointtable As BricscadDb.AcadTable
        Dim symbaselevel() As String
        Dim vcoords As Object
        Dim deltx As Double
        Dim delty As Double
        Try
            ' Cancelling the pick raises an exception, so the sub ends before any table is
            ' created.
            vcoords = App.ActiveDocument.Utility.GetPoint(, "Indicate Top Left of Table")
        Catch
            Exit Sub
        End Try
        inspt(0) = vcoords(0)
        inspt(1) = vcoords(1)
        ' The 190 unit column width given here is replaced by the per-column widths below, which
        ' also total 190 (20+40+40+30+60).
        pointtable = App.ActiveDocument.ModelSpace.AddTable(inspt, UBound(groupofpoints) + 3, 5, 4 * curscale, 190 * curscale)
        CreateLayer("Coordinate_Table", 7)
        pointtable.Layer = "Coordinate_Table"
        Dim texthei As Single = (2.2) * curscale
        pointtable.RowHeight = 4 * curscale
        pointtable.SetCellTextHeight(0, 0, 3.2 * curscale) 'title
        For col = 0 To 4 '5 columns wide
            pointtable.SetCellAlignment(1, col, BricscadDb.AcCellAlignment.acMiddleCenter)
            pointtable.SetCellTextHeight(1, col, texthei)
        Next
        pointtable.SetText(0, 0, tableheading)
        pointtable.SetText(1, 0, "PN")
        pointtable.SetText(1, 1, "East")
        pointtable.SetText(1, 2, "North")
        pointtable.SetText(1, 3, "Elev")
        pointtable.SetText(1, 4, "Code")
        'SET THE COLUMN WIDTHS
        pointtable.SetColumnWidth(0, 20 * curscale)
        pointtable.SetColumnWidth(1, 40 * curscale)
        pointtable.SetColumnWidth(2, 40 * curscale)
        pointtable.SetColumnWidth(3, 30 * curscale)
        pointtable.SetColumnWidth(4, 60 * curscale)
        pointtable.SetRowHeight(1, 5 * curscale)
        For i = 0 To UBound(groupofpoints)
            For j = 0 To 4 '5 columns wide
                pointtable.SetCellAlignment(i + 2, j, BricscadDb.AcCellAlignment.acMiddleCenter)
                pointtable.SetCellTextHeight(i + 2, j, texthei)
            Next
            pointtable.SetText(i + 2, 0, groupofpoints(i).Number)
            ' "#.000" gives three decimals, but a value below 1 prints without a leading zero, so
            ' 0.5 becomes ".500".
            pointtable.SetText(i + 2, 1, Format(groupofpoints(i).Easting, "#.000"))
            pointtable.SetText(i + 2, 2, Format(groupofpoints(i).Northing, "#.000"))
            pointtable.SetText(i + 2, 3, Format(groupofpoints(i).True_elevation, "#.000"))
            pointtable.SetText(i + 2, 4, groupofpoints(i).Rawdescription)
            pointtable.SetRowHeight(i + 2, 3 * curscale)
        Next
        ' The shared curscale is set back to the drawing scale, and the table is scaled by it
        ' about its top-left insertion point.
        curscale = currentscale()
        pointtable.ScaleEntity(inspt, curscale)
    End Sub
    ''' <summary>
    ''' Moves the group by the vector between two picks. For example, base (100,200) and target
    ''' (103,196) give de=3 and dn=-4, which are added to every point.
    ''' </summary>
    Public Sub movepointgroup(ByRef groupofpoints() As surveypoint)
        Dim blkname As String
        get_base_point("", "Select Base Point for Move: ")
        ' From here on, any runtime error in this sub, including errors inside the loop, is
        ' skipped and execution continues at the next statement.
        On Error Resume Next
        If IsArray(acadpt) = False Then
            Exit Sub
        End If
        pt1(0) = acadpt(0)
        pt1(1) = acadpt(1)
        pt1(2) = 0
        ' Passing the first pick as previouspt makes GetPoint draw a rubber band from the base
        ' point.
        get_base_point(acadpt, "Select Point to Move TO: ")
        On Error Resume Next
        If IsArray(acadpt) = False Then
            Exit Sub
        End If
        pt2(0) = acadpt(0)
        pt2(1) = acadpt(1)
        pt2(2) = 0
        de = pt2(0) - pt1(0)
        dn = pt2(1) - pt1(1)

        pointsarray = New ArrayList
        For i = 0 To UBound(groupofpoints)
            groupofpoints(i).Easting = groupofpoints(i).Easting + de
            groupofpoints(i).Northing = groupofpoints(i).Northing + dn
            pt2(0) = groupofpoints(i).Easting
            pt2(1) = groupofpoints(i).Northing
            pt2(2) = 0
            ' The insertion point is always placed at Z 0, whatever the point's elevation.
            groupofpoints(i).blockref.InsertionPoint = pt2
            update_attributes(groupofpoints(i), False)
            all_pointsarray.Item(group_of_points(i).Number) = group_of_points(i)
            pointsarray.Add(groupofpoints(i).Number)
        Next
        ' This is the same closing sequence as in the other commands: the numbers gathered in
        ' pointsarray go to joinarrayofnumbers before the export.
        joinarrayofnumbers()
        exporttofile(False)
    End Sub
    Public Sub deletepoints_in_group(ByRef groupofpoints() As surveypoint)
        Dim objsel(0) As BricscadDb.AcadObject
        Dim rt As System.Windows.Forms.DialogResult
        Dim blkname As String
        Dim k As Long
        ' Choosing Cancel leaves every block in place.
        rt = MsgBox("This will Delete ALL of the points in the Point Group. Are you Sure?", MsgBoxStyle.OkCancel, "Delete Points in Group")
        If rt = DialogResult.OK Then
            For i = 0 To UBound(groupofpoints)
                groupofpoints(i).blockref.Delete()
            Next
            ' get_all_blockpts runs only after all the blocks are erased, and before the export.
            get_all_blockpts()
            exporttofile(False)
        End If
    End Sub
    ''' <summary>
    ''' Two-point transformation that maps pt1 to pt2 and the direction pt1→pt3 onto pt2→pt4. For
    ''' example, pt1 (0,0), pt3 (10,0), pt2 (100,100) and pt4 (100,120) give a ratio of 2 and
    ''' angtorotate of -π/2, so a point at (5,0) keeps bearing 0, doubles its distance to 10 and is
    ''' placed from pt2 at bearing π/2, landing at (100,110).
    ''' </summary>
    Public Sub transformpointgroup(ByRef groupofpoints() As surveypoint)
        Dim dist1 As Double
        Dim dist2 As Double
        Dim ratio As Double
        Dim RATIODIF As Double
        Dim ADDDIF As Double
        Dim RATIOCALC As Double
        Dim fobjpare(2) As Double
        Dim sobjpare(2) As Double
        Dim base_angle As Double
        Dim obj_angle As Double
        Dim angtorotate As Double
        Dim distance_between_points As Double
        Dim tempdist As Double
        Dim newpointofrotation(2) As Double
        Dim blkname As String
        get_base_point("", "Select First Base Point for Transformation: ")
        On Error Resume Next
        If IsArray(acadpt) = False Then
            Exit Sub
        End If
        pt1(0) = acadpt(0)
        pt1(1) = acadpt(1)
        pt1(2) = 0
        get_base_point(acadpt, "Select First Reference Point for Transformation: ")
        On Error Resume Next
        If IsArray(acadpt) = False Then
            Exit Sub
        End If
        pt2(0) = acadpt(0)
        pt2(1) = acadpt(1)
        pt2(2) = 0
        ' The second base pick rubber-bands from the first base point, and the second reference
        ' pick from the first reference point.
        get_base_point(pt1, "Select Second Base Point for Transformation: ")
        On Error Resume Next
        If IsArray(acadpt) = False Then
            Exit Sub
        End If
        pt3(0) = acadpt(0)
        pt3(1) = acadpt(1)
        pt3(2) = 0
        get_base_point(pt2, "Select Second Reference Point for Transformation: ")
        On Error Resume Next
        If IsArray(acadpt) = False Then
            Exit Sub
        End If
        pt4(0) = acadpt(0)
        pt4(1) = acadpt(1)
        pt4(2) = 0
        dist1 = calcdistance(pt1, pt3)
        dist2 = calcdistance(pt2, pt4)
        ratio = dist2 / dist1
        ADDDIF = 0
        base_angle = App.ActiveDocument.Utility.AngleFromXAxis(pt1, pt3)
        obj_angle = App.ActiveDocument.Utility.AngleFromXAxis(pt2, pt4)
        ' The rotation is the difference in bearing between the base pair and the reference pair.
        ' It is subtracted from each point's bearing in the loop.
        angtorotate = (base_angle - obj_angle)
        Dim transformationpoint(2) As Double
        RATIOCALC = App.ActiveDocument.Utility.GetReal("Enter Scaling Ratio to Use <" & Format(ratio, "0.0000000000") & "> : ")
        ' A Double compared with Nothing is compared with 0, so an entry of zero uses the measured
        ' ratio and applies no extra shift.
        If RATIOCALC = Nothing Then
            RATIOCALC = ratio
            de = 0
            dn = 0
        Else
            ' Any other entry is used as the scale. Half of the length mismatch is applied as a
            ' shift along the pt2→pt4 bearing: with dist1=10, dist2=20 and an entry of 1.9, the
            ' group moves (20-19)/2 = 0.5 along obj_angle.
            RATIODIF = (dist2 - RATIOCALC * dist1) / 2
            transformationpoint = App.ActiveDocument.Utility.PolarPoint(pt2, obj_angle, RATIODIF)
            de = transformationpoint(0) - pt2(0)
            dn = transformationpoint(1) - pt2(1)
        End If

        pointsarray = New ArrayList
        For i = 0 To UBound(groupofpoints)
            transformationpoint(0) = groupofpoints(i).Easting
            transformationpoint(1) = groupofpoints(i).Northing
            ' Despite the variable name, this holds the point's bearing from pt1 in radians.
            distance_between_points = App.ActiveDocument.Utility.AngleFromXAxis(pt1, transformationpoint)
            tempdist = distance(pt1, transformationpoint)
            tempdist = tempdist * RATIOCALC
            ' The point is rebuilt from pt2 at the rotated bearing and the scaled distance. The
            ' shift de/dn is then added.
            transformationpoint = App.ActiveDocument.Utility.PolarPoint(pt2, distance_between_points - angtorotate, tempdist)
            groupofpoints(i).Easting = transformationpoint(0) + de
            groupofpoints(i).Northing = transformationpoint(1) + dn
            transformationpoint(0) = groupofpoints(i).Easting
            transformationpoint(1) = groupofpoints(i).Northing
            transformationpoint(2) = 0
            groupofpoints(i).blockref.InsertionPoint = transformationpoint
            update_attributes(groupofpoints(i), False)
            pointsarray.Add(groupofpoints(i).Number)
            all_pointsarray.Item(group_of_points(i).Number) = group_of_points(i)
        Next
        joinarrayofnumbers()
        exporttofile(False)
    End Sub
    ''' <summary>
    ''' Rotates the group about one picked point. Each point keeps its distance from that point, and
    ''' rotationval is subtracted from its bearing, so a positive value turns the group clockwise.
    ''' </summary>
    Public Sub rotatepointgroup(ByRef groupofpoints() As surveypoint)
        Dim distance_between_points As Double
        Dim angtorotate As Double
        Dim fobjpare(2) As Double
        Dim sobjpare(2) As Double
        Dim newpointofrotation As Object
        Dim DISTFROMBASE As Double
        Dim blkname As String
        Dim objnum As Long
        Dim baseang As Double
        Dim rotang As Double
        get_base_point("", "Select Base Point for Rotation: ")
        ' This sub has no On Error statement before the check, so the IsArray test alone guards
        ' against a cancelled pick.
        If IsArray(acadpt) = False Then
            Exit Sub
        End If
        pt1(0) = acadpt(0)
        pt1(1) = acadpt(1)
        pt1(2) = 0
        Try
            'ACTIVE DOCUMENT
            rotationval = App.ActiveDocument.Utility.GetReal("Enter Rotation Amount (ddd.mmss): ")
            ' The typed value goes through dmstodeci and is then multiplied by π/180 to give
            ' radians.
            rotationval = dmstodeci(rotationval) * (3.14159265358979 / 180)
        Catch
            'ACTIVE DOCUMENT
            Try
                ' If the typed entry fails, the angle comes from two picks about pt1 instead. Each
                ' point's bearing then gains rotang minus baseang, so a point lying on the
                ' reference direction ends up on the picked rotation direction.
                baseang = App.ActiveDocument.Utility.GetAngle(pt1, "Angle by Reference Points : Indicate Reference Base Point : ")
            Catch
                ' Cancelling either angle pick ends the command with no points changed.
                Exit Sub
            End Try
            'ACTIVE DOCUMENT
            Try
                rotang = App.ActiveDocument.Utility.GetAngle(pt1, "Angle by Reference Points : Indicate Rotation Point : ")
            Catch
                Exit Sub
            End Try
            rotationval = baseang - rotang
        End Try
        pointsarray = New ArrayList
        For i = 0 To UBound(groupofpoints)
            inspoint(0) = groupofpoints(i).Easting
            inspoint(1) = groupofpoints(i).Northing
            distance_between_points = App.ActiveDocument.Utility.AngleFromXAxis(pt1, inspoint)
            DISTFROMBASE = fig3d.distance(inspoint, pt1)
            ' PolarPoint returns a coordinate array, which is held in an Object and indexed
            ' late-bound.
            newpointofrotation = App.ActiveDocument.Utility.PolarPoint(pt1, distance_between_points - rotationval, DISTFROMBASE)
            groupofpoints(i).Easting = newpointofrotation(0)
            groupofpoints(i).Northing = newpointofrotation(1)
            pt2(0) = groupofpoints(i).Easting
            pt2(1) = groupofpoints(i).Northing
            pt2(2) = 0
            groupofpoints(i).blockref.InsertionPoint = pt2
            update_attributes(groupofpoints(i), False)
            pointsarray.Add(groupofpoints(i).Number)
            all_pointsarray.Item(group_of_points(i).Number) = group_of_points(i)
        Next
        joinarrayofnumbers()
        exporttofile(False)
    End Sub
    ''' <summary>
    ''' Scales plan positions about the picked point. With factor 2 and base (10,10), a point at
    ''' (15,12) becomes (20,14).
    ''' </summary>
    Public Sub scalepointgroup(ByRef groupofpoints() As surveypoint)
        Dim blkname As String
        Dim PICKD3D As Boolean
        get_base_point("", "Select Base Point for Scale : ")
        On Error Resume Next
        If IsArray(acadpt) = False Then
            Exit Sub
        End If
        pt1(0) = acadpt(0)
        pt1(1) = acadpt(1)
        pt1(2) = acadpt(2)
        ' Errors after this jump to ERRHAND at the end. A failed factor entry therefore changes
        ' nothing, but an error partway through the loop leaves the earlier points moved and skips
        ' the export.
        On Error GoTo ERRHAND
        rotationval = App.ActiveDocument.Utility.GetReal("Enter Scale Amount : ")
        ''ACTIVE DOCUMENT
        Dim SCALEKEYWORDPICK As New PromptKeywordOptions("")
        SCALEKEYWORDPICK.Message = vbLf & "2d or 3d Scale ? "
        SCALEKEYWORDPICK.Keywords.Add("2")
        SCALEKEYWORDPICK.Keywords.Add("3")
        SCALEKEYWORDPICK.Keywords.Default = "2"
        ' AllowNone lets Enter return an empty StringResult, which is handled the same as "2".
        SCALEKEYWORDPICK.AllowNone = True
        Dim SCALEKEYWORDPICKres As PromptResult = _
           Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor.GetKeywords(SCALEKEYWORDPICK)
        ''ACTIVE DOCUMENT
        Select Case SCALEKEYWORDPICKres.StringResult
            ' PICKD3D is True for 2D, which leaves elevations alone. Only "3" scales Elevation
            ' about the picked Z, and values at or below -999 are treated as having no height and
            ' are skipped.
            Case "2", "" : PICKD3D = True
            Case "3" : PICKD3D = False
        End Select
        pointsarray = New ArrayList
        For i = 0 To UBound(groupofpoints)
            groupofpoints(i).Easting = pt1(0) + (rotationval * (groupofpoints(i).Easting - pt1(0)))
            groupofpoints(i).Northing = pt1(1) + (rotationval * (groupofpoints(i).Northing - pt1(1)))
            If PICKD3D = True Then
            Else
                If groupofpoints(i).Elevation > -999 Then
                    groupofpoints(i).Elevation = pt1(2) + (rotationval * (groupofpoints(i).Elevation - pt1(2)))
                End If
            End If
            pt2(0) = groupofpoints(i).Easting
            pt2(1) = groupofpoints(i).Northing
            ' Even in 3D mode, the block is inserted at Z 0. Only the stored Elevation changes.
            pt2(2) = 0
            groupofpoints(i).blockref.InsertionPoint = pt2
            update_attributes(groupofpoints(i), False)
            pointsarray.Add(groupofpoints(i).Number)
            all_pointsarray.Item(group_of_points(i).Number) = group_of_points(i)
        Next
        joinarrayofnumbers()
        exporttofile(False)
ERRHAND:
    End Sub
    ''' <summary>
    ''' Adds the typed value to True_elevation and refreshes attributes through
    ''' Basic_update_attributes, without moving the blocks. Points at or below -999 keep their value
    ''' but are still listed in pointsarray.
    ''' </summary>
    Public Sub add_to_elevation_pointgroup(ByRef groupofpoints() As surveypoint)
        Try
            ' Any exception, including a cancelled entry, is caught silently. A failure partway
            ' through leaves the earlier heights changed and the export not done.
            rotationval = App.ActiveDocument.Utility.GetReal("Enter Value to ADD to Heights : ")
            'ACTIVE DOCUMENT
            pointsarray = New ArrayList
            For i = 0 To UBound(groupofpoints)
                If groupofpoints(i).True_elevation > -999 Then
                    groupofpoints(i).True_elevation = groupofpoints(i).True_elevation + rotationval
                    Basic_update_attributes(groupofpoints(i))
                End If
                pointsarray.Add(groupofpoints(i).Number)
            Next
            joinarrayofnumbers()
            exporttofile(False)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' For each point in the first group, lists that point and then every point of the second
    ''' group, with a different number, that lies within the horizontal tolerance. The tolerance is
    ''' pttolerance in millimetres, so 25 becomes 0.025 drawing units.
    ''' </summary>
    Public Sub comparepoints_pointgroup(ByRef groupofpoints() As surveypoint, ByRef groupofpoints2() As surveypoint)
        Dim item As ListViewItem
        Dim aec_elevation, cha_elevation As Double
        Dim esqdist As Double
        Dim eldif As Double
        Dim firstnorth, secondnorth, firsteast, secondeast As Double
        Dim firstdisplaynorth, seconddisplaynorth, firstdisplayeast, seconddisplayeast As String
        Dim displaynorth, displayeast, key, rawdesc, displaycode, displayeldif As String
        Dim lnum As Long
        Dim csdpt As basicpoint
        On Error GoTo ERRHAND
        If UBound(groupofpoints) = 0 Then
            MsgBox("Point Group is EMPTY")
            Exit Sub
        End If
        Dim pittolerance As Double
        Dim rt As System.Windows.Forms.DialogResult
        Dim xxx As New form_listdata_cols
        xxx.pt_tolerance_button.Visible = True
        xxx.pt_tolerance_Label1.Visible = True
        xxx.Button_deletehighlighted.Visible = True
        xxx.pt_tolerance_NumericUpDown1.Visible = True
        xxx.Button_place_error_circles.Visible = True
        ' Repeats until the dialog returns anything other than Yes. Each pass rebuilds the list
        ' and the dictionary from scratch with the current tolerance.
        Do While 1 = 1
            xxx.Listbox1.Items.Clear()
            xxx.Text = "Point to Point Comparison"
            xxx.pt_tolerance_NumericUpDown1.Value = pttolerance
            xxx.lab_heading.Text = "Point to Point Comparison - " & Format(pttolerance, "0") & "mm"
            pittolerance = (pttolerance / 1000)
            counter = -1
            group_of_comparisons = New Dictionary(Of Long, basicpoint)
            csdpt = Nothing
            For i = 0 To UBound(groupofpoints)
                item = New ListViewItem
                aecpoint = groupofpoints(i)
                item.Text = groupofpoints(i).Number
                item.SubItems.Add(Format(aecpoint.Easting, "0.000"))
                item.SubItems.Add(Format(aecpoint.Northing, "0.000"))
                item.SubItems.Add(Format(aecpoint.Elevation, "0.000"))
                item.SubItems.Add("")
                item.SubItems.Add(aecpoint.Rawdescription)
                xxx.Listbox1.Items.Add(item)
                counter = xxx.Listbox1.Items.Count - 1
                For Each chaecpoint In groupofpoints2
                    ' Skipping equal numbers keeps a point from matching itself when both arrays
                    ' are the same group.
                    If chaecpoint.Number = aecpoint.Number Then Continue For
                    eldif = chaecpoint.Elevation - aecpoint.Elevation
                    firstnorth = aecpoint.Northing
                    secondnorth = chaecpoint.Northing
                    firsteast = aecpoint.Easting
                    secondeast = chaecpoint.Easting
                    ' These locals shadow the module fields de and dn, so a comparison leaves the
                    ' module offsets untouched.
                    Dim de = secondeast - firsteast
                    Dim dn = secondnorth - firstnorth
                    ' Only the plan distance is tested against the tolerance. The elevation
                    ' difference is reported but never checked.
                    esqdist = Math.Sqrt(de * de + dn * dn)
                    If esqdist <= pittolerance Then
                        item = New ListViewItem
                        item.Text = chaecpoint.Number
                        item.BackColor = Drawing.Color.Aquamarine 'FOR POINTS IN TOLERANCE
                        item.SubItems.Add(Format(de, "0.000"))
                        item.SubItems.Add(Format(dn, "0.000"))
                        item.SubItems.Add(Format(eldif, "0.000"))
                        item.SubItems.Add(Format(esqdist, "0.000"))
                        ' The stored coordinates belong to the first-group point, and code carries
                        ' the match distance. ContainsKey keeps only the first match for each
                        ' point.
                        csdpt.e = aecpoint.Easting
                        csdpt.n = aecpoint.Northing
                        csdpt.z = aecpoint.Elevation
                        csdpt.code = Format(esqdist, "0.000")
                        If Not group_of_comparisons.ContainsKey(aecpoint.Number) Then
                            Call group_of_comparisons.Add(aecpoint.Number, csdpt)
                        End If
                        item.SubItems.Add(chaecpoint.Rawdescription)
                        xxx.Listbox1.Items.Add(item)
                    End If
                Next
            Next
            rt = Bricscad.ApplicationServices.Application.ShowModalDialog(xxx)
            If rt <> System.Windows.Forms.DialogResult.Yes Then Exit Do
            ' The new tolerance is written back to the shared pttolerance, so it is also the
            ' starting value for later calls.
            pttolerance = xxx.pt_tolerance_NumericUpDown1.Value
        Loop
        xxx.Button_deletehighlighted.Visible = False
        xxx.Button_place_error_circles.Visible = False
        xxx.pt_tolerance_button.Visible = False
        xxx.pt_tolerance_Label1.Visible = False
        xxx.pt_tolerance_NumericUpDown1.Visible = False
ERRHAND:
    End Sub
    ''' <summary>
    ''' Single-pass listing of each point with its elevation minus the surface height at its easting
    ''' and northing. For example, 12.350 against a surface at 12.300 shows 0.050.
    ''' </summary>
    Public Sub compare_to_surface_pointgroup(ByRef groupofpoints() As surveypoint)
        Dim item As ListViewItem
        Dim esqdist As Double
        Dim firstnorth, secondnorth, firsteast, secondeast As Double
        Dim firstdisplaynorth, seconddisplaynorth, firstdisplayeast, seconddisplayeast As String
        Dim displaynorth, displayeast, key, rawdesc, displaycode As String
        Dim lnum As Long
        Dim csdpt As basicpoint
        On Error GoTo ERRHAND
        ' The surface is chosen before the group is checked or the form is built.
        getsurfacename(0)
        If UBound(groupofpoints) = 0 Then
            MsgBox("Point Group is EMPTY")
            Exit Sub
        End If
        Dim pittolerance As Double
        Dim rt As System.Windows.Forms.DialogResult
        Dim xxx As New form_listdata_cols
        ' The tolerance, delete and error-circle controls are all hidden because this comparison
        ' has no tolerance.
        xxx.pt_tolerance_button.Visible = False
        xxx.pt_tolerance_Label1.Visible = xxx.pt_tolerance_button.Visible
        xxx.Button_deletehighlighted.Visible = xxx.pt_tolerance_button.Visible
        xxx.pt_tolerance_NumericUpDown1.Visible = xxx.pt_tolerance_button.Visible
        xxx.Button_place_error_circles.Visible = xxx.pt_tolerance_button.Visible
        xxx.Listbox1.Items.Clear()
        xxx.Text = "Point to Surface Comparison"
        xxx.pt_tolerance_NumericUpDown1.Value = pttolerance
        xxx.lab_heading.Text = "Point to Surface Comparison"
        counter = -1
        group_of_comparisons = New Dictionary(Of Long, basicpoint)
        csdpt = Nothing
        Dim displayelevation_pt As String
        Dim surfaceht As Double
        For i = 0 To UBound(groupofpoints)
            item = New ListViewItem
            aecpoint = groupofpoints(i)
            item.Text = groupofpoints(i).Number
            item.SubItems.Add(Format(aecpoint.Easting, "0.000"))
            item.SubItems.Add(Format(aecpoint.Northing, "0.000"))
            item.SubItems.Add(Format(aecpoint.Elevation, "0.000"))
            'NOW GET THE SURFACE HEIGHT OF THE POINT
            surfaceht = get_surface_elevation_of_point(aecpoint.Easting, aecpoint.Northing)
            If surfaceht <> Nothing Then
                item.SubItems.Add(Format(aecpoint.Elevation - surfaceht, "0.000"))
            Else
                item.SubItems.Add("No Surface")
            End If
            item.SubItems.Add(aecpoint.Rawdescription)
            xxx.Listbox1.Items.Add(item)
            counter = xxx.Listbox1.Items.Count - 1
        Next
        rt = Bricscad.ApplicationServices.Application.ShowModalDialog(xxx)
ERRHAND:
    End Sub
    ''' <summary>
    ''' Passing a non-array such as "" as previouspt gives a plain pick, while an array gives a
    ''' rubber band from that point. On any error, including a cancel, acadpt becomes 1, which
    ''' callers detect with IsArray.
    ''' </summary>
    Public Sub get_base_point(ByRef previouspt As Object, ByRef prompt As String)
        On Error GoTo error_handler
        If IsArray(previouspt) Then
            'ACTIVE DOCUMENT
            acadpt = App.ActiveDocument.Utility.GetPoint(previouspt, prompt)
        Else
            'ACTIVE DOCUMENT
            acadpt = App.ActiveDocument.Utility.GetPoint(, prompt)
        End If
        On Error Resume Next
        Exit Sub
error_handler:
        acadpt = 1
    End Sub
    ''' <summary>
    ''' Writes the point's fields into its block attributes by tag, then moves the block and any
    ''' linked symbol to the point's position. The number of decimals defaults to 3 unless a
    ''' num_decimals attribute is present.
    ''' </summary>
    Public Sub update_point_location_info(ByRef pointtoupdate As surveypoint, ByVal movetoelevation As Boolean)
        Dim RETVARTAG As Object
        Dim UBOUND2 As Integer
        Dim ATTSARRAY As Object
        Dim INDEXLOOP As Integer
        Dim uts As String
        Dim truelevation_work As Double = -9999
        Dim elevation_work As Double = -9999
        Dim objectssymb, xdata As Object
        Dim xdatatype As Object
        Dim xdataval As Object
        Dim updatestring2 As String
        Dim lay As String
        Dim symbaselevel() As String
        Dim vcoords() As Object
        Dim blkname As String
        Dim tagstr As String
        Dim j As Long
        Dim aceent As BricscadDb.AcadEntity
        Dim entid As Object
        Dim txtstring As Double
        Dim inspoint(2) As Double
        ATTSARRAY = pointtoupdate.blockref.GetAttributes
        inspoint(0) = pointtoupdate.Easting
        inspoint(1) = pointtoupdate.Northing
        inspoint(2) = 0
        pointtoupdate.num_decimals = 3
        ' This first pass only reads the decimals, so that the second pass can format with them.
        For INDEXLOOP = 0 To UBound(ATTSARRAY)
            RETVARTAG = ATTSARRAY(INDEXLOOP).TagString
            If RETVARTAG = "num_decimals" Then
                pointtoupdate.num_decimals = ATTSARRAY(INDEXLOOP).textstring
            End If
        Next
        ' 0 gives "0", 1 to 5 give "0." followed by that many zeros (for example, 2 gives "0.00"),
        ' and anything else gives three decimals.
        Select Case pointtoupdate.num_decimals
            Case Is = 0 : uts = "0"
            Case 1 To 5 : uts = "0." & Left("0000000", pointtoupdate.num_decimals)
            Case Else : uts = "0.000"
        End Select
        For INDEXLOOP = 0 To UBound(ATTSARRAY)
            RETVARTAG = ATTSARRAY(INDEXLOOP).TagString
            Select Case RETVARTAG
                Case "Description"
                    ATTSARRAY(INDEXLOOP).textstring = pointtoupdate.Rawdescription
                Case "POINT_Number"
                    ATTSARRAY(INDEXLOOP).textstring = pointtoupdate.Number
                Case "Elevation"
                    ATTSARRAY(INDEXLOOP).textstring = Format(pointtoupdate.Elevation, uts)
                    elevation_work = pointtoupdate.Elevation
                Case "true_Elevation"
                    ' True elevation is written with CStr, so it keeps full precision rather than
                    ' the chosen decimals.
                    ATTSARRAY(INDEXLOOP).textstring = CStr(pointtoupdate.True_elevation)
                    truelevation_work = pointtoupdate.True_elevation
                Case "contourable"
                    ATTSARRAY(INDEXLOOP).textstring = pointtoupdate.contourable
                Case "num_numdecimals"
                    ATTSARRAY(INDEXLOOP).textstring = pointtoupdate.num_decimals
                Case "easting"
                    ATTSARRAY(INDEXLOOP).textString = Format(pointtoupdate.Easting, uts)
                Case "northing"
                    ATTSARRAY(INDEXLOOP).textString = Format(pointtoupdate.Northing, uts)
            End Select
        Next
        inspoint(2) = 0
        ' When moving to elevation, Z takes the true elevation if it is above -999, otherwise
        ' Elevation if that is above -999, otherwise 0. For example, a true elevation of -9999 and
        ' an Elevation of 45.2 give Z 45.2.
        If movetoelevation = True Then
            If truelevation_work > -999 Then
                inspoint(2) = truelevation_work
            Else
                If elevation_work > -999 Then
                    inspoint(2) = elevation_work
                End If
            End If
        Else
        End If
        pointtoupdate.blockref.InsertionPoint = inspoint
        ' Element 1 of the "STR-SYMBOL" xdata is used as a handle. The entity it names is moved to
        ' the same point, and any failure is ignored.
        pointtoupdate.blockref.GetXData("STR-SYMBOL", xdata, xdataval)
        If IsArray(xdataval) = True Then
            Try
                entid = CStr(xdataval(1))
                aceent = App.ActiveDocument.HandleToObject(CStr(entid))
                CObj(aceent).InsertionPoint = inspoint
            Catch
            End Try
        End If
        ' The point is removed and stored again. If Remove throws, the store is retried in the
        ' Catch so the entry is always refreshed.
        Try
            all_pointsarray.Remove(pointtoupdate.Number)
            all_pointsarray.Item(pointtoupdate.Number) = pointtoupdate
        Catch
            all_pointsarray.Item(pointtoupdate.Number) = pointtoupdate
        End Try
    End Sub
    ''' <summary>
    ''' Collects each point block's ObjectId, sets them as the implied selection and sends SELECT,
    ''' so that the command starts with the group preselected.
    ''' </summary>
    Public Sub SELECTGROUP(ByRef groupofpoints() As surveypoint)
        Dim theDoc As Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim theEditor As Editor = theDoc.Editor
        Dim objIdColl(groupofpoints.Count - 1) As ObjectId
        Dim groupId As ObjectId
        Dim fbb As Object
        For j = 0 To groupofpoints.Count - 1
            fbb = groupofpoints(j).blockref
            groupId = fbb.ObjectId.ConvertToRedirectedId()
            objIdColl(j) = groupId
        Next
        ''ACTIVE DOCUMENT
        Dim selSet As SelectionSet = SelectionSet.FromObjectIds(objIdColl)
        theEditor.SetImpliedSelection(objIdColl)
        ' The trailing space acts as Enter on the command line.
        theDoc.SendStringToExecute("SELECT ", False, False, False)
    End Sub
End Module

' Reduces total-station survey records held in surveyrec (one column per record, row 0 naming its
' type such as Coord, Orient, HT, PC, Shot, Face2 or Trav) into grid coordinates, then lists and
' plots them on FORM_COORDS1. REDUCE_RW5 resets the shared module state, seeds control from
' xcontrol_pts and the Coord records, then feeds every record in file order to processrecord,
' which carries the current setup, swing, heights and prism constant between calls in module
' fields. coords_initialise then fills the coordinate grid and calls drawvectors, which fits all
' collected vectors to the picture box before drawvectorstoscreen paints them. collateshotssub is
' a separate pass that rewrites surveyrec by averaging repeated shots, so it only affects
' coordinates if it runs before the reduction. Option Compare Text makes string =, <> and > tests
' in the module case-insensitive, so a type written COORD still matches Coord.
Option Compare Text
Imports System.Math

Module MOD_REDUCE_RW5
    ''' <summary>
    ''' Drawing list rebuilt by REDUCE_RW5: control points go in as single-point entries and each
    ''' stored shot as a line from its setup to the new point; drawvectors and drawvectorstoscreen
    ''' read it in list order.
    ''' </summary>
    Public vectors As List(Of vector)
    ''' <summary>
    ''' When highlightcodes is True, drawvectorstoscreen joins and enlarges the markers of every
    ''' entry whose code contains codetosearchfor; each drawvectors call switches it back off.
    ''' </summary>
    Public highlightcodes As Boolean
    Public codetosearchfor As String
    ''' <summary>
    ''' Maps a surveyrec column index to the coordin_reduced_pts index of the point that record
    ''' created; a record keeps only the first index stored for it.
    ''' </summary>
    Public obs_to_reduced_correlation As Dictionary(Of Long, Long)
    Public Const refraction As Double = 0.142
    ''' <summary>
    ''' Metres, used by the horizontal curvature term in processrecord; the 12744000 used for the
    ''' height term there is twice this value.
    ''' </summary>
    Public Const earthradius As Double = 6372000#
    Private Declare Function CreatePen Lib "gdi32" (ByVal nPenStyle As Integer, ByVal nWidth As Integer, ByVal crColor As Integer) As Integer
    Private Const PS_SOLID As Short = 0
    Public coordinateonly As Boolean = False
    ''' <summary>
    ''' Chooses how angle fields are read: 0 as packed degrees.minutesseconds decoded by
    ''' STR_DMSTODECI, 1 as gon with 400 to a full circle.
    ''' </summary>
    Public angletype As Short
    ''' <summary>
    ''' Loop variable shared by drawvectors and drawvectorstoscreen; after each pass it holds the
    ''' last vector visited.
    ''' </summary>
    Private temppt As vector
    ''' <summary>
    ''' One-shot flag: when True, the next drawvectorstoscreen call skips its pan step and clears
    ''' the flag, keeping a view centre set elsewhere.
    ''' </summary>
    Public zoomwindowactive As Boolean = False
    Public Structure coordpt
        Public base_pt_id As String
        Public Number As String
        Public Easting As Double
        Public Northing As Double
        Public Elevation As Double
        Public CODE As String
        Public origin As Boolean
        Public aecptnum As String
        Public obs_number As Long
        Public adjusted_bearing As Double
        Public adjusted_distance As Double
        Public delta_ht As Double
        Public f1f2_combined As Boolean
    End Structure
    Public showcodes As Boolean = False
    Public errorpts() As errorpoints
    ''' <summary>
    ''' One entry per shot onto an existing control point, filled in processrecord: baseE and baseN
    ''' hold the newly computed position, align the observed bearing in radians, disterr the
    ''' absolute horizontal-distance misclose and angerr the bearing misclose multiplied by the
    ''' control distance, giving a sideways offset in ground units.
    ''' </summary>
    Public Structure errorpoints
        Public baseE As Double
        Public baseN As Double
        Public align As Double
        Public disterr As Double
        Public angerr As Double
    End Structure
    ''' <summary>
    ''' Upper index of errorpts; -1 means no check shot has been recorded. REDUCE_RW5 resets it but
    ''' does not clear the array itself.
    ''' </summary>
    Public errorcounter As Integer = -1
    Public collatecontrol As Boolean
    ''' <summary>
    ''' control_pts holds points a setup can be placed on, coordin_reduced_pts every point in the
    ''' output list; xcontrol_pts holds points loaded before the job and copied into both at the
    ''' start of each reduction.
    ''' </summary>
    Public control_pts() As surveypoint
    Public coordin_reduced_pts() As surveypoint
    Public xcontrol_pts() As surveypoint
    ''' <summary>
    ''' Upper indices, not counts: -1 marks an empty list, so num_pts = 3 means four output points.
    ''' </summary>
    Public num_pts As Integer
    Public num_ctl As Integer
    Public num_xctl As Integer
    Public USEAECCONTROL As Integer
    ''' <summary>
    ''' Degrees in the range 0 to 360 added to every raw horizontal circle reading to turn it into a
    ''' grid bearing; set by Orient records and zeroed when a shot's setup disagrees before any
    ''' orientation.
    ''' </summary>
    Public SWING As Double
    ''' <summary>
    ''' basepoint is the current setup that shots are reduced from; bspoint is the backsight found
    ''' by calcswingangle.
    ''' </summary>
    Public basepoint As surveypoint
    Public bspoint As surveypoint
    ''' <summary>
    ''' Set by HT records; processrecord adds hi to and subtracts ht from the setup elevation of
    ''' every later shot.
    ''' </summary>
    Public hi, ht As Single
    Public SETUPPT As String
    Public bsptnum As String
    Public BSANGLE As Double
    Public FSPTNUM As String
    Public VERTANGLE As Double
    Public FSAngle As Double
    Public FSdist As Double
    ''' <summary>
    ''' Set True by the first Orient record and not cleared by REDUCE_RW5; while False, a shot whose
    ''' setup differs from basepoint looks that setup up among control points and drops the swing.
    ''' </summary>
    Public orientationset As Boolean
    ''' <summary>
    ''' Prefix for the description of a shot onto an existing point: "CHK from &lt;setup&gt; - "
    ''' when extra points are stored, otherwise empty; coords_initialise colours rows with this
    ''' prefix.
    ''' </summary>
    Public prependcode As String
    Private stationincrement As Integer = 0
    ''' <summary>
    ''' Ground extents of every vector, recomputed on each drawvectors call; the starting values are
    ''' sentinels that any real coordinate replaces.
    ''' </summary>
    Private minx As Double = 99999999.0#, maxx As Double = -9999999.0#
    Private miny As Double = 99999999.0#, maxy As Double = -9999999.0#
    ''' <summary>
    ''' ratiox is the ground distance per pixel used for both axes; midx and midy are the ground
    ''' point drawn at the picture centre midscreenx, midscreeny, and panning moves them.
    ''' </summary>
    Public ratiox As Double = 1.0#, ratioy As Double = 1.0#
    Public midx As Double, midy As Double
    ''' <summary>
    ''' Scratch screen positions of the start (bxs, bys) and end (bxe, bye) of the vector being
    ''' drawn.
    ''' </summary>
    Private bxs As Single, bys As Single
    Private bxe As Single, bye As Single
    Public midscreenx As Single, midscreeny As Single
    ''' <summary>
    ''' Usable picture width and height in pixels once a 20-pixel margin is left on each side.
    ''' </summary>
    Private deltax As Integer, deltay As Integer
    '**************************************************************************************************************************************************************************
    Public Sub REDUCE_RW5(ByRef rw_filename As String) '     * PROCESSES THE RW5 DATA

        ' Decides, for every shot in this run, whether a repeat from the same setup to the same
        ' number is averaged into the existing output point instead of being stored again.
        collate_observations = FORM_COORDS1.CheckBox_collate_obs.Checked

        vectors = New List(Of vector)
        ' Both lists start over; coordin_reduced_pts is left as Nothing, so the first ReDim or
        ' ReDim Preserve below creates it from scratch.
        ReDim control_pts(0)
        ReDim coordin_reduced_pts(0)
        coordin_reduced_pts = Nothing
        ' The setup is cleared to zero coordinates with no number, so nothing from a previous run
        ' is reduced from.
        basepoint.Easting = 0.0#
        basepoint.Northing = 0.0#
        basepoint.Elevation = 0.0#
        basepoint.True_elevation = 0.0#
        basepoint.Rawdescription = "Unknown"
        basepoint.origin = False
        SETUPPT = Nothing
        basepoint.Number = SETUPPT
        ' list_error becomes a two-column log: a narrow column for the record or point index
        ' written by add_to_datagrid and a wide one for the message.
        FORM_COORDS1.list_error.Rows.Clear()
        FORM_COORDS1.list_error.ColumnCount = 2
        FORM_COORDS1.list_error.Columns(0).Width = 60
        FORM_COORDS1.list_error.Columns(1).Width = 640
        num_ctl = -1
        num_pts = -1
        errorcounter = -1
        hi = 0
        ht = 0
        ' num_xctl is an upper index, so num_xctl + 1 points are copied; entering them in both
        ' lists lets pre-loaded points act as setups and also appear in the output.
        If num_xctl > 0 Then
            ReDim control_pts(num_xctl), coordin_reduced_pts(num_xctl)
            Array.Copy(xcontrol_pts, control_pts, num_xctl + 1)
            Array.Copy(xcontrol_pts, coordin_reduced_pts, num_xctl + 1)
            num_ctl = num_xctl
            num_pts = num_xctl
            add_to_datagrid(0, "Existing Control Points at Start of Job from Control File")
            ' Walks the pre-loaded points last to first; only the coordin_reduced_pts copies are
            ' flagged origin, which coords_initialise shows in red.
            For counter As Integer = num_ctl To 0 Step -1
                With coordin_reduced_pts(counter)
                    .origin = True
                    add_to_datagrid(counter, .Number & " " & Format(.Easting, "#0.000 ") & Format(.Northing, "#0.000 ") & Format(.Elevation, "#0.000 "))
                    Dim tempvector As New vector
                    tempvector.stn = .Number.ToString
                    tempvector.xs = .Easting
                    tempvector.ys = .Northing
                    tempvector.codestring = .Rawdescription
                    vectors.Add(tempvector)
                End With
            Next
        Else
            num_xctl = 0
        End If

        add_to_datagrid(0, "Existing Control Points at Start of Job")

        Dim entryindex As Integer, exists As Boolean
        ' Coord records are scanned from the end of surveyrec so that, where a number repeats, the
        ' last Coord in the file is kept and earlier ones are skipped; pre-loaded control also
        ' wins over any Coord with the same number.
        For counter As Integer = UBound(surveyrec, 2) To 0 Step -1
            If surveyrec(0, counter) = "Coord" Then
                If Trim(surveyrec(1, counter)) = "" Then
                    ' Only warns; the record is still read, and Val of a blank number gives 0.
                    MsgBox("A Control Entry does not have a number. The reduction will probably Fail")
                End If
                ' Numbers are compared by numeric value, so "0012" and "12" count as the same
                ' point.
                Dim chknum As Long = Val(surveyrec(1, counter))
                exists = False
                For entryindex = 0 To num_ctl
                    If Val(control_pts(entryindex).Number) = chknum Then
                        exists = True
                        Exit For
                    End If
                Next
                If exists = False Then
                    num_ctl += 1
                    ReDim Preserve control_pts(num_ctl)
                    ReDim Preserve coordin_reduced_pts(num_ctl)
                    With control_pts(num_ctl)
                        ' Coord columns: 1 number, 2 easting, 3 northing, 4 elevation, 6
                        ' description. The number goes through Val, so trailing letters after the
                        ' leading digits are dropped.
                        .Number = Val(surveyrec(1, counter))
                        .Easting = Val(surveyrec(2, counter))
                        .Northing = Val(surveyrec(3, counter))
                        .True_elevation = Val(surveyrec(4, counter))
                        .Elevation = .True_elevation
                        .Rawdescription = surveyrec(6, counter)
                        .origin = False
                        Dim tempvector As New vector
                        tempvector.stn = .Number.ToString
                        tempvector.xs = .Easting
                        tempvector.ys = .Northing
                        tempvector.codestring = .Rawdescription
                        vectors.Add(tempvector)

                        add_to_datagrid(counter, .Number & " " & Format(.Easting, "#0.000 ") & Format(.Northing, "#0.000 ") & Format(.Elevation, "#0.000 "))
                        ' Writing the same point into both arrays keeps them aligned index for
                        ' index up to num_ctl.
                        coordin_reduced_pts(num_ctl) = control_pts(num_ctl)
                    End With
                End If
            End If
        Next

        add_to_datagrid(0, "--------------")

        ' Output points start as the control list; stored shots are appended after it.
        num_pts = num_ctl

        obs_to_reduced_correlation = New Dictionary(Of Long, Long)
        ' Records must be reduced in file order, because each Orient, HT and PC record changes the
        ' state the shots after it are reduced with.
        For counter As Integer = 0 To UBound(surveyrec, 2)
            processrecord(counter)
        Next
        ' When the data was imported before, each output point takes the original number paired
        ' with its current one in corelatednums (row 0 current, row 1 original); the first
        ' matching pair is used.
        If alreadyimported = True Then
            ' Any runtime error in the mapping jumps to FINITA and leaves the remaining points
            ' without an original number; after that, errors for the rest of this call, including
            ' ones raised inside coords_initialise, are resumed past.
            On Error GoTo FINITA
            For counter As Integer = 0 To num_pts
                For imprec As Integer = 0 To UBound(corelatednums, 2)
                    If corelatednums(0, imprec) = coordin_reduced_pts(counter).Number Then
                        coordin_reduced_pts(counter).orig_number = CStr(corelatednums(1, imprec))
                        Exit For
                    End If
                Next
            Next
FINITA:
            Err.Clear()
            On Error Resume Next
        End If
        ' Fills the coordinate grid and redraws the plot from the points and vectors built above.
        coords_initialise()
    End Sub
    '**************************************************************************************************************************************************************************
    Public Sub processrecord(ByRef currentindex As Integer)

        Dim tempsdist, distconnectnum, distdiffinvxx, distdiffinvxxx As Double
        Dim tempobsangle As Double
        Dim tempeast, tempnorth, tempreduced, tempelev, tempxdiff, tempydiff, tempxth, tempdist As Double
        Dim Notefound As Boolean
        Dim tempstr As String

        ' Dispatches on the record type in row 0; Note records and any type not listed fall
        ' through and change nothing.
        Select Case surveyrec(0, currentindex)
            Case "PC"
                ' Constant added to every later slope distance before scaling.
                prismcorrection = Val(surveyrec(1, currentindex))
            Case "Orient"
                ' Orient columns: 1 setup, 2 backsight, 3 a bearing used when the backsight cannot
                ' be computed, 4 the circle reading to the backsight.
                SETUPPT = Trim(surveyrec(1, currentindex))
                bsptnum = Trim(surveyrec(2, currentindex))
                Select Case angletype
                    Case (0) 'Degrees DMS
                        ' STR_DMSTODECI turns packed readings such as 123.4530 into decimal
                        ' degrees; gon readings are scaled by 360/400, so 100 gon gives 90
                        ' degrees.
                        BSANGLE = STR_DMSTODECI(Val(surveyrec(4, currentindex)))
                        CALCANGLE = STR_DMSTODECI(Val(surveyrec(3, currentindex)))
                    Case (1) 'Gon
                        BSANGLE = 360 * Val(surveyrec(4, currentindex)) / 400
                        CALCANGLE = 360 * Val(surveyrec(3, currentindex)) / 400
                End Select
                add_to_datagrid(0, "--------------")
                ' With a setup and a backsight number, the bearing is computed from their
                ' coordinates; the > test is a text comparison against "0". Otherwise the setup is
                ' only looked up and the bearing read from column 3 stands.
                If SETUPPT <> "0" And SETUPPT <> "" And bsptnum > "0" Then
                    CALCANGLE = calcswingangle(SETUPPT, bsptnum)
                Else
                    ' Control points are searched first, newest first, then output points;
                    ' Notefound is a local and starts False on every call.
                    For counter = num_ctl To 0 Step -1
                        If Val(control_pts(counter).Number) = Val(SETUPPT) Then
                            basepoint = control_pts(counter)
                            Notefound = True
                            Exit For
                        End If
                    Next
                    If Notefound = False Then
                        For counter = 0 To num_pts
                            If Val(coordin_reduced_pts(counter).Number) = Val(SETUPPT) Then
                                basepoint = coordin_reduced_pts(counter)
                                Notefound = True
                                Exit For
                            End If
                        Next
                    End If
                    ' An unknown setup is placed at 0,0,0 so later shots still reduce, relative to
                    ' that origin.
                    If Notefound = False Then
                        With basepoint
                            .Easting = 0.0#
                            .Northing = 0.0#
                            .True_elevation = 0.0#
                            .Elevation = .True_elevation
                            .Rawdescription = "UNKNOWN"
                            .Number = Val(SETUPPT)
                            .origin = False
                        End With
                    End If
                    add_to_datagrid(currentindex, "SET at Known Point " & SETUPPT)
                    stationincrement += 1
                    With basepoint
                        add_to_datagrid(currentindex, Format(.Easting, "#0.000 ") & Format(.Northing, "#0.000 ") & Format(.Elevation, "#0.000 "))
                    End With
                End If
                ' Example: a computed bearing of 45 and a backsight reading of 300 give -255,
                ' which the loop lifts to 105; a shot read at 10 then gets a bearing of 115.
                SWING = CALCANGLE - BSANGLE
                Do While SWING < 0.0#
                    SWING = SWING + 360.0#
                Loop
                add_to_datagrid(currentindex, "Swing of " & STRC_DECI_to_DMS(CStr(SWING)) & " applied")
                orientationset = True
            Case "HT"
                ' HT columns: 1 is added to and 2 subtracted from each later shot's elevation.
                hi = Val(surveyrec(1, currentindex))
                ht = Val(surveyrec(2, currentindex))
            ' Shot, Face2 and Trav are reduced alike; columns 1 setup, 2 foresight, 3 slope
            ' distance, 4 horizontal reading, 5 vertical reading, 6 description.
            Case "Shot", "Face2", "Trav"
                prependcode = ""
                Dim ptincollection As Boolean = False
                ' Setup and foresight numbers pass through Val, so they are kept as their numeric
                ' text: "0012" becomes "12".
                SETUPPT = Val(Trim(surveyrec(1, currentindex)))
                FSPTNUM = Val(Trim(surveyrec(2, currentindex)))

                ' A matching setup keeps basepoint; a base number equal to zero adopts this setup
                ' at 0,0,0; any other mismatch is logged and, before any Orient, the setup is
                ' sought among control points (last match wins) and the swing dropped.
                If Val(SETUPPT) = Val(basepoint.Number) Then
                ElseIf basepoint.Number = 0 Then
                    basepoint.Number = SETUPPT
                    basepoint.Easting = 0.0#
                    basepoint.Northing = 0.0#
                    basepoint.True_elevation = 0.0#
                    basepoint.Elevation = basepoint.True_elevation
                    basepoint.Rawdescription = "Unknown"
                    basepoint.origin = False
                Else
                    tempstr = surveyrec(0, currentindex) & " " & FSPTNUM & " - Set Up Station " & SETUPPT & " Does not match Base Station " & basepoint.Number
                    add_to_datagrid(currentindex, tempstr)
                    If orientationset = False Then
                        For counter = 0 To num_ctl
                            If Val(control_pts(counter).Number) = Val(SETUPPT) Then
                                basepoint = control_pts(counter)
                                Notefound = True
                            End If
                        Next
                        SWING = 0.0#
                    End If
                End If

                ' Example: a raw 100.000 with constant 0.030 and scalefactor 1 gives 100.030.
                tempsdist = scalefactor * (Val(surveyrec(3, currentindex)) + prismcorrection)
                Select Case angletype
                    Case (0) 'Degrees DMS
                        ' The horizontal reading becomes a bearing in degrees by adding SWING; the
                        ' vertical reading is converted to radians.
                        tempobsangle = STR_DMSTODECI(Val(surveyrec(4, currentindex))) + SWING
                        VERTANGLE = STR_DMSTODECI(Val(surveyrec(5, currentindex))) * 0.017453292519943278
                    Case (1) 'Gon
                        tempobsangle = 360 * Val(surveyrec(4, currentindex)) / 400 + SWING
                        VERTANGLE = 3.14159265358979 * Val(surveyrec(5, currentindex)) / 200
                End Select

                ' Brings the bearing into 0 to 360 degrees before any face test.
                Do While tempobsangle > 360
                    tempobsangle = tempobsangle - 360
                Loop
                Do While tempobsangle < 0
                    tempobsangle = tempobsangle + 360
                Loop

                ' A vertical angle above 180 degrees is a second-face reading: it is mirrored to
                ' 360 minus itself and the bearing turned by 180, so 270 and 10 become 90 and 190,
                ' matching the first-face reading.
                If VERTANGLE > 3.14159265358979 Then
                    VERTANGLE = 6.28318530717958 - VERTANGLE
                    If tempobsangle > 180 Then
                        tempobsangle = tempobsangle - 180
                    Else
                        tempobsangle = tempobsangle + 180
                    End If
                End If

                ' The vertical angle is measured from the zenith: sin gives the horizontal
                ' distance and cos the height difference, so 90 degrees is a level shot with no
                ' height change.
                tempdist = Abs(Sin(VERTANGLE) * tempsdist) : distconnectnum = Cos(VERTANGLE) * tempsdist
                tempobsangle = tempobsangle * 0.017453292519943278 'converted to radians
                ' Bearings run clockwise from north, so easting uses sin and northing cos.
                tempeast = Sin(tempobsangle) * tempdist + basepoint.Easting : tempnorth = Cos(tempobsangle) * tempdist + basepoint.Northing

                ' Height term grows with the square of horizontal distance over twice earthradius:
                ' 1000 m gives 0.858 x 1,000,000 / 12,744,000, about 0.067 m.
                distdiffinvxx = 0.858 * tempdist * tempdist / 12744000
                ' Horizontal term uses slope distance squared times sin and cos of the vertical
                ' angle over earthradius, so it vanishes for a level shot.
                distdiffinvxxx = 0.929 * tempsdist * tempsdist * Sin(VERTANGLE) * Cos(VERTANGLE) / earthradius
                tempelev = basepoint.Elevation + hi + distconnectnum - ht
                ' Both terms are applied only when the checkbox is ticked; they are computed
                ' either way so the log can report them.
                If FORM_COORDS1.chk_curvaturecorrection.CheckState = CheckState.Checked Then
                    tempelev = tempelev + distdiffinvxx
                    tempdist = tempdist - distdiffinvxxx
                End If

                ' Every output point with the same number shot from the same base is averaged with
                ' the new position (100.00 and 100.02 give 100.01); each repeat averages with the
                ' running result, so a third shot gets half the weight. ptincollection then stops
                ' a new point being stored.
                If num_pts >= 0 Then
                    If collate_observations = True Then
                        For tempcoords As Long = 0 To num_pts
                            If coordin_reduced_pts(tempcoords).Number = FSPTNUM And coordin_reduced_pts(tempcoords).base_pt_id = basepoint.Number Then
                                With coordin_reduced_pts(tempcoords)
                                    .Easting = (.Easting + tempeast) / 2
                                    .Northing = (.Northing + tempnorth) / 2
                                    .Elevation = (.Elevation + tempelev) / 2
                                    .True_elevation = .Elevation
                                    .f1f2_combined = True
                                    ptincollection = True
                                End With
                            End If
                        Next
                    End If
                End If

                ' A shot onto a control number logs existing, new and delta values and adds an
                ' errorpts entry; control is checked before output points.
                For counter = 0 To num_ctl
                    If control_pts(counter).Number = FSPTNUM Then
                        add_to_datagrid(0, ">")
                        add_to_datagrid(currentindex, "Shot to Existing Station " & FSPTNUM)
                        add_to_datagrid(currentindex, "HA " & Format(Val(surveyrec(4, currentindex)), "###.0000") & " VA " & Format(Val(surveyrec(5, currentindex)), "###.0000") & " SD " & Format(Val(surveyrec(3, currentindex)), "###.000") & " HI " & Format(hi, "#.000") & " HT " & Format(ht, "##.000"))
                        With control_pts(counter)
                            add_to_datagrid(0, "  East  North  RL")
                            add_to_datagrid(0, "Existing " & Format(.Easting, "#0.000 ") & Format(.Northing, "#0.000 ") & Format(.Elevation, "#0.000 "))
                            add_to_datagrid(0, "New  " & Format(tempeast, "#0.000 ") & Format(tempnorth, "#0.000 ") & Format(tempelev, "#0.000 ") & surveyrec(6, currentindex))
                            add_to_datagrid(0, "Delta  " & Format(.Easting - tempeast, "#0.000 ") & Format(.Northing - tempnorth, "#0.000 ") & Format(.Elevation - tempelev, "#0.000 "))
                            errorcounter += 1
                            ReDim Preserve errorpts(errorcounter)
                            errorpts(errorcounter).baseE = tempeast
                            errorpts(errorcounter).baseN = tempnorth
                            ' Bearing and distance from the setup to the control point are
                            ' compared with the observed ones. IEEERemainder keeps the bearing
                            ' difference within plus or minus pi, so 359 against 1 degree counts
                            ' as 2 degrees; 0.0349 rad at 50 m gives about 1.75 m.
                            tempxdiff = .Easting - basepoint.Easting
                            tempydiff = .Northing - basepoint.Northing
                            tempxth = 0.017453292519943278 * STR_calcptangle(tempxdiff, tempydiff)
                            tempreduced = Sqrt(tempydiff * tempydiff + tempxdiff * tempxdiff)
                            errorpts(errorcounter).angerr = Abs(IEEERemainder(tempxth - tempobsangle, 2 * PI)) * tempreduced
                            errorpts(errorcounter).disterr = Abs(tempreduced - tempdist)
                            errorpts(errorcounter).align = tempobsangle
                            If FORM_COORDS1.chk_curvaturecorrection.CheckState = CheckState.Checked Then
                                add_to_datagrid(0, "Vertical Curvature Correction : " & Format(distdiffinvxx, "#0.000####"))
                                add_to_datagrid(0, "Horizontal Curvature Correction : " & Format(distdiffinvxxx, "#0.000####"))
                            End If
                            ' With extra storage ticked, the shot is also stored as a new point
                            ' whose description starts with CHK; unticked, it is logged only.
                            prependcode = "CHK from " & basepoint.Number & " - "
                            If FORM_COORDS1.chk_storextra.CheckState = CheckState.Unchecked Then
                                ptincollection = True
                                prependcode = ""
                            End If
                            ' Exit Select ends the record with nothing stored; GoTo skips the
                            ' output-point comparison and goes straight to storing.
                            If ptincollection = True Then
                                Exit Select
                            Else
                                GoTo exitloop
                            End If
                        End With
                    End If
                Next
                ' Only the first output point with this number is compared; the negated index in
                ' the log marks a point index rather than a record index. No errorpts entry is
                ' made here.
                For counter = 0 To num_pts
                    If coordin_reduced_pts(counter).Number = FSPTNUM Then
                        add_to_datagrid(0, ">")
                        add_to_datagrid(currentindex, "Shot to Existing Observation " & FSPTNUM)
                        add_to_datagrid(currentindex, "HA " & Format(Val(surveyrec(4, currentindex)), "###.0000") & " VA " & Format(Val(surveyrec(5, currentindex)), "###.0000") & " SD " & Format(Val(surveyrec(3, currentindex)), "###.000") & " HI " & Format(hi, "#.000") & " HT " & Format(ht, "##.000"))
                        With coordin_reduced_pts(counter)
                            add_to_datagrid(0, "East  North  RL Code")
                            add_to_datagrid(-counter, "Existing " & Format(.Easting, "#0.000 ") & Format(.Northing, "#0.000 ") & Format(.Elevation, "#0.000 ") & .Rawdescription)
                            add_to_datagrid(0, "New  " & Format(tempeast, "#0.000 ") & Format(tempnorth, "#0.000 ") & Format(tempelev, "#0.000 "))
                            add_to_datagrid(0, "Delta  " & Format(.Easting - tempeast, "#0.000 ") & Format(.Northing - tempnorth, "#0.000 ") & Format(.Elevation - tempelev, "#0.000 "))

                            If FORM_COORDS1.chk_curvaturecorrection.CheckState = CheckState.Checked Then
                                add_to_datagrid(0, "Vertical Curvature Correction : " & Format(distdiffinvxx, "#0.000####"))
                                add_to_datagrid(0, "Horizontal Curvature Correction : " & Format(distdiffinvxxx, "#0.000####"))
                            End If
                            prependcode = "CHK from " & basepoint.Number & " - "
                            If FORM_COORDS1.chk_storextra.CheckState = CheckState.Unchecked Then
                                ptincollection = True
                                prependcode = ""
                            End If

                        End With
                        Exit For
                    End If
                Next
exitloop:
                ' A point is stored unless it was collated or suppressed, and only when the slope
                ' distance exceeds 1 mm, so readings without a distance add nothing.
                If (ptincollection = False And tempsdist > 0.001) Then
                    If num_pts >= 0 Then
                        num_pts += 1
                        ReDim Preserve coordin_reduced_pts(num_pts)
                    Else
                        num_pts = 0
                        ReDim coordin_reduced_pts(0)
                    End If
                    If stationincrement = 0 Then
                        stationincrement = 1
                    End If
                    ' A record keeps the first point index it produced.
                    If obs_to_reduced_correlation.ContainsKey(currentindex) = False Then obs_to_reduced_correlation.Add(currentindex, num_pts)

                    ' adjusted_bearing is in radians, adjusted_distance is the horizontal distance
                    ' after any correction, and delta_ht the height above the setup.
                    With coordin_reduced_pts(num_pts)
                        .Rawdescription = prependcode & Trim(surveyrec(6, currentindex))
                        .Number = FSPTNUM
                        .obs_number = currentindex
                        .Easting = tempeast
                        .Northing = tempnorth
                        .True_elevation = tempelev
                        .Elevation = .True_elevation
                        .base_pt_id = basepoint.Number
                        .adjusted_bearing = tempobsangle
                        .adjusted_distance = tempdist
                        .delta_ht = .Elevation - basepoint.Elevation
                        .origin = False

                        ' The vector runs from the setup to the new point and carries the setup
                        ' number, which drawvectorstoscreen uses to give each setup's rays one
                        ' colour.
                        Dim tempvector As New vector

                        tempvector.endpt = .Number.ToString
                        tempvector.stn = SETUPPT
                        tempvector.xs = basepoint.Easting
                        tempvector.ys = basepoint.Northing
                        tempvector.xe = .Easting
                        tempvector.ye = .Northing
                        tempvector.codestring = .Rawdescription
                        vectors.Add(tempvector)
                    End With
                End If
        End Select

    End Sub
    '**************************************************************************************************************************************************************************
    Public Sub coords_initialise()
        ' The plot is redrawn first, then one grid row is written per output point.
        FORM_COORDS1.list_coords.Rows.Clear()
        FORM_COORDS1.list_coords.RowCount = UBound(coordin_reduced_pts) + 1
        drawvectors()

        Dim counter As Integer
        For counter = 0 To coordin_reduced_pts.GetLength(0) - 1
            With coordin_reduced_pts(counter)
                ' Columns: 0 marker, 1 number, 2 original number, 3 easting, 4 northing, 5
                ' elevation, 6 description, with values at four decimals.
                FORM_COORDS1.list_coords.Item(0, counter).Value = "/"
                FORM_COORDS1.list_coords(1, counter).Value = .Number
                FORM_COORDS1.list_coords(2, counter).Value = .orig_number
                FORM_COORDS1.list_coords(3, counter).Value = Format(.Easting, "#.0000")
                FORM_COORDS1.list_coords(4, counter).Value = Format(.Northing, "#.0000")
                FORM_COORDS1.list_coords(5, counter).Value = Format(.True_elevation, "#.0000")
                ' The suffix is written into the output point itself, not only the grid cell, so
                ' the stored description keeps it after this call.
                If .f1f2_combined = True Then .Rawdescription = .Rawdescription & " |Obs Combined"
                FORM_COORDS1.list_coords(6, counter).Value = .Rawdescription
                For x As Integer = 0 To 6
                    FORM_COORDS1.list_coords.Item(x, counter).Style.BackColor = SystemColors.Control
                    FORM_COORDS1.list_coords.Item(x, counter).Style.ForeColor = SystemColors.ControlText
                Next
                ' FromOle reads colours in BGR order, so &HFF0000 is blue and &HFF red: elevations
                ' are blue, CHK rows blue in columns 0 to 4, and pre-loaded control red, which
                ' overrides CHK because it is applied last. The CHK test ignores case.
                FORM_COORDS1.list_coords.Item(5, counter).Style.ForeColor = ColorTranslator.FromOle(&HFF0000)
                If Mid(.Rawdescription, 1, 3) = "CHK" Then
                    For x As Integer = 0 To 4
                        FORM_COORDS1.list_coords.Item(x, counter).Style.ForeColor = ColorTranslator.FromOle(&HFF0000)
                    Next
                End If
                If .origin Then
                    For x As Integer = 0 To 4
                        FORM_COORDS1.list_coords(x, counter).Style.ForeColor = ColorTranslator.FromOle(&HFF)
                    Next
                End If
            End With
        Next
    End Sub
    '**************************************************************************************************************************************************************************
    Public Function STR_DMSTODECI(ByRef dmsangle As Double) As Double
        ' Decodes packed degrees.minutesseconds: 123.4530 gives deg 123, mindec 45.30 and sec 30,
        ' so 123 + (45 x 60 + 30) / 3600 = 123.7583 degrees. Decimal keeps 45.30 exact so 30
        ' seconds do not become 29.999. The degree part is held in an Int16.
        Dim deg As Int16
        deg = CShort(Fix(dmsangle))
        Dim tempmin As Decimal
        Dim mindec As Decimal
        Dim sec As Decimal
        ' Fix truncates toward zero, so each part keeps the sign of the input: -10.30 gives -10
        ' and -30 minutes, which is -10.5 degrees.
        mindec = 100 * (CDec(dmsangle) - deg)
        tempmin = Fix(mindec)
        sec = (mindec - tempmin) * 100
        STR_DMSTODECI = deg + ((Fix(mindec) * 60) + sec) / 3600
    End Function
    '**************************************************************************************************************************************************************************
    Public Function calcswingangle(ByRef frompointnum As String, ByRef topointnum As String) As Double
        ' Finds the setup (frompointnum) and backsight (topointnum) and returns the grid bearing
        ' between them; backsitefound tracks the setup and basefound the backsight. It also leaves
        ' basepoint and bspoint set for the caller.
        Dim basefound As Boolean
        Dim backsitefound As Boolean
        Dim angagainstcurdir As Double = 0
        Dim baseindex As Integer = 0
        backsitefound = False
        ' Every control point is checked without stopping, so for each number the last match wins.
        For counter = 0 To num_ctl
            If Val(control_pts(counter).Number) = Val(frompointnum) Then
                basepoint = control_pts(counter)
                baseindex = counter
                backsitefound = True
            End If
            If Val(control_pts(counter).Number) = Val(topointnum) Then
                bspoint = control_pts(counter)
                basefound = True
            End If
        Next

        If backsitefound = True Then
            add_to_datagrid(-baseindex, "SET at Known Point " & basepoint.Number)
        Else
            ' A setup found only among output points is appended to control_pts once per match, so
            ' later lookups treat it as control.
            For counter = 0 To num_pts
                If Val(coordin_reduced_pts(counter).Number) = Val(frompointnum) Then
                    basepoint = coordin_reduced_pts(counter)
                    backsitefound = True
                    num_ctl += 1
                    ReDim Preserve control_pts(num_ctl)
                    control_pts(num_ctl) = basepoint
                    add_to_datagrid(0, "SET at Observed Point " & basepoint.Number)
                End If
            Next
            ' An unknown setup is created at 0,0,0 and appended to both lists so later lookups
            ' find it.
            If backsitefound = False Then
                add_to_datagrid(0, "Base Point " & frompointnum & " Unknown")
                With basepoint
                    .Easting = 0.0#
                    .Northing = 0.0#
                    .True_elevation = 0.0#
                    .Elevation = .True_elevation
                    .Rawdescription = "UNKNOWN"
                    .Number = frompointnum
                    .origin = False
                End With
                num_ctl += 1
                ReDim Preserve control_pts(num_ctl)
                control_pts(num_ctl) = basepoint
                num_pts += 1
                ReDim Preserve coordin_reduced_pts(num_pts)
                coordin_reduced_pts(num_pts) = basepoint
            End If
        End If
        With basepoint
            add_to_datagrid(0, Format(.Easting, "#0.000 ") & Format(.Northing, "#0.000 ") & Format(.Elevation, "#0.000 "))
        End With

        ' The backsight is sought in control, then in output points (last match wins); an unknown
        ' backsight is only logged.
        If basefound = True Then
            add_to_datagrid(0, "Swing TO Known Point " & bspoint.Number)
        Else
            For counter = 0 To num_pts
                If Val(coordin_reduced_pts(counter).Number) = Val(topointnum) Then
                    bspoint = coordin_reduced_pts(counter)
                    basefound = True
                End If
            Next
            If basefound = True Then
                add_to_datagrid(0, "Swing TO Observed Point " & bspoint.Number)
            Else
                add_to_datagrid(0, "Back Sight Point " & topointnum & " Unknown")
            End If
        End If

        ' Without both points the result falls back to CALCANGLE, which the Orient case read from
        ' the record beforehand.
        If (backsitefound And basefound) = True Then
            angagainstcurdir = STR_calcptangle(bspoint.Easting - basepoint.Easting, bspoint.Northing - basepoint.Northing)
        Else
            angagainstcurdir = CALCANGLE
        End If
        Return angagainstcurdir
    End Function
    '**************************************************************************************************************************************************************************
    Public Function STR_calcptangle(ByRef deast As Double, ByRef dnorth As Double) As Double
        ' Whole-circle bearing in degrees, clockwise from north, from an easting and northing
        ' difference: (1,1) gives 45, (1,-1) 135, (-1,-1) 225, (-1,1) 315; zero northing gives 90
        ' or 270, and a zero vector 0.
        Dim deg As Double
        If dnorth = 0.0# Then
            If deast = 0.0# Then
                deg = 0.0#
            ElseIf deast > 0.0# Then
                deg = 90.0#
            Else
                deg = 270.0#
            End If
        Else
            ' The acute angle from Atan of |dE/dN| is moved into its quadrant by the signs of the
            ' differences.
            deg = Abs(deast / dnorth)
            deg = Atan(deg)
            If deast < 0 Then
                If dnorth < 0 Then
                    deg = 180 + deg / 0.017453292519943278
                Else
                    deg = 360.0# - deg / 0.017453292519943278
                End If
            Else
                If dnorth < 0.0# Then
                    deg = 180.0# - deg / 0.017453292519943278
                Else
                    deg = deg / 0.017453292519943278
                End If
            End If
            Do While deg < 0
                deg = deg + 360
            Loop
        End If
        STR_calcptangle = deg
    End Function
    '**************************************************************************************************************************************************************************
    Public Sub collateshotssub()
        'Averages multiple readings of the same Shots.
        Dim Question As MsgBoxResult
        Dim makenote As Boolean
        Dim averageangle, averageface As Double
        Dim averagedist As Double

        ' The answer decides whether each repeated reading, and the first reading it was averaged
        ' with, is turned into a Note by maketonote; processrecord ignores Notes.
        Question = MsgBox("Make Multiple Shots to Notes? <Yes> ", MsgBoxStyle.YesNo, "Average Shots ")
        If Question = MsgBoxResult.No Then
            makenote = False
        Else
            makenote = True
        End If
        Dim tempangle, tempface As Double
        Dim setupstn, fspt, backsightp As String
        Dim myarraypt() As String
        Dim newj, numbershots, jj As Integer
        Dim updated As Boolean
        Dim arraysizeincrement, firstorientrec As Integer

        ' myarraypt lists foresight numbers already handled since the last Orient, with upper
        ' index newj; an Orient empties it so the same point can be averaged again from a new
        ' setup.
        newj = -1
        arraysizeincrement = UBound(surveyrec, 2)
        SA_POINTS.counter = arraysizeincrement

        Dim counter As Integer = -1
        ' A Do loop is used because surveyrec grows by one column each time an averaged record is
        ' inserted, and arraysizeincrement tracks the new upper index.
        Do While counter < arraysizeincrement
            counter += 1
            Select Case surveyrec(0, counter)
                Case "Orient"
                    setupstn = Trim(surveyrec(1, counter))
                    backsightp = Trim(surveyrec(2, counter))
                    newj = -1
                Case "HT"
                    hi = Val(surveyrec(1, counter))
                    ht = Val(surveyrec(2, counter))

                Case "Shot", "Face2", "Trav"
                    setupstn = Trim(surveyrec(1, counter))
                    fspt = Trim(surveyrec(2, counter))
                    updated = False
                    'Find duplicate
                    For arraybit As Integer = 0 To newj
                        If myarraypt(arraybit) = fspt Then
                            updated = True
                            Exit For
                        End If
                    Next
                    If updated = True Then
                    Else
                        numbershots = 1
                        newj = newj + 1
                        ReDim Preserve myarraypt(newj)
                        myarraypt(newj) = fspt
                        ' The first reading is normalised as processrecord does, including the
                        ' second-face mirror, so every reading is summed in first-face form.
                        Select Case angletype
                            Case (0) 'Degrees DMS
                                averageangle = STR_DMSTODECI(Val(surveyrec(4, counter)))
                                averageface = STR_DMSTODECI(Val(surveyrec(5, counter))) * 0.017453292519943278
                            Case (1) 'Gon
                                averageangle = 360 * Val(surveyrec(4, counter)) / 400
                                averageface = 3.14159265358979 * Val(surveyrec(5, counter)) / 200
                        End Select

                        Do While averageangle > 360
                            averageangle = averageangle - 360
                        Loop
                        Do While averageangle < 0
                            averageangle = averageangle + 360
                        Loop
                        If averageface > 3.14159265358979 Then
                            averageface = 6.28318530717958 - averageface
                            If averageangle > 180 Then
                                averageangle = averageangle - 180
                            Else
                                averageangle = averageangle + 180
                            End If
                        End If

                        averagedist = Val(surveyrec(3, counter))
                        ' Later readings from the same setup to the same number, up to the next
                        ' Orient, are added in; setup and foresight are compared as trimmed text,
                        ' not by value. The scan uses the module fields SETUPPT and FSPTNUM as
                        ' scratch and overwrites them.
                        For jj = counter + 1 To UBound(surveyrec, 2)
                            Select Case surveyrec(0, jj)
                                Case ("Orient")
                                    Exit For
                                Case "Shot", "Face2", "Trav"
                                    SETUPPT = Trim(surveyrec(1, jj))
                                    FSPTNUM = Trim(surveyrec(2, jj))

                                    If SETUPPT = setupstn Then
                                        If FSPTNUM = fspt Then
                                            numbershots = numbershots + 1
                                            Select Case angletype
                                                Case (0) 'Degrees DMS
                                                    tempangle = STR_DMSTODECI(Val(surveyrec(4, jj)))
                                                    tempface = STR_DMSTODECI(Val(surveyrec(5, jj))) * 0.017453292519943278
                                                Case (1) 'Gon
                                                    tempangle = 360 * Val(surveyrec(4, jj)) / 400
                                                    tempface = 3.14159265358979 * Val(surveyrec(5, jj)) / 200
                                            End Select
                                            Do While tempangle > 360
                                                tempangle = tempangle - 360
                                            Loop
                                            Do While tempangle < 0
                                                tempangle = tempangle + 360
                                            Loop

                                            If tempface > 3.14159265358979 Then
                                                tempface = 6.28318530717958 - tempface
                                                If tempangle > 180 Then
                                                    tempangle = tempangle - 180
                                                Else
                                                    tempangle = tempangle + 180
                                                End If
                                            End If
                                            ' A reading more than 180 from the mean so far is
                                            ' shifted by 360 so readings either side of north
                                            ' average correctly: 359.9 then 0.1 becomes 359.9 +
                                            ' 360.1 = 720, halved to 360 and wrapped to 0.
                                            If tempangle - averageangle / (numbershots - 1) > 180 Then
                                                tempangle = tempangle - 360
                                            ElseIf averageangle / (numbershots - 1) - tempangle > 180 Then
                                                tempangle = tempangle + 360
                                            End If
                                            averageangle = averageangle + tempangle
                                            averageface = averageface + tempface
                                            averagedist = Val(surveyrec(3, jj)) + averagedist
                                            If makenote = True Then
                                                maketonote(jj)
                                            End If
                                            ' Ends as the column of the last repeated reading; the
                                            ' averaged record goes right after it.
                                            firstorientrec = jj
                                        End If
                                    End If
                            End Select
                        Next
                        ' Distance is the plain mean of the raw column-3 values, so processrecord
                        ' still applies the prism constant and scale factor later.
                        If numbershots > 1 Then
                            averageangle = averageangle / numbershots
                            Do While averageangle >= 360
                                averageangle = averageangle - 360
                            Loop
                            Do While averageangle < 0
                                averageangle = averageangle + 360
                            Loop
                            averageface = averageface / numbershots
                            averagedist = averagedist / numbershots

                            ' Columns after firstorientrec are shifted one place right, working
                            ' from the end backwards so nothing is overwritten, which frees the
                            ' slot for the new Trav.
                            arraysizeincrement = arraysizeincrement + 1
                            ReDim Preserve surveyrec(6, arraysizeincrement)
                            For counterb As Integer = arraysizeincrement - 1 To firstorientrec + 1 Step -1
                                For counterc As Integer = 0 To 6
                                    surveyrec(counterc, counterb + 1) = surveyrec(counterc, counterb)
                                Next
                            Next
                            surveyrec(0, firstorientrec + 1) = "Trav"
                            surveyrec(1, firstorientrec + 1) = surveyrec(1, counter)
                            surveyrec(2, firstorientrec + 1) = surveyrec(2, counter)
                            surveyrec(3, firstorientrec + 1) = Format(averagedist, "0.0000")
                            ' The means are written back in the input unit, gon through 400/360
                            ' and 200/pi, otherwise through STRC_DECI_to_DMS, so processrecord
                            ' reads the record like any other.
                            If angletype = 1 Then
                                surveyrec(4, firstorientrec + 1) = Format(averageangle * 400 / 360, "000.00000")
                                surveyrec(5, firstorientrec + 1) = Format(averageface * 200 / 3.14159265358979, "000.00000")
                            Else
                                surveyrec(4, firstorientrec + 1) = Format(STRC_DECI_to_DMS(averageangle), "000.00000")
                                surveyrec(5, firstorientrec + 1) = Format(STRC_DECI_to_DMS(averageface / 0.017453292519943278), "000.00000")
                            End If
                            surveyrec(6, firstorientrec + 1) = surveyrec(6, counter)
                            If makenote = True Then
                                maketonote(counter)
                            End If
                            ' Searches back to the nearest Orient; if this shot went from its
                            ' setup to its backsight, that Orient's column-4 reading becomes the
                            ' averaged angle. Only the nearest Orient is examined.
                            For jj = counter To 0 Step -1
                                If surveyrec(0, jj) = "Orient" Then
                                    If surveyrec(1, jj) = surveyrec(1, counter) And surveyrec(2, jj) = surveyrec(2, counter) Then
                                        surveyrec(4, jj) = surveyrec(4, firstorientrec + 1)
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                    End If
            End Select
        Loop
    End Sub
    '**************************************************************************************************************************************************************************
    Public Sub maketonote(ByRef recordnum As Integer)
        ' Packs a record into column 6 as comma-separated text and marks it Note: a Shot from 12
        ' to 34 noted FENCE becomes "Shot,12,34,<distance>,<horizontal>,<vertical>,FENCE", and
        ' columns 1 to 5 are emptied. Orient, HT and PC end with an empty note; a type not listed
        ' keeps its column-6 text, with the fields appended after it.
        Dim tempnote As String = ""
        Select Case surveyrec(0, recordnum)
            Case "Shot"
                tempnote = surveyrec(6, recordnum)
                surveyrec(6, recordnum) = surveyrec(0, recordnum)
            Case "Trav"
                tempnote = surveyrec(6, recordnum)
                surveyrec(6, recordnum) = surveyrec(0, recordnum)
            Case "Face2"
                tempnote = surveyrec(6, recordnum)
                surveyrec(6, recordnum) = "Face2"
            Case "Coord"
                tempnote = surveyrec(6, recordnum)
                surveyrec(6, recordnum) = "Coord"
            Case "Orient"
                tempnote = ""
                surveyrec(6, recordnum) = "Orient"
            Case "HT"
                tempnote = ""
                surveyrec(6, recordnum) = "HT"
            Case "PC"
                tempnote = ""
                surveyrec(6, recordnum) = "PC"
        End Select
        For jjj As Short = 1 To 5
            surveyrec(6, recordnum) = surveyrec(6, recordnum) & "," & surveyrec(jjj, recordnum)
            surveyrec(jjj, recordnum) = ""
        Next
        surveyrec(0, recordnum) = "Note"
        surveyrec(6, recordnum) = surveyrec(6, recordnum) & "," & tempnote
    End Sub
    '**************************************************************************************************************************************************************************
    Public Sub drawvectors()
        ' Extents restart from sentinels each call; entries whose xe is -9999 are single points,
        ' so only their start counts.
        minx = 99999999.0#
        maxx = -9999999.0#
        miny = 99999999.0#
        maxy = -9999999.0#
        For Each temppt In vectors
            If temppt.xs < minx Then minx = temppt.xs
            If temppt.ys < miny Then miny = temppt.ys

            If temppt.xs > maxx Then maxx = temppt.xs
            If temppt.ys > maxy Then maxy = temppt.ys

            If temppt.xe <> -9999 Then
                If temppt.xe < minx Then minx = temppt.xe
                If temppt.ye < miny Then miny = temppt.ye

                If temppt.xe > maxx Then maxx = temppt.xe
                If temppt.ye > maxy Then maxy = temppt.ye
            End If
        Next
        deltax = FORM_COORDS1.Picture1.Width - 40
        deltay = FORM_COORDS1.Picture1.Height - 40

        midx = (maxx + minx) / 2.0#
        midy = (maxy + miny) / 2.0#
        midscreenx = FORM_COORDS1.Picture1.Width / 2.0#
        midscreeny = FORM_COORDS1.Picture1.Height / 2.0#
        ' Using the larger ratio for both axes keeps the plot undistorted and fits the longer
        ' side: 400 m by 100 m in a 400 by 200 usable area gives 1 m per pixel.
        ratiox = (maxx - minx) / deltax
        ratioy = (maxy - miny) / deltay
        If ratioy > ratiox Then ratiox = ratioy
        highlightcodes = False
        ' Draws with no pan offset.
        drawvectorstoscreen(0.0!, 0.0!)
    End Sub

    ''' <summary>
    ''' Paints every vector directly onto Picture1; dx and dy are a pan in pixels applied to the
    ''' view centre unless zoomwindowactive is set.
    ''' </summary>
    Public Sub drawvectorstoscreen(ByVal dx As Single, ByVal dy As Double)

        ' Refresh repaints the picture box first, wiping anything drawn through CreateGraphics
        ' before.
        FORM_COORDS1.Picture1.Refresh()

        Dim Pen(9) As Pen
        Dim tempstation As String = ""

        Dim trianglePen = New System.Drawing.Pen(Color.BlueViolet, 1)
        Dim g As Graphics = FORM_COORDS1.Picture1.CreateGraphics()
        Dim trianglefill As Brush = Brushes.Magenta
        Dim xpt As Integer = -9999
        Dim ypt As Integer = 0

        ' Ten stock pens, cycled per setup; these and Brushes.Magenta are shared system objects,
        ' so only the created pen and Graphics are disposed at the end.
        Pen(0) = Pens.DarkCyan
        Pen(1) = Pens.DarkGray
        Pen(2) = Pens.Blue
        Pen(3) = Pens.Chocolate
        Pen(4) = Pens.DarkGreen
        Pen(5) = Pens.IndianRed
        Pen(6) = Pens.HotPink
        Pen(7) = Pens.Magenta
        Pen(8) = Pens.Black
        Pen(9) = Pens.Teal
        Dim colorindex As Short = -1

        If zoomwindowactive Then
            zoomwindowactive = False
        Else
            ' Moving right by dx pixels moves the centre dx x ratiox ground units west; the y
            ' shift is added because screen y grows downwards.
            midx = midx - (dx * ratiox)
            midy = midy + (dy * ratiox)
        End If

        With FORM_COORDS1.Picture1
            For Each temppt In vectors
                ' Ground to screen: x = (E - midx)/ratiox + midscreenx and y = midscreeny - (N -
                ' midy)/ratiox, so north is up; E 1010 with midx 1000, ratiox 0.5 and midscreenx
                ' 200 lands at x 220.
                bxs = CSng((temppt.xs - midx) / ratiox + midscreenx)
                bys = CSng(midscreeny - (temppt.ys - midy) / ratiox)
                If temppt.xe = -9999 Then
                    bxe = bxs
                    bye = bys

                    ' Highlighted entries are joined in list order by a magenta line from the
                    ' previous match (xpt of -9999 means none yet) and get an 8-pixel filled dot;
                    ' others get a 3-pixel circle centred on the point.
                    If highlightcodes Then
                        If InStr(temppt.codestring, codetosearchfor, vbTextCompare) Then
                            If xpt <> -9999 Then
                                g.DrawLine(Pens.Magenta, xpt, ypt, bxe, bye)
                            End If
                            xpt = bxe
                            ypt = bye

                            bxe = bxe - 4
                            bye = bye - 4
                            g.FillEllipse(trianglefill, bxe, bye, 8.0!, 8.0!)
                            bxe = bxe + 1.5
                            bye = bye + 1.5
                        Else
                            bxe = bxe - 1.5
                            bye = bye - 1.5
                            g.DrawEllipse(trianglePen, bxe, bye, 3.0!, 3.0!)
                            bxe = bxe - 1.0#
                            bye = bye - 1.0#
                        End If
                    Else
                        bxe = bxe - 1.5
                        bye = bye - 1.5
                        g.DrawEllipse(trianglePen, bxe, bye, 3.0!, 3.0!)
                        bxe = bxe - 1.0#
                        bye = bye - 1.0#
                    End If
                    If showcodes Then
                        g.DrawString(temppt.codestring, FORM_COORDS1.Label1.Font, Brushes.Red, bxs + 8.0!, bys - 5.0!)
                    Else
                        g.DrawString(temppt.stn, FORM_COORDS1.Label1.Font, Brushes.Red, bxs + 8.0!, bys - 5.0!)
                    End If
                Else
                    ' The pen changes whenever the setup number differs from the previous entry,
                    ' wrapping to the first after the tenth.
                    If temppt.stn <> tempstation Then
                        colorindex = colorindex + 1
                        If colorindex > UBound(Pen) Then colorindex = 0
                        tempstation = temppt.stn
                    End If
                    bxe = CSng((temppt.xe - midx) / ratiox + midscreenx)
                    bye = CSng(midscreeny - (temppt.ye - midy) / ratiox)
                    g.DrawLine(Pen(colorindex), bxs, bys, bxe, bye)
                    If highlightcodes Then
                        If InStr(temppt.codestring, codetosearchfor, vbTextCompare) Then
                            If xpt <> -9999 Then
                                g.DrawLine(Pens.Magenta, xpt, ypt, bxe, bye)
                            End If
                            xpt = bxe
                            ypt = bye

                            bxe = bxe - 4
                            bye = bye - 4
                            g.FillEllipse(trianglefill, bxe, bye, 8.0!, 8.0!)
                            bxe = bxe + 1.5
                            bye = bye + 1.5
                        Else
                            bxe = bxe - 1.5
                            bye = bye - 1.5
                            g.DrawEllipse(trianglePen, bxe, bye, 3.0!, 3.0!)
                            bxe = bxe - 1.0#
                            bye = bye - 1.0#
                        End If
                    Else
                        bxe = bxe - 1.5
                        bye = bye - 1.5
                        g.DrawEllipse(trianglePen, bxe, bye, 3.0!, 3.0!)
                        bxe = bxe - 1.0#
                        bye = bye - 1.0#
                    End If
                    ' Both marker branches leave bxe and bye 2.5 pixels up and left of the end
                    ' point, so the end label lands at the same offset either way.
                    g.DrawString(temppt.stn, FORM_COORDS1.Label1.Font, Brushes.Red, bxs + 5.0!, bys - 5.0!)
                    If showcodes Then
                        g.DrawString(temppt.codestring, FORM_COORDS1.Label1.Font, Brushes.Red, bxe + 8.0!, bye - 5.0!)
                    Else
                        g.DrawString(temppt.endpt, FORM_COORDS1.Label1.Font, Brushes.Red, bxe + 8.0!, bye - 5.0!)
                    End If
                End If
            Next
        End With
        g.Dispose()
        trianglePen.Dispose()
    End Sub
    '**********************************************************************************************************************************************************
    Public Function add_to_datagrid(ByVal row_index As Integer, ByVal row_value As String) As Boolean
        ' Appends one log row to list_error: column 0 shows row_index, blank when it is 0, and
        ' callers pass a record index or a negated point index; column 1 takes the message. The
        ' function returns the default False.
        Dim rownumber As Integer
        rownumber = FORM_COORDS1.list_error.Rows.Add() 'New Row Created
        rownumber = FORM_COORDS1.list_error.RowCount - 1
        If row_index = 0 Then
            FORM_COORDS1.list_error(0, rownumber).Value = ""
        Else
            FORM_COORDS1.list_error(0, rownumber).Value = CStr(row_index)
        End If
        FORM_COORDS1.list_error(1, rownumber).Value() = row_value
    End Function

End Module

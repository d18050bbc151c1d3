' Creates survey points by measuring along a baseline. DISTANCE_OFFSET places points at a distance
' along a baseline and a perpendicular offset from it, with typed elevations. DISTANCE_AT_GRADE
' places points along a picked direction, with elevations from a slope. Both commands read a
' starting number and code from a dialog, set up the baseline or direction, draw a temporary
' leader to show it, then loop on command-line prompts until Enter or a cancel ends input. The
' module fields carry the baseline between selectBASEline, SELECTPOINTS and the callers, so
' callers reset basepoint1 and startingpoint before selection. alignment_z_fixup recodes the
' points of one code that lie on one side of a line, and Option Compare Text makes the entity-name
' and code comparisons case-insensitive.
Option Compare Text
Imports System.Collections.Generic
Imports BrxDb = BricscadDb
Imports BrxApp = Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.Runtime
Imports System.Math
Imports Teigha.Runtime

Module Mod_dist_offset
    ''' <summary>
    ''' Baseline length, and its angle in radians from the x-axis. A BASELINEBRG of -999 is the
    ''' sentinel meaning no bearing was typed.
    ''' </summary>
    Private BASELINEDISTANCE As Double
    Private BASELINEBRG As Double
    ''' <summary>
    ''' Baseline ends as coordinate arrays. basepoint1 is the end that measurements start from and
    ''' basepoint2 fixes the direction. Nothing means no baseline was found.
    ''' </summary>
    Private basepoint1
    Private basepoint2
    Private bearingerror As Double
    Private distanceerror As Double
    ''' <summary>
    ''' Point the baseline is moved to start from. When it is set, SELECTPOINTS uses it instead of
    ''' asking for a first point.
    ''' </summary>
    Private startingpoint
    ''' <summary>
    ''' Next point number. It is kept across runs, so a later call continues after the last number
    ''' used here.
    ''' </summary>
    Private STARTPOINTNUMBER As Long
    ''' <summary>
    ''' Prompts for a start point and a baseline, then repeatedly asks for distance along, offset,
    ''' code and elevation, adding one survey point for each set of answers.
    ''' </summary>
    Sub DISTANCE_OFFSET()
        'Misc These routines added to make locating offsets from a baseline easier 5/28/2015
        'Added  Distanceoffset Distance_at_grade 5/28/2015
        Dim surveypt As surveypoint
        Dim point_1(2) As Double
        Dim point_2(2) As Double
        Dim startnumber As Long
        Dim code As String
        Dim code1 As String = ""
        Dim brgdec As Double
        Dim dist As Double
        Dim offset As Double
        Dim needoffsetpoint, newpoint
        Dim base_handle As String
        Dim offsetstr As String
        Dim pnumbers As ArrayList = New ArrayList()
        Dim pnum As Long
        Dim result As DialogResult
        Dim fm As New form_makepoints_2d

        ' The dictionary must exist before Last() and ContainsKey are used below.
        If all_pointsarray Is Nothing Then
            all_pointsarray = New Dictionary(Of Long, surveypoint)
        End If
        basepoint1 = Nothing
        basepoint2 = Nothing
        startingpoint = Nothing
        ' Last() throws on an empty dictionary, so in an empty drawing numbering is based on 1.
        Try
            aecpoint = all_pointsarray.Last().Value
        Catch
            aecpoint.Number = 1
        End Try
        Dim startptnumber As Long
        point.Number = 0
        ' A zero field means the first run in this session, so numbering starts after the
        ' drawing's last point. Otherwise it continues after the last number this module used.
        If STARTPOINTNUMBER = 0 Then
            STARTPOINTNUMBER = getnextnumber(aecpoint.Number)
        Else
            STARTPOINTNUMBER = getnextnumber(STARTPOINTNUMBER)
        End If
        ' users2 holds the last code used, which is saved at the end of a run. BLD is the default
        ' when it is empty.
        If app.ActiveDocument.GetVariable("users2") = "" Then
            fm.tb_description.Text = "BLD"
        Else
            fm.tb_description.Text = app.ActiveDocument.GetVariable("users2")

        End If
        fm.TextBox_startnumber.Text = Format(STARTPOINTNUMBER, "")
        result = Bricscad.ApplicationServices.Application.ShowModalDialog(fm)
        point.Number = 0
        ' Val gives 0 for text that is not a number.
        STARTPOINTNUMBER = Val(fm.TextBox_startnumber.Text)
        code = fm.tb_description.Text
        fm.Close()

        If result = DialogResult.Cancel Then
            Exit Sub
        End If
        'Get Starting Point For Start of Baseline
        Try
            ' GetInteger throws when Enter is pressed. The catch then lets the user pick a point
            ' symbol or, failing that, any screen location. The start is kept at z 0.
            startnumber = app.ActiveDocument.Utility.GetInteger("Enter Start Point Number (Enter to Pick from Screen) :")
            If all_pointsarray.ContainsKey(startnumber) Then
                point = all_pointsarray(startnumber)
                startingpoint = New Object() {point.Easting, point.Northing, 0.0}
            Else
                MsgBox("That Point Number is Not in the Drawing")
                Exit Sub
            End If
        Catch
            point = SELECTPT()
            If point.Number = 0 Then
                startingpoint = app.ActiveDocument.Utility.GetPoint(,)
            Else
                point_1(0) = point.Easting
                point_1(1) = point.Northing
                point_1(2) = 0.0
                startingpoint = point_1
            End If

        End Try

        Dim brgPT1, brgPT2, ltr As BrxDb.AcadLeader
        Dim vectormy(5) As Double
        surveypt.Elevation = 0
        curscale = currentscale()
        ' Fills basepoint1, basepoint2, BASELINEBRG and BASELINEDISTANCE. A distance of -1 marks
        ' failure, and any length up to 0.1 ends the command.
        selectBASEline()

        If BASELINEDISTANCE <= 0.1 Then
            Exit Sub
        End If
        ' Only the selected baseline's direction and length are kept. It is shifted so that it
        ' starts at the chosen start point.
        If startingpoint IsNot Nothing Then
            basepoint1 = startingpoint
            basepoint2 = polar(basepoint1, BASELINEBRG, BASELINEDISTANCE)
        End If
        point_1(0) = basepoint1(0)
        point_1(1) = basepoint1(1)
        point_1(2) = 0
        point_2(0) = basepoint2(0)
        point_2(1) = basepoint2(1)
        point_2(2) = 0
        'collect master points for leader
        vectormy(0) = point_2(0)
        vectormy(1) = point_2(1)
        vectormy(2) = 0
        vectormy(3) = point_1(0)
        vectormy(4) = point_1(1)
        vectormy(5) = 0
        Dim dProType As Object = Nothing
        ltr = app.ActiveDocument.ModelSpace.AddLeader(vectormy, dProType, BrxDb.AcLeaderType.acLineWithArrow)
        Dim elevation As Single
        Dim lastelevation As Single = -999
        ' Each pass adds one point. Any exception not caught inside, such as Enter or cancel at
        ' the distance prompt, leaves the loop.
        Do
            Try
                dist = app.ActiveDocument.Utility.GetReal("Enter Distance along Baseline : ")
                needoffsetpoint = polar(basepoint1, BASELINEBRG, dist)
                Try
                    ' Enter at the offset prompt means no offset, which puts the point on the
                    ' baseline.
                    offset = app.ActiveDocument.Utility.GetReal("Enter Offset Distance from Baseline : ")
                Catch
                    offset = 0
                End Try
                Try
                    ' GetString with 1 allows spaces. An empty answer keeps the previous code,
                    ' which carries over between points.
                    code1 = app.ActiveDocument.Utility.GetString(1, "Enter Code <" & code & "> :")
                    If code1 <> "" Then code = code1
                Catch
                End Try
                Try
                    ' Enter reuses the last elevation. Because lastelevation starts at -999,
                    ' pressing Enter before any value is typed stores -999.
                    elevation = app.ActiveDocument.Utility.GetReal("Enter Elevation to use <" & Format(lastelevation, "0.000") & "> : ")
                    lastelevation = elevation
                Catch
                    elevation = lastelevation
                End Try

                ' Adds 3π/2 (270°) to the bearing, a right-angle turn from the baseline. With
                ' angles counterclockwise from the x-axis, a positive offset lands right of the
                ' baseline and a negative one lands left. Example: bearing 0, distance 10 and
                ' offset 5 from (0,0) give (10,-5).
                If Abs(offset) > 0 Then
                    needoffsetpoint = polar(needoffsetpoint, BASELINEBRG + 3.14159265358979 * 3 / 2, offset)
                End If
                ' These calls are made for their effect on the shared curcodeonly, keyrecord and
                ' isstring values read below.
                checkifstring(code)
                Setkeyrecord(curcodeonly)
                If keyrecord.pointstyle = "" Then keyrecord.pointstyle = "SURVEYPOINT"
                With surveypt
                    .Rawdescription = code
                    .Easting = needoffsetpoint(0)
                    .Northing = needoffsetpoint(1)
                    .True_elevation = elevation
                    .Elevation = elevation
                    .contourable = keyrecord.contour
                    .pointstyleblock = keyrecord.pointstyle
                    ' The number comes from getnextnumber on the running counter. The counter then
                    ' moves one past it, so the next point asks for the following number.
                    .Number = getnextnumber(STARTPOINTNUMBER)
                    CreateLayer(keyrecord.ptlayer, 7)
                    ' stringer_addpoint runs before the layer assignment because .blockref is read
                    ' right after it.
                    stringer_addpoint(surveypt)

                    .blockref.Layer = keyrecord.ptlayer
                    STARTPOINTNUMBER = .Number + 1
                End With
                ' Points whose code marks a string are joined to the others of that code.
                If isstring Then
                    joinbycode()
                End If
            Catch
                Exit Do
            End Try
        Loop
        ' Saves the last code as the default for the next run, then writes the points out and
        ' removes the temporary leader.
        app.ActiveDocument.SetVariable("users2", surveypt.Rawdescription)
        exporttofile(False)
        ltr.Delete()
    End Sub
    ''' <summary>
    ''' Asks for a baseline entity or, on Enter, two points or a point and bearing through
    ''' SELECTPOINTS, and sets basepoint1 to the end nearer the pick. Callers reset basepoint1 to
    ''' Nothing first. It stays Nothing when no segment is found, and BASELINEDISTANCE then becomes
    ''' -1.
    ''' </summary>
    Public Sub selectBASEline()
        Dim ent As Object = Nothing
        Dim line As BrxDb.AcadLine
        Dim swap, ptcollection, coor As Object, pl2ptcount As Integer
        Dim pt1, pt2 As Object
        Dim basefound As Boolean = False
        Dim pt3d_1(2) As Double
        Dim pt3d_2(2) As Double
        ' Sentinel value. Only the typed-bearing path in SELECTPOINTS replaces it, so the end of
        ' this routine can tell that case apart.
        BASELINEBRG = -999.0
        Try
            ' GetEntity throws on Enter, so the catch handles the point-picking path. In that case
            ' ent stays Nothing and the Select Case is skipped.
            app.ActiveDocument.Utility.GetEntity(ent, coor, "Alignment Set : Select LINE, Polyline Segment, or Survey Point (Enter to Pick Point) ")
            'is entity selected a survey point?
        Catch
            SELECTPOINTS()
        End Try
        'is entity selected a line or polyline then save the two points closest to the coor point
        If ent IsNot Nothing Then
            Select Case ent.ObjectName
                ' For a point block, the baseline runs from the shared point's coordinates to the
                ' block's insertion point.
                Case "AcDbBlockReference"
                    pt3d_1(0) = point.Easting
                    pt3d_1(1) = point.Northing
                    pt3d_1(2) = 0.0
                    basepoint1 = pt3d_1
                    basepoint2 = ent.insertionpoint
                Case "ACDB3DPOLYLINE"
                    ' 3D polyline coordinates are flat x,y,z triples. Vertices are walked in
                    ' consecutive pairs from index 3, with pt3d_1 trailing one vertex behind.
                    ptcollection = ent.coordinates
                    pt3d_1(0) = ptcollection(0)
                    pt3d_1(1) = ptcollection(1)
                    'build 3d polyline search
                    For pl2ptcount = 3 To UBound(ptcollection) - 2 Step 3
                        pt3d_2(0) = ptcollection(pl2ptcount)
                        pt3d_2(1) = ptcollection(pl2ptcount + 1)
                        ' The pick lies on segment pt3d_1–pt3d_2 when its distances to the two
                        ' ends add up to the segment length within 0.01. Example: ends (0,0) and
                        ' (10,0) with pick (2,0) give 10-2-8=0, a match, and basepoint1 becomes
                        ' (0,0) as the nearer end.
                        If Abs(distance(pt3d_1, pt3d_2) - distance(pt3d_1, coor) - distance(pt3d_2, coor)) < 0.01 Then
                            If distance(pt3d_2, coor) > distance(pt3d_1, coor) Then
                                basepoint1 = pt3d_1
                                basepoint2 = pt3d_2
                            Else
                                basepoint1 = pt3d_2
                                basepoint2 = pt3d_1
                            End If
                            basefound = True
                            Exit For
                        Else
                            pt3d_1(0) = ptcollection(pl2ptcount)
                            pt3d_1(1) = ptcollection(pl2ptcount + 1)
                        End If
                    Next
                Case "ACDBPOLYLINE"
                    ' Lightweight polyline coordinates are x,y pairs. The loop starts at index 0,
                    ' so the first pass compares vertex 0 with itself and matches only a pick
                    ' within 0.005 of that vertex.
                    ptcollection = ent.coordinates
                    pt3d_1(0) = ptcollection(0)
                    pt3d_1(1) = ptcollection(1)
                    'build polyline search
                    For pl2ptcount = 0 To UBound(ptcollection) - 1 Step 2
                        pt3d_2(0) = ptcollection(pl2ptcount)
                        pt3d_2(1) = ptcollection(pl2ptcount + 1)
                        If Abs(distance(pt3d_1, pt3d_2) - distance(pt3d_1, coor) - distance(pt3d_2, coor)) < 0.01 Then
                            If distance(pt3d_2, coor) > distance(pt3d_1, coor) Then
                                basepoint1 = pt3d_1
                                basepoint2 = pt3d_2
                            Else
                                basepoint1 = pt3d_2
                                basepoint2 = pt3d_1
                            End If
                            basefound = True
                            Exit For
                        Else
                            pt3d_1(0) = ptcollection(pl2ptcount)
                            pt3d_1(1) = ptcollection(pl2ptcount + 1)
                        End If
                    Next
                Case "ACDB2DPOLYLINE"
                    ' Coordinates are read in threes here, as for the 3D polyline.
                    ptcollection = ent.coordinates
                    pt3d_1(0) = ptcollection(0)
                    pt3d_1(1) = ptcollection(1)
                    'build 2d polyline search
                    For pl2ptcount = 3 To UBound(ptcollection) - 2 Step 3
                        pt3d_2(0) = ptcollection(pl2ptcount)
                        pt3d_2(1) = ptcollection(pl2ptcount + 1)
                        If Abs(distance(pt3d_1, pt3d_2) - distance(pt3d_1, coor) - distance(pt3d_2, coor)) < 0.01 Then
                            If distance(pt3d_2, coor) > distance(pt3d_1, coor) Then
                                basepoint1 = pt3d_1
                                basepoint2 = pt3d_2
                            Else
                                basepoint1 = pt3d_2
                                basepoint2 = pt3d_1
                            End If
                            basefound = True
                            Exit For
                        Else
                            pt3d_1(0) = ptcollection(pl2ptcount)
                            pt3d_1(1) = ptcollection(pl2ptcount + 1)
                        End If
                    Next
                Case "AcDbLine"
                    line = ent
                    ' The line's ends are swapped when needed so that basepoint1 is the end nearer
                    ' the pick point.
                    basepoint1 = line.StartPoint
                    basepoint2 = line.EndPoint
                    If distance(coor, basepoint1) > distance(coor, basepoint2) Then
                        swap = basepoint1
                        basepoint1 = basepoint2
                        basepoint2 = swap
                    End If
                Case Else
                    MsgBox("Not a Valid Selection")
                    ' A distance of -1 makes the caller stop.
                    BASELINEDISTANCE = -1
            End Select
        End If
        If basepoint1 Is Nothing Then
            BASELINEDISTANCE = -1
        Else
            ' With a typed bearing, BASELINEBRG and the 20-unit length from SELECTPOINTS are kept.
            ' Otherwise both are derived from the two base points.
            If BASELINEBRG > -999.0 Then Exit Sub
            BASELINEDISTANCE = distance(basepoint1, basepoint2)
            BASELINEBRG = ANGLEFROMXAXIS(basepoint1, basepoint2)
        End If
    End Sub
    ''' <summary>
    ''' Sets the baseline from two screen points, or from a first point and a typed bearing. A
    ''' failed bearing entry leaves basepoint1 as Nothing.
    ''' </summary>
    Public Sub SELECTPOINTS()
        If startingpoint Is Nothing Then
            basepoint1 = app.ActiveDocument.Utility.GetPoint(, "Select 1st Point : ")
        Else
            basepoint1 = startingpoint
        End If
        ' Only an array result is used as a point.
        If IsArray(basepoint1) Then
            Try
                basepoint2 = app.ActiveDocument.Utility.GetPoint(basepoint1, "Select 2nd Point (Enter for Bearing) : ")
            Catch
                'try for a bearing and distance were none given
                Try
                    ' The bearing is typed as an azimuth in degrees.minutes seconds. 90 minus it
                    ' gives the angle counterclockwise from the x-axis, which is wrapped into
                    ' 0–360 and converted to radians. Example: 135.0000 gives -45, then 315°,
                    ' about 5.498 rad.
                    BASELINEBRG = app.ActiveDocument.Utility.GetReal("Enter Bearing in d.mmss : ")
                    BASELINEBRG = 90 - dmstodeci(BASELINEBRG)
                    If BASELINEBRG < 0 Then BASELINEBRG = 360 + BASELINEBRG
                    BASELINEBRG = BASELINEBRG * 3.14159265358979 / 180
                    ' A nominal 20-unit length. DISTANCE_OFFSET uses only the direction, because
                    ' it rebuilds basepoint2 from the start point.
                    BASELINEDISTANCE = 20
                    basepoint2 = polar(basepoint1, BASELINEBRG, 20)
                Catch
                    basepoint1 = Nothing
                End Try
            End Try
        Else
            basepoint1 = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Splits the points carrying one code into two codes by side of a reference line. Matching
    ''' points on the positive side get a new unique code, and then both codes are joined again.
    ''' </summary>
    Public Sub alignment_z_fixup()
        Dim ent As Object, ent2 As BrxDb.AcadObject
        Dim coor As Object
        Dim line As BrxDb.AcadLine
        Dim vararr As Object
        Dim linep1, linep2
        Dim ptp1, ptp2
        Dim code As String
        Dim splitstring() As String
        Dim ii, jj As Long
        Dim tempstr1, tempstr2 As String
        Dim codeonly As String
        Dim northing As Double
        Dim easting As Double
        Dim elevation As Double
        Dim linebrg As Double
        Dim ptbrg As Double
        Dim relbrg As Double
        Dim chordlength As Double
        Dim arclength, radius, stationdistance, arcdeg, extest As Double
        Dim fignumber, entitylayer, spline_entity As String
        Dim xydist As Double
        Dim codetopoint As ArrayList
        Dim p As Long
        Try
            app.ActiveDocument.Utility.GetEntity(ent2, coor, "Select Line to Use <Enter to pick points> ")
            ' Option Compare Text makes this match the stored AcDbLine name.
            If ent2.ObjectName = "acdbline" Then
                line = ent2
                linep1 = line.StartPoint
                linep2 = line.EndPoint
            Else
                MsgBox("Only Lines can be Selected")
                Exit Sub
            End If
        Catch
            ' Enter at the entity prompt falls through to picking two points. Cancelling either
            ' pick ends the command.
            Try
                linep1 = app.ActiveDocument.Utility.GetPoint(, "Select Start Point")
                linep2 = app.ActiveDocument.Utility.GetPoint(linep1, "Select End Point")
            Catch
                Exit Sub
            End Try
        End Try
        code = ""
        app.ActiveDocument.Utility.Prompt(vbCrLf & "Select Point with code to check")
        aecpoint = SELECTPT()
        If aecpoint.Number = 0 Then
            Exit Sub
        End If
        ' The code is taken from the first word of the chosen point's description.
        splitstring = Split(aecpoint.Rawdescription)
        tempstr1 = splitstring(0)
        code = checkifstring(tempstr1)
        ' The replacement code comes from scanforunique and is given to the points on the positive
        ' side.
        codeonly = scanforunique(curcodeonly)
        linebrg = calcptangle_radians(linep1, linep2)
        BASELINEDISTANCE = calcdistance(linep1, linep2)
        codetopoint = New ArrayList

        ' Keys are copied to a list first, so the loop below walks a fixed set even if
        ' all_pointsarray changes while descriptions are updated.
        For Each p In all_pointsarray.Keys
            'collect codes;list of point numbers to work with
            codetopoint.Add(p)
        Next

        For Each p In codetopoint
            aecpoint = all_pointsarray(p)
            splitstring = Split(aecpoint.Rawdescription)
            For ii = 0 To UBound(splitstring)
                tempstr1 = checkifstring(splitstring(ii))
                If tempstr1 = code Then 'found match resequence
                    ' relbrg is the point's angle relative to the line, so cos and sin times its
                    ' distance from linep1 give its offsets along and across the line. easting
                    ' receives the along-line part and elevation the cross-line part. Example with
                    ' counterclockwise angles: for line (0,0)-(10,0), point (3,2) gives 3 and 2
                    ' and is recoded, while (3,-2) is not.
                    ptp1 = New Point3d(aecpoint.Easting, aecpoint.Northing, 0)
                    ptbrg = calcptangle_radians(linep1, ptp1)
                    relbrg = ptbrg - linebrg
                    easting = Cos(relbrg) * calcdistance(linep1, ptp1)
                    elevation = Sin(relbrg) * calcdistance(linep1, ptp1)
                    If elevation > 0 Then
                        ' Only the matching word is changed. The words are then rejoined with
                        ' single spaces and saved, and Exit For stops after the first match in a
                        ' description.
                        splitstring(ii) = Replace(splitstring(ii), code, codeonly)
                        tempstr1 = splitstring(0)
                        For jj = 1 To UBound(splitstring)
                            tempstr1 = tempstr1 & " " & splitstring(jj)
                        Next
                        aecpoint.Rawdescription = tempstr1
                        update_description_only(aecpoint)
                        Exit For
                    End If
                End If
            Next
        Next
        ' The two codes are joined separately, so each side forms its own string.
        joincode = code
        joinbycode()
        joincode = codeonly
        joinbycode()
    End Sub
    ''' <summary>
    ''' Places points along a picked direction from a start point, each at a typed distance. Each
    ''' elevation is the start elevation plus a slope times that distance. It shares the dialog,
    ''' numbering and point-creation steps with DISTANCE_OFFSET, but it has no offset and does not
    ''' call exporttofile.
    ''' </summary>
    Sub DISTANCE_AT_GRADE()
        'Misc These routines added to make locating offsets from a baseline easier 5/28/2015
        'Added  Distance_at_grade 5/21/2015
        Dim surveypt As surveypoint
        Dim point_1(2) As Double
        Dim point_2(2) As Double
        Dim startnumber As Long
        Dim code As String
        Dim code1 As String = ""
        Dim dist, grade, offsetdist As Double
        Dim needoffsetpoint As Object
        Dim base_handle As String
        Dim offsetstr, gradetext As String
        Dim pnumbers As ArrayList = New ArrayList()
        Dim pnum As Long
        Dim result As DialogResult
        Dim fm As New form_makepoints_2d

        If all_pointsarray Is Nothing Then
            all_pointsarray = New Dictionary(Of Long, surveypoint)
        End If
        basepoint1 = Nothing
        basepoint2 = Nothing
        startingpoint = Nothing
        Try
            aecpoint = all_pointsarray.Last().Value
        Catch
            aecpoint.Number = 1
        End Try
        Dim startptnumber As Long
        point.Number = 0
        If STARTPOINTNUMBER = 0 Then
            STARTPOINTNUMBER = getnextnumber(aecpoint.Number)
        Else
            STARTPOINTNUMBER = getnextnumber(STARTPOINTNUMBER)
        End If
        If app.ActiveDocument.GetVariable("users2") = "" Then
            fm.tb_description.Text = "BLD"
        Else
            fm.tb_description.Text = app.ActiveDocument.GetVariable("users2")

        End If
        fm.TextBox_startnumber.Text = Format(STARTPOINTNUMBER, "")
        result = Bricscad.ApplicationServices.Application.ShowModalDialog(fm)
        point.Number = 0
        STARTPOINTNUMBER = Val(fm.TextBox_startnumber.Text)
        code = fm.tb_description.Text
        fm.Close()

        If result = DialogResult.Cancel Then
            Exit Sub
        End If

        Dim baselinelength As Double
        'Get Starting Point For Start of Baseline
        Try
            startnumber = app.ActiveDocument.Utility.GetInteger("Enter Start Point Number (Enter to Pick from Screen) :")
            If all_pointsarray.ContainsKey(startnumber) Then
                ' Unlike DISTANCE_OFFSET, the start point keeps its true elevation, which is the
                ' base for all slopes.
                point = all_pointsarray(startnumber)
                point_1(0) = point.Easting
                point_1(1) = point.Northing
                point_1(2) = point.True_elevation
                startingpoint = point_1
            Else
                MsgBox("That Point Number is Not in the Drawing")
                Exit Sub
            End If
        Catch
            point = SELECTPT()
            If point.Number = 0 Then
                ' A screen pick offers its z as the default elevation. Answering 0 also keeps the
                ' picked z.
                startingpoint = app.ActiveDocument.Utility.GetPoint(, "Pick a point to start from : ")
                Dim elev As Double = startingpoint(2)
                Dim startelevation As Double = -999
                Try
                    startelevation = app.ActiveDocument.Utility.GetReal("Enter Elevation of Start Point <" & Format(elev, "0.000") & " : ")
                Catch
                    startelevation = elev
                End Try
                If startelevation <> 0 Then
                    startingpoint(2) = startelevation
                End If
            Else
                point_1(0) = point.Easting
                point_1(1) = point.Northing
                point_1(2) = point.True_elevation
                startingpoint = point_1
            End If

        End Try

        basepoint1 = startingpoint
        Try
            ' The second point sets only the direction and the length used for percentage
            ' distances. Enter or cancel ends the command.
            basepoint2 = app.ActiveDocument.Utility.GetPoint(startingpoint, "Indicate Direction of Slope : ")
        Catch
            Exit Sub
        End Try
        BASELINEBRG = ANGLEFROMXAXIS(basepoint1, basepoint2)
        baselinelength = distance(basepoint1, basepoint2)
        Dim brgPT1, brgPT2, ltr As BrxDb.AcadLeader
        Dim vectormy(5) As Double
        surveypt.Elevation = 0
        curscale = currentscale()
        point_1(0) = basepoint1(0)
        point_1(1) = basepoint1(1)
        point_1(2) = basepoint1(2)
        point_2(0) = basepoint2(0)
        point_2(1) = basepoint2(1)
        point_2(2) = basepoint1(2)

        'collect master points for leader
        vectormy(0) = point_2(0)
        vectormy(1) = point_2(1)
        vectormy(2) = 0
        vectormy(3) = point_1(0)
        vectormy(4) = point_1(1)
        vectormy(5) = 0
        Dim dProType As Object = Nothing
        ' The leader marks the slope direction while input lasts, as in DISTANCE_OFFSET.
        ltr = app.ActiveDocument.ModelSpace.AddLeader(vectormy, dProType, BrxDb.AcLeaderType.acLineWithArrow)
        Dim elevation, lastelevation As Single
        ' Here lastelevation holds the last grade as rise per unit distance, with -999 meaning no
        ' grade has been given yet.
        lastelevation = -999
        Do
            Try
                gradetext = app.ActiveDocument.Utility.GetString(0, "Enter Distance along Baseline (can be % of Base Line Distance): ")
                ' A trailing % takes that share of the direction line's length, and Val reads the
                ' leading number. Example: a length of 50 and 20% give 10.
                If Right(gradetext, 1) = "%" Then dist = (baselinelength) * Val(gradetext) / 100 Else dist = Val(gradetext)

                ' Enter gives an empty string and a Val of 0, which ends input.
                If dist = 0 Then Exit Do
                needoffsetpoint = polar(basepoint1, BASELINEBRG, dist)
                Try
                    code1 = app.ActiveDocument.Utility.GetString(1, "Enter Code <" & code & "> :")
                    If code1 <> "" Then code = code1
                Catch
                End Try
                Try
                    ' The slope is typed either as the run in 1:n, giving a grade of 1/n, or as a
                    ' percentage. Example: 4 gives 0.25 and 2% gives 0.02. Before any grade
                    ' exists, Enter ends input; afterwards it reuses the last grade.
                    If lastelevation > -998 Then
                        gradetext = app.ActiveDocument.Utility.GetString(0, "Enter Slope to Use 1: <" & Format(lastelevation, "0.00000") & "> (or Percentage) : ")

                        If gradetext = "" Then
                            elevation = lastelevation
                        ElseIf Right(gradetext, 1) = "%" Then
                            elevation = Val(gradetext) / 100
                        Else
                            ' A ratio of zero leaves elevation at its previous value.
                            If Val(gradetext) <> 0 Then elevation = 1 / Val(gradetext)
                        End If
                    Else
                        gradetext = app.ActiveDocument.Utility.GetString(0, "Enter Slope to Use 1 : ")

                        If gradetext = "" Then Exit Do
                        If Right(gradetext, 1) = "%" Then
                            elevation = Val(gradetext) / 100
                        Else
                            If Val(gradetext) <> 0 Then elevation = 1 / Val(gradetext)
                        End If
                    End If
                    lastelevation = elevation
                Catch
                    elevation = lastelevation
                End Try
                checkifstring(code)
                Setkeyrecord(curcodeonly)
                If keyrecord.pointstyle = "" Then keyrecord.pointstyle = "SURVEYPOINT"
                With surveypt
                    .Rawdescription = code
                    .Easting = needoffsetpoint(0)
                    .Northing = needoffsetpoint(1)
                    ' Elevation rises by grade times distance from the start. Example: start
                    ' 100.000, grade 0.02 and distance 10 give 100.200. A negative ratio or
                    ' percentage slopes down.
                    .True_elevation = basepoint1(2) + elevation * dist
                    .Elevation = .True_elevation
                    .contourable = keyrecord.contour
                    .pointstyleblock = keyrecord.pointstyle
                    .Number = getnextnumber(STARTPOINTNUMBER)
                    CreateLayer(keyrecord.ptlayer, 7)
                    stringer_addpoint(surveypt)

                    .blockref.Layer = keyrecord.ptlayer
                    STARTPOINTNUMBER = .Number + 1
                End With
                If isstring Then
                    joinbycode()
                End If

            Catch
                Exit Do
            End Try
        Loop
        ' Stores the last code as the next default and removes the leader.
        app.ActiveDocument.SetVariable("users2", surveypt.Rawdescription)
        ltr.Delete()
    End Sub
End Module

' Turns picked 2D polylines into 3D polylines whose vertices take their positions and elevations
' from the nearest survey points in mod_blockpts.all_pointsarray. stringer_fig3d selects the
' polylines and hands each one to create3dstring. That routine snaps every vertex with
' findnearest, then sends it to checkstraight or arcchord depending on the bulge of the segment
' that leads to it. Both helpers append to the shared LISTPTS array: straight runs are split into
' pieces no longer than Stringer.str_maxstraight, and arcs are broken into short chords. The
' collected points become a new model-space 3D polyline, tagged with STRINGER-PTS extended data
' and placed on the source layer's name plus _3D. The rest of the module holds angle, distance and
' polar helpers, plus selection builders that all reuse one selection set named SSET.
Option Compare Text

Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports Teigha.Geometry
Imports System.Reflection

Module fig3d


    '                        SET UP THE ARRRAY
    ' ############################################################

    Public numpts As Integer  '      NUMBER OF POINTS TO ITERATE THROUGH
    ''' <summary>
    ''' Stride of the Coordinates array: 2 for lightweight polylines (x,y pairs), 3 otherwise (x,y,z
    ''' triples).
    ''' </summary>
    Public numvert As Short
    ''' <summary>
    ''' Survey point matched to the current vertex as {Easting, Northing, Elevation}; Nothing when
    ''' findnearest found no candidate.
    ''' </summary>
    Public curpt As Object '      X,Y AND Z OF CURRENT POINT
    Public LastPt As Object
    ''' <summary>
    ''' ENDOFFIGURE stops arcchord from appending the arc's end point; NOTFIRSTPT tells
    ''' checkstraight whether LISTPTS must be restarted.
    ''' </summary>
    Public ENDOFFIGURE, CLOSESTRING, NOTFIRSTPT As Boolean
    ''' <summary>
    ''' Row 0 holds X, row 1 holds Y and row 2 holds Z, with one column per output point; points are
    ''' columns because ReDim Preserve can only grow the last dimension.
    ''' </summary>
    Public LISTPTS(,) As Double   '    TEMPORARY ARRAY OF POINTS

    Public list3dpts As Object
    Public PickPt As Object
    Public blge As Double  ' bulge of arc segment of polyline
    Dim cur2dpt As Object


    ''' <summary>
    ''' Linear scan that compares survey points with PickPt by plan (2D) distance only, so elevation
    ''' never affects the match.
    ''' </summary>
    Public Sub findnearest()
        Dim smaller As Object
        ' Only points closer than 10000 units can match; if none is, curpt keeps the Nothing its
        ' caller set.
        smaller = 10000

        For Each SA_POINTS.aecpoint In mod_blockpts.all_pointsarray.Values.ToList

            cur2dpt = {SA_POINTS.aecpoint.Easting, SA_POINTS.aecpoint.Northing}
            curdist = distance(PickPt, cur2dpt)
            If curdist < smaller Then
                curpt = {SA_POINTS.aecpoint.Easting, SA_POINTS.aecpoint.Northing, SA_POINTS.aecpoint.Elevation}
                smaller = curdist
                ' A point within 0.001 counts as an exact hit, so the scan stops at the first one
                ' found.
                If curdist <= 0.001 Then Exit For
            End If
        Next

    End Sub

    Public curdist As Double

    ' collects the points necessary for the figure
    Public Sub stringer_fig3d()

        Dim arrLoc(0) As Short
        Dim namPLine As String
        Dim PLine As BricscadDb.AcadEntity 'was Object
        PLine = Nothing

        ' The user picks on screen; when nothing is picked the count is 0 and no polyline is
        ' processed.
        If Select_PLines() > 0 Then

            For Each PLine In sub_registry.ssPLines

                namPLine = PLine.Layer
                ' Option Compare Text makes this comparison case-insensitive.
                If PLine.ObjectName = "AcDbPolyline" Then numvert = 2 Else numvert = 3

                create3dstring(PLine)

            Next PLine

        End If

        ' Runs once, after every selected polyline has been converted.
        SA_POINTS.aecpoints = Nothing


    End Sub


    ''' <summary>
    ''' Most errors are skipped, so a failed step leaves earlier state in place and the routine
    ''' carries on. A vertex with no nearby survey point, or a 3D polyline that cannot be created,
    ''' ends the routine for this polyline.
    ''' </summary>
    Sub create3dstring(ByRef cpline As BricscadDb.AcadEntity)
        On Error Resume Next

        ' The first vertex must go through checkstraight, because only there, with NOTFIRSTPT
        ' False, is LISTPTS restarted for this polyline.
        blge = 0

        NOTFIRSTPT = False
        On Error Resume Next
        ' Late-bound through CObj because Closed and Coordinates belong to the specific polyline
        ' type, not to AcadEntity.
        If CObj(cpline).Closed = True Then
            CLOSESTRING = True
        Else
            CLOSESTRING = False
        End If

        ' ADDS IN THE POINTS AND ITERATES THROUGH THEM.
        Dim pc, K, icoordinates
        icoordinates = CObj(cpline).coordinates
        ' Number of vertices minus one; e.g. a lightweight polyline with 4 vertices has 8
        ' coordinates, UBound 7, giving 8/2 - 1 = 3, so pc runs 0 to 3.
        For pc = 0 To (UBound(icoordinates) + 1) / numvert - 1
            PickPt = {icoordinates(pc * numvert), icoordinates(pc * numvert + 1)}
            curpt = Nothing
            findnearest()
            ' Leaves without creating anything for this polyline, and LISTPTS keeps the points
            ' gathered so far.
            If curpt Is Nothing Then Exit Sub
            ENDOFFIGURE = False
            ' blge is still the bulge of the segment from the previous vertex, so it decides how
            ' the segment ending at this vertex is drawn.
            If blge <> 0 Then
                arcchord()
            Else
                checkstraight()
            End If
            LastPt = curpt
            ' GetBulge(pc) describes the segment that starts at vertex pc, so it is read now and
            ' used when the next vertex is handled; after the last vertex it describes the closing
            ' segment.
            blge = CObj(cpline).GetBulge(pc)
        Next pc
        'THE LAST POINT IS TAKEN CARE OF IN THE ARCCHORD SECTION
        If CLOSESTRING And 0 <> blge Then
            ' SAVES THE LAST POINT IF POLYLINE IS CLOSED
            curpt = {LISTPTS(0, 0), LISTPTS(1, 0), LISTPTS(2, 0)}
            ' The closing arc returns to the first point, which is already in LISTPTS, so arcchord
            ' is told not to append it again.
            ENDOFFIGURE = True
            arcchord()
        ElseIf CLOSESTRING Then
            curpt = {LISTPTS(0, 0), LISTPTS(1, 0), LISTPTS(2, 0)}
            ' Appends the first point again, with any intermediate points, so the straight closing
            ' segment is drawn explicitly.
            checkstraight()
        End If

        ' Flattens LISTPTS into x,y,z triples; e.g. 5 columns give 15 doubles, indices 0 to 14.
        Dim final3dpoints(3 * (UBound(LISTPTS, 2) + 1) - 1) As Double
        For K = 0 To UBound(LISTPTS, 2)
            final3dpoints(K * 3) = LISTPTS(0, K)
            final3dpoints(K * 3 + 1) = LISTPTS(1, K)
            final3dpoints(K * 3 + 2) = LISTPTS(2, K)
        Next K

        ' Clears any error left from the skipped steps above, so the check below reflects only
        ' Add3DPoly.
        Err.Clear()
        Stringer.NEW3DPOLYLINE = sub_registry.App.ActiveDocument.ModelSpace.Add3DPoly(final3dpoints)
        If Err.Number <> 0 Then Exit Sub

        '-----3DPOLYLINE-----
        Dim XDATA_TYP(1) As Short, XDATA_VAL(1) As Object
        ' Group code 1001 names the extended-data application, and 1000 carries a string value.
        XDATA_TYP(0) = 1001
        XDATA_VAL(0) = "STRINGER-PTS"

        XDATA_TYP(1) = 1000
        XDATA_VAL(1) = "Manual" & Stringer.NEW3DPOLYLINE.ObjectID

        Stringer.NEW3DPOLYLINE.SetXData(XDATA_TYP, XDATA_VAL)


        ' Ensures the target layer exists before the new polyline is moved onto it.
        os3d.CreateLayer(cpline.Layer & "_3D", 7)
        Stringer.NEW3DPOLYLINE.Layer = cpline.Layer & "_3D"
    End Sub


    '                    IF THERE IS A BULGE, CONVERTS THE ARC INTO POINTS
    ' ############################################################
    Public Sub arcchord()
        Dim NEWCOLUMN, SEGNUMBER As Object, I As Integer
        Dim NEWPTS As Object, PT1, BEGANGLE, FIRSTDIR, ZCHANGE As Double, TOTALBULGE, RADIUS As Double
        Dim INCREMENT As Double, thissegmentnoofpoints As Object
        Dim thispt As Object
        Dim length, deltaz As Double
        Dim DEGBETWEEN, BULGEDIR As Double
        Dim TARGET, ANGLINGIN As Double
        Dim SEGANGLE, ENDANGLE, TotalINCREMENT As Double

        ' to find out whether it is clockwise or counterclockwise
        If blge < 0 Then
            ' A negative bulge means a clockwise arc; BULGEDIR is the sign used below to turn
            ' angles the matching way.
            BULGEDIR = 1
        Else
            BULGEDIR = -1
        End If


        blge = Math.Abs(blge)
        ' Bulge is tan(included angle / 4), so this yields a quarter of the included angle.
        TOTALBULGE = Math.Atan(blge)

        'finds the length of the chord and the radius of the arc
        length = distance(LastPt, curpt)


        'FINDS THE STARTING AND FINISHING ANGLES AND Z HEIGHTS FOR EACH SEGMENT
        If TOTALBULGE < 0 Then TOTALBULGE = TOTALBULGE + 3.14159265358979
        ' Chord = 2·R·sin(half angle); e.g. a semicircle (bulge 1, quarter angle π/4) over a chord
        ' of 20 gives R = 20 / (2·sin(π/2)) = 10.
        RADIUS = Math.Abs(length / (2 * Math.Sin(2 * TOTALBULGE)))
        FIRSTDIR = ANGLEFROMXAXIS(LastPt, curpt)
        ' Turns from the chord direction by 90° minus half the included angle, toward the arc's
        ' inside, so polar lands on the arc centre.
        BEGANGLE = FIRSTDIR - BULGEDIR * (3.14159265358979 / 2 - 2 * TOTALBULGE)
        thispt = polar(LastPt, BEGANGLE, RADIUS)


        'finds the change in direction for each segment
        PT1 = LastPt(2)
        deltaz = curpt(2) - LastPt(2)

        ' Angle of the start point as seen from the centre; new points are stepped from it.
        SEGANGLE = ANGLEFROMXAXIS(thispt, LastPt)
        ENDANGLE = ANGLEFROMXAXIS(thispt, curpt)
        DEGBETWEEN = SEGANGLE - ENDANGLE

        ' Now the full included angle of the arc.
        TOTALBULGE = 4 * TOTALBULGE

        TARGET = 0.025
        If TOTALBULGE < 0 Then TOTALBULGE = TOTALBULGE + 2 * 3.14159265358979

        ' Half the angle of a chord whose mid-point lies TARGET (0.025) inside the arc; stepping
        ' by it keeps each chord very close to the arc.
        ANGLINGIN = Math.Atan(Math.Sqrt(((2 * RADIUS * TARGET) - (TARGET * TARGET))) / (RADIUS - TARGET))
        ' e.g. R = 10 gives an ANGLINGIN of about 0.0707; a quarter circle (1.5708) then needs
        ' Fix(1 + 22.2) = 23 chords.
        thissegmentnoofpoints = Fix(1 + TOTALBULGE / ANGLINGIN)
        INCREMENT = TOTALBULGE / thissegmentnoofpoints
        TotalINCREMENT = TOTALBULGE
        TOTALBULGE = TOTALBULGE / (thissegmentnoofpoints * BULGEDIR)

        ' Elevation changes linearly with the angle, from LastPt's Z up to curpt's Z.
        ZCHANGE = deltaz / thissegmentnoofpoints


        ' DOES THE SAME FOR EACH OF THE POINTS IN THIS SEGMENT
        SEGNUMBER = 1
        ' Adds only the interior points (22 in the quarter-circle example); the end point is
        ' handled below.
        For I = 1 To thissegmentnoofpoints - 1

            ' CHANGES ARRAY TO MAKE ROOM FOR EACH OF THE NEW POINTS


            NEWCOLUMN = UBound(LISTPTS, 2) + 1
            ReDim Preserve LISTPTS(2, NEWCOLUMN)

            'ADDS THE NEW POINTS
            NEWPTS = polar(thispt, SEGANGLE - SEGNUMBER * BULGEDIR * INCREMENT, RADIUS)
            LISTPTS(0, NEWCOLUMN) = NEWPTS(0)
            LISTPTS(1, NEWCOLUMN) = NEWPTS(1)
            ' Z is interpolated separately because polar returns a Z of 0.
            LISTPTS(2, NEWCOLUMN) = PT1 + SEGNUMBER * ZCHANGE

            SEGNUMBER = SEGNUMBER + 1
        Next I

        'WHEN THE ARC IS COMPLETED IT ADDS THE FINAL POINT TO THE STRING
        If ENDOFFIGURE = False Then

            ' Appends the matched survey point itself, so the arc ends exactly on it.
            NEWCOLUMN = UBound(LISTPTS, 2) + 1
            ReDim Preserve LISTPTS(2, NEWCOLUMN)
            LISTPTS(0, NEWCOLUMN) = curpt(0)
            LISTPTS(1, NEWCOLUMN) = curpt(1)
            LISTPTS(2, NEWCOLUMN) = curpt(2)
        End If

    End Sub


    '                    STRAIGHT LINE SEGMENT OF 3D POLYLINE
    '############################################################
    Public Sub checkstraight()
        ' if not the first point of the polyline
        Dim elev_pt(2) As Double

        Dim numsegs, NEWCOLUMN, length, LAYTHESE As Object
        Dim AdminX, AdminY, adminz As Double

        ' A limit of 0 falls back to 100 units.
        If Stringer.str_maxstraight = 0 Then
            Stringer.str_maxstraight = 100
        End If

        ' On the first vertex the else branch restarts LISTPTS with that single point.
        If NOTFIRSTPT = True Then
            ' must add the point corresponding to one vertex later than this one so that it recognizes the point.

            NEWCOLUMN = UBound(LISTPTS, 2)
            ' IF THE SEGMENT IS LONGER THAN 100 THEN ITERATES AND ADDS POINTS
            LastPt = {LISTPTS(0, NEWCOLUMN), LISTPTS(1, NEWCOLUMN), LISTPTS(2, NEWCOLUMN)}
            ' Measured in plan from the last stored point, which is also written to LastPt.
            length = distance(curpt, LastPt)
            If length > Stringer.str_maxstraight Then
                ' e.g. a 250-unit segment with a limit of 100 gives 1 + 2 = 3 pieces: two
                ' intermediate points, then curpt.
                numsegs = 1 + Int(length / Stringer.str_maxstraight)
                ' lays in points along the line if the lines are greater than 100
                AdminX = (curpt(0) - LISTPTS(0, NEWCOLUMN)) / numsegs
                AdminY = (curpt(1) - LISTPTS(1, NEWCOLUMN)) / numsegs
                adminz = (curpt(2) - LISTPTS(2, NEWCOLUMN)) / numsegs

                LAYTHESE = 1
                ' Each new point adds the per-piece X, Y and Z step to the previous point, so
                ' elevations grow linearly.
                Do While LAYTHESE < numsegs
                    NEWCOLUMN = NEWCOLUMN + 1
                    ReDim Preserve LISTPTS(2, NEWCOLUMN)
                    LISTPTS(0, NEWCOLUMN) = LISTPTS(0, NEWCOLUMN - 1) + AdminX
                    LISTPTS(1, NEWCOLUMN) = LISTPTS(1, NEWCOLUMN - 1) + AdminY
                    LISTPTS(2, NEWCOLUMN) = LISTPTS(2, NEWCOLUMN - 1) + adminz

                    LAYTHESE = LAYTHESE + 1
                    elev_pt(0) = LISTPTS(0, NEWCOLUMN)
                    elev_pt(1) = LISTPTS(1, NEWCOLUMN)
                    elev_pt(2) = LISTPTS(2, NEWCOLUMN)
                Loop
            End If
            NEWCOLUMN = NEWCOLUMN + 1
            ReDim Preserve LISTPTS(2, NEWCOLUMN)
            LISTPTS(0, NEWCOLUMN) = curpt(0)
            LISTPTS(1, NEWCOLUMN) = curpt(1)
            LISTPTS(2, NEWCOLUMN) = curpt(2)

        Else

            ' Plain ReDim discards any points left from the previous polyline.
            ReDim LISTPTS(2, 0)
            LISTPTS(0, 0) = curpt(0)
            LISTPTS(1, 0) = curpt(1)
            LISTPTS(2, 0) = curpt(2)
            NOTFIRSTPT = True
        End If
    End Sub

    '                  MATHEMATICAL FUNCTIONS
    ' ############################################################

    Public Function ANGLEFROMXAXIS(ByRef vstartpt As Object, ByRef VEndPoint As Object) As Double
        ' Returns radians counterclockwise from east, mostly in [0, 2π); straight down returns
        ' -π/2, and coincident points return π.
        Dim deast, dnorth As Double
        deast = VEndPoint(0) - vstartpt(0)
        dnorth = VEndPoint(1) - vstartpt(1)

        If dnorth = 0 Then
            If deast > 0 Then
                ANGLEFROMXAXIS = 0
            Else
                ANGLEFROMXAXIS = 3.14159265358979
            End If

        ElseIf deast = 0 Then
            If dnorth > 0 Then
                ANGLEFROMXAXIS = 3.14159265358979 / 2
            Else
                ANGLEFROMXAXIS = -3.14159265358979 / 2
            End If
        Else
            ' Atan only covers (-π/2, π/2); e.g. deast = -1, dnorth = -1 gives π/4, which is
            ' shifted by π to 5π/4.
            ANGLEFROMXAXIS = Math.Atan(dnorth / deast)
            If deast < 0 And dnorth > 0 Then
                ANGLEFROMXAXIS = ANGLEFROMXAXIS + 3.14159265358979
            ElseIf deast > 0 And dnorth < 0 Then
                ANGLEFROMXAXIS = 2 * 3.14159265358979 + ANGLEFROMXAXIS
            ElseIf deast < 0 And dnorth < 0 Then
                ANGLEFROMXAXIS = ANGLEFROMXAXIS + 3.14159265358979
            End If
        End If
    End Function
    ''' <summary>
    ''' Plan distance between two Point3d values; Z is ignored.
    ''' </summary>
    Public Function autocad_distance(ByRef vstartpt As Point3d, ByRef VEndPoint As Point3d) As Double
        autocad_distance = Math.Sqrt((vstartpt.Coordinate(0) - VEndPoint.Coordinate(0)) ^ 2 + (vstartpt.Coordinate(1) - VEndPoint.Coordinate(1)) ^ 2)
    End Function

    ''' <summary>
    ''' Plan distance between any two indexable points; works on both 2-element and 3-element
    ''' arrays, with Z ignored.
    ''' </summary>
    Public Function distance(ByRef vstartpt As Object, ByRef VEndPoint As Object) As Double
        distance = Math.Sqrt((vstartpt(0) - VEndPoint(0)) * (vstartpt(0) - VEndPoint(0)) + (vstartpt(1) - VEndPoint(1)) * (vstartpt(1) - VEndPoint(1)))
    End Function

    ''' <summary>
    ''' Rounds only the fractional part to multiples of dblPrecision thousandths, then formats the
    ''' result with text_format.
    ''' </summary>
    Public Function rounded_distance(ByRef vstartpt() As Double, ByRef VEndPoint() As Double, ByVal dblPrecision As Integer, ByVal text_format As String) As String
        Dim length, xin, xout As Double
        length = Math.Sqrt((vstartpt(0) - VEndPoint(0)) ^ 2 + (vstartpt(1) - VEndPoint(1)) ^ 2)

        xout = Fix(length)
        xin = length - xout

        If dblPrecision = 0 Then
        Else
            ' e.g. 12.3456 with precision 5: 345.6/5 = 69.12, CInt gives 69, 69·5/1000 = 0.345, so
            ' the result is 12.345.
            xin = CInt(xin * 1000 / dblPrecision) * dblPrecision / 1000
        End If

        length = xout + xin
        Dim ret As String = Format(length, text_format)
        Return ret
    End Function

    ''' <summary>
    ''' Returns a new 3-element point whose Z is always 0; callers supply elevation themselves.
    ''' </summary>
    Public Function polar(ByRef vorigin As Object, ByRef dbangle As Double, ByRef dbdistance As Double) As Object
        Dim newpt(2) As Double
        newpt(0) = vorigin(0) + Math.Cos(dbangle) * dbdistance
        newpt(1) = vorigin(1) + Math.Sin(dbangle) * dbdistance
        Return newpt
    End Function


    '############################################################
    '                  FIND ENTS
    '############################################################


    Public Function Select_3dPLines() As Integer
        ' Errors are skipped so that a missing SSET selection set does not stop the routine.
        On Error Resume Next
        On Error Resume Next

        '------- 3D POLYLINES

        Dim FilterType(2) As Short
        Dim FilterData(2) As Object

        FilterType(0) = 0
        FilterData(0) = "POLYLINE"
        FilterType(1) = -4
        FilterData(1) = "&="
        ' DXF filter: entity type POLYLINE whose group-70 flags have bit 8 set, which marks 3D
        ' polylines.
        FilterType(2) = 70
        FilterData(2) = 8

        ' Item raises an error when SSET does not exist; only an existing set is deleted, so Add
        ' below can reuse the name.
        sub_registry.ssPLines = sub_registry.App.ActiveDocument.SelectionSets.Item("SSET")
        If Err.Number = 0 Then
            sub_registry.App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        End If

        sub_registry.ssPLines = sub_registry.App.ActiveDocument.SelectionSets.Add("SSET")
        sub_registry.ssPLines.SelectOnScreen(FilterType, FilterData)
        ' The count goes through CStr and is converted back to Integer for the return.
        Select_3dPLines = CStr(sub_registry.ssPLines.Count)
    End Function



    '--- FINDS ALL THE 2D PLINES
    Public Function Select_PLines() As Integer
        On Error Resume Next
        On Error Resume Next

        Dim FilterType(0) As Short
        Dim FilterData(0) As Object

        FilterType(0) = 0
        ' Matches both heavy and lightweight polylines; the user picks them on screen.
        FilterData(0) = "POLYLINE,LWPolyline"

        sub_registry.ssPLines = sub_registry.App.ActiveDocument.SelectionSets.Item("SSET")
        If Err.Number = 0 Then
            sub_registry.App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        End If

        sub_registry.ssPLines = sub_registry.App.ActiveDocument.SelectionSets.Add("SSET")
        sub_registry.ssPLines.SelectOnScreen(FilterType, FilterData)
        Select_PLines = CStr(sub_registry.ssPLines.Count)
    End Function


    '--- ANGLE FINDS ALL THE 2D PLINES IN DRAWING
    Public Function Select_allPLines() As Integer
        On Error Resume Next
        On Error Resume Next

        Dim FilterType(0) As Short
        Dim FilterData(0) As Object

        FilterType(0) = 0
        FilterData(0) = "POLYLINE,LWPolyline"

        sub_registry.ssPLines = sub_registry.App.ActiveDocument.SelectionSets.Item("SSET")
        If Err.Number = 0 Then
            sub_registry.App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        End If

        sub_registry.ssPLines = sub_registry.App.ActiveDocument.SelectionSets.Add("SSET")
        ' Selects every matching polyline in the drawing, with no user picking.
        sub_registry.ssPLines.Select(BricscadDb.AcSelect.acSelectionSetAll, Missing.Value, Missing.Value, FilterType, FilterData)
        Select_allPLines = CStr(sub_registry.ssPLines.Count)
    End Function


    ' FINDS THE ANGLE OF THE RADIUS FROM THE X AXIS AND EXTENDS IN THE QUADRANT TO CALCULATE ANGLE FROM THE X AXIS
    Public Function ANGLEFROMXAXIS_bydelta(ByRef deast As Double, ByRef dnorth As Double) As Double

        ' Same quadrant rules as ANGLEFROMXAXIS, but takes the east and north differences
        ' directly.
        If dnorth = 0 Then
            If deast > 0 Then
                ANGLEFROMXAXIS_bydelta = 0
            Else
                ANGLEFROMXAXIS_bydelta = 3.14159265358979
            End If

        ElseIf deast = 0 Then
            If dnorth > 0 Then
                ANGLEFROMXAXIS_bydelta = 3.14159265358979 / 2
            Else
                ANGLEFROMXAXIS_bydelta = -3.14159265358979 / 2
            End If
        Else
            ANGLEFROMXAXIS_bydelta = Math.Atan(dnorth / deast)
            If deast < 0 And dnorth > 0 Then
                ANGLEFROMXAXIS_bydelta = ANGLEFROMXAXIS_bydelta + 3.14159265358979
            ElseIf deast > 0 And dnorth < 0 Then
                ANGLEFROMXAXIS_bydelta = 2 * 3.14159265358979 + ANGLEFROMXAXIS_bydelta
            ElseIf deast < 0 And dnorth < 0 Then
                ANGLEFROMXAXIS_bydelta = ANGLEFROMXAXIS_bydelta + 3.14159265358979
            End If
        End If
    End Function
End Module

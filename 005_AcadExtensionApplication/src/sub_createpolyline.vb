' Turns the coded survey points in pline_list_of_pts into drawing entities: a 2D lightweight
' polyline whose arcs come from .A, .F, .E and .J codes; shapes derived from it for .B, .R, .G,
' .O, .M, .D, .S and .V; and, when typeofstring is 3 or more, 3D polylines split wherever points
' lack usable elevation. createpolyline fills the module-level pline_pts and bulges in one pass so
' that 2D vertex k and bulges(k) belong to point k, and the later stages read them. The 3D pass
' gathers each run in LISTPTS and create3dpolyline draws it. The shared datatype and data arrays
' tag every entity with XData. breakline_manual draws lines from picked points.
Option Compare Text

Imports Teigha.DatabaseServices

''' <summary>
''' Option Compare Text makes the = tests and InStr searches here case-insensitive, so a code
''' written '.f' matches '.F'.
''' </summary>
Module sub_createpolyline
    ''' <summary>
    ''' Groups a vertex array with a code string and an offset value.
    ''' </summary>
    Public Structure STRUCTURE_3DPOLYLINES_INFO
        Public VERTICES() As Double
        Public CODE As String
        Public OFFSET As Double
    End Structure

    Public LIST_OF_3DPOLYLINES As List(Of STRUCTURE_3DPOLYLINES_INFO)
    ''' <summary>
    ''' Flat x,y list for the 2D polyline: vertex k sits at indexes 2k and 2k+1.
    ''' </summary>
    Dim pline_pts() As Double
    ''' <summary>
    ''' One bulge per 2D vertex; bulges(k) shapes the segment from vertex k to k+1, and 0 means
    ''' straight.
    ''' </summary>
    Dim bulges() As Double
    ''' <summary>
    ''' True while consecutive segments are drawn as arcs: set by .A or .F, cleared by .L.
    ''' </summary>
    Dim arcing As Boolean
    Dim stringpoint As SA_POINTS.surveypoint

    Dim point2
    Dim point3
    Dim strpos As Integer
    Dim directionpt
    Dim temppt
    Dim bulgenumber As Integer
    Dim newplvtx As Integer
    Dim offset As Double
    Dim ANG As Double
    Dim curcode As String
    Dim stringstartpt As SA_POINTS.surveypoint
    Dim CMDSTRING As String
    Dim retvar() As String
    Dim storepts() As SA_POINTS.surveypoint
    Dim firstptnoncontour As Boolean
    ''' <summary>
    ''' XData pair reused for every entity this module creates: application name STRINGER-PTS, then
    ''' the join code.
    ''' </summary>
    Dim datatype(1) As Short
    Dim data(1)
    ''' <summary>
    ''' Set when the 3D pass skips a point; it stops the 3D polyline from being closed.
    ''' </summary>
    Dim hasbeenbroken As Boolean
    Dim v_offset As Boolean
    Dim V_OFFSET_VALUE As Double
    ''' <summary>
    ''' Flat x,y list for the .V offset line, filled from index 0 like pline_pts.
    ''' </summary>
    Dim V_pline_pts() As Double
    Dim v_angle As Double

    Public list_of_offset_distance As List(Of Double)
    ''' <summary>
    ''' Works on pline_list_of_pts and joincode, which must be set before the call; it takes no
    ''' parameters and reads and writes many module-level values.
    ''' </summary>
    Public Sub createpolyline()
        v_offset = False
        V_OFFSET_VALUE = 0
        offset = 0
        ' Copies the plinegen setting so that the new polylines get the same linetype generation.
        If App.ActiveDocument.GetVariable("plinegen") = 0 Then
            plinegeneration = False
        Else
            plinegeneration = True
        End If

        ' ReDim to 0 leaves a single slot, so an upper bound of 0 means that no vertex has been
        ' written yet.
        ReDim pline_pts(0)
        ReDim bulges(0)

        Dim dimpos As Long
        Dim t As Long
        Dim j As Long
        Dim strt As Long
        Dim t1
        Dim linestring As Boolean = False
        ' get curcode
        On Error Resume Next

        checktemplate(curcodeonly)
        CLOSESTRING = False
        ' When typeofstring is 1 after the template check, nothing is drawn.
        If typeofstring = 1 Then Exit Sub
        Dim dimensionextension

        dimensionextension = ""
        CMDSTRING = ""
        ReDim storepts(UBound(pline_list_of_pts))
        Dim first_point As SA_POINTS.surveypoint
        ' newpts holds the points in list order for the .V pass further down.
        Dim newpts As New List(Of SA_POINTS.surveypoint)
        For Each first_point In pline_list_of_pts
            newpts.Add(first_point)
        Next
        arcing = False

        linestring = False

        ' Main pass. Each point adds exactly one vertex and one bulge, except .F, which writes two
        ' and consumes the following point, so vertex indexes stay equal to point indexes.
        For counter = 0 To UBound(pline_list_of_pts)
            stringpoint = pline_list_of_pts(counter)
            ' .E makes the next two segments one three-point arc. This point becomes a .F start,
            ' and the point two ahead has its arc codes stripped and .L appended. Example: .E on
            ' point 3 gives point 3 'code.F', and point 5 ends with '.L'.
            If InStr(stringpoint.Rawdescription, ".E") Then
                If counter < pline_list_of_pts.Length - 1 Then
                    pline_list_of_pts(counter).Rawdescription = joincode & ".F"
                    pline_list_of_pts(counter + 2).Rawdescription = remove_parameter(pline_list_of_pts(counter + 2).Rawdescription, "A,F,R,B,E,L")
                    pline_list_of_pts(counter + 2).Rawdescription &= ".L"
                End If

            End If

            ' .J chains three-point arcs from here to the next point carrying .L. Every second
            ' point after this one gets .F, so neighbouring arcs share their end points. Example:
            ' .J on point 0 and .L on point 6 leave .F on points 0, 2 and 4, giving arcs 0-2, 2-4
            ' and 4-6.
            If InStr(stringpoint.Rawdescription, ".J") Then

                pline_list_of_pts(counter).Rawdescription = joincode & ".F"
                If counter < pline_list_of_pts.Length - 1 Then
                    Dim x As Long
                    For x = counter + 1 To pline_list_of_pts.Length
                        If InStr(pline_list_of_pts(x).Rawdescription, ".L") Then Exit For
                    Next
                    If x = pline_list_of_pts.Length Then
                        x -= 1
                    End If
                    For idx As Long = counter + 1 To x - 2 Step 2
                        pline_list_of_pts(idx).Rawdescription = remove_parameter(pline_list_of_pts(idx).Rawdescription, "A,F,R,B,E,L")
                        pline_list_of_pts(idx + 1).Rawdescription = remove_parameter(pline_list_of_pts(idx + 1).Rawdescription, "A,F,R,B,E,L")
                        pline_list_of_pts(idx + 1).Rawdescription &= ".F"
                    Next
                End If
            End If

            ' A .V anywhere in the description turns on the offset-line pass that runs after the
            ' main polyline is drawn.
            If InStr(stringpoint.Rawdescription, ".V") Then
                v_offset = True
            End If
            storepts(counter) = pline_list_of_pts(counter)

            stringpoint = pline_list_of_pts(counter)
            ' A description can hold several codes separated by spaces. curcode becomes the token
            ' equal to the join code, or the first one starting with the join code and a dot, and
            ' all modifier tests below read only that token. When nothing matches, curcode is left
            ' as the last token.
            retvar = Split(stringpoint.Rawdescription, " ", , vbTextCompare)
            dimpos = Len(joincode)
            ' get just the join code:
            For j = 0 To UBound(retvar)
                curcode = retvar(j)

                If curcode = joincode Then
                    Exit For
                ElseIf Mid(curcode, 1, dimpos + 1) = joincode & "." Then
                    Exit For
                End If
            Next j
            ' curpt is module-level and is still read after the loop by the .B branch.
            curpt = {stringpoint.Easting, stringpoint.Northing}

            ' Grows both arrays by one vertex. The new vertex's y goes at newplvtx and its bulge
            ' at (newplvtx - 1) / 2. Example: after two vertices the upper bound is 3, so newplvtx
            ' is 5 and bulgenumber is 2.
            newplvtx = UBound(pline_pts)

            If newplvtx > 0 Then

                newplvtx = newplvtx + 2

                bulgenumber = (newplvtx - 1) / 2

            Else

                newplvtx = 1
                bulgenumber = 0
            End If

            ReDim Preserve pline_pts(newplvtx)
            ReDim Preserve bulges(bulgenumber)

            ' .L ends an arc run at this point, so the segment leaving it is straight.
            If InStr(curcode, ".L") And arcing = True Then arcing = False


            ' .A starts an arc run unless one is already running. The incoming chord direction is
            ' stored in lastdirection before any bulge is computed; this runs from the previous
            ' point to this one, or is 0 at the first point. No arc is started on the last point
            ' because no segment follows it.
            If InStr(curcode, ".A") And arcing = False Then
                If counter > 0 Then
                    temppt = {pline_list_of_pts(counter - 1).Easting, pline_list_of_pts(counter - 1).Northing}
                    lastdirection = ANGLEFROMXAXIS(temppt, curpt)
                Else
                    lastdirection = 0
                End If
                If UBound(pline_list_of_pts) > counter Then
                    arcing = True

                Else
                    arcing = False
                End If
            End If
            ' While arcing, get_2pt_arc yields BULGE1 for the segment to the next point. On the
            ' last point it uses point 0 instead, which is the closing segment.
            If arcing Then
                If ((counter + 1) <= UBound(pline_list_of_pts)) Then
                    point2 = {pline_list_of_pts(counter + 1).Easting, pline_list_of_pts(counter + 1).Northing}
                Else
                    point2 = {pline_list_of_pts(0).Easting, pline_list_of_pts(0).Northing}
                End If


                get_2pt_arc(curpt, point2)

                pline_pts(newplvtx - 1) = stringpoint.Easting

                pline_pts(newplvtx) = stringpoint.Northing

                bulges(bulgenumber) = BULGE1
            Else

                On Error Resume Next
                pline_pts(newplvtx - 1) = stringpoint.Easting

                pline_pts(newplvtx) = stringpoint.Northing
                bulges(bulgenumber) = 0
            End If
            ' .F fits one arc through this point and the next two and splits it into BULGE1 for
            ' this vertex and BULGE2 for the next. Within two points of the end it wraps round to
            ' points 0 and 1 and marks the string as closed.
            If InStr(curcode, ".F") Then
                If counter + 2 <= UBound(pline_list_of_pts) Then

                    point2 = {pline_list_of_pts(counter + 1).Easting, pline_list_of_pts(counter + 1).Northing}

                    point3 = {pline_list_of_pts(counter + 2).Easting, pline_list_of_pts(counter + 2).Northing}
                Else
                    If counter + 1 <= UBound(pline_list_of_pts) Then
                        point2 = {pline_list_of_pts(counter + 1).Easting, pline_list_of_pts(counter + 1).Northing}

                        point3 = {pline_list_of_pts(0).Easting, pline_list_of_pts(0).Northing}
                    Else
                        point3 = {pline_list_of_pts(1).Easting, pline_list_of_pts(1).Northing}
                        point2 = {pline_list_of_pts(0).Easting, pline_list_of_pts(0).Northing}
                    End If

                    CLOSESTRING = True   ' THIS IS A CLOSED STRING
                    If arcing = False Then
                        If counter > 0 Then
                            temppt = {pline_list_of_pts(counter - 1).Easting, pline_list_of_pts(counter - 1).Northing}
                            lastdirection = ANGLEFROMXAXIS(temppt, curpt)
                        Else
                            lastdirection = 0
                        End If
                    End If
                End If
                get_3pt_arc(curpt, point2, point3)
                pline_pts(newplvtx - 1) = stringpoint.Easting

                pline_pts(newplvtx) = stringpoint.Northing

                bulges(bulgenumber) = BULGE1

                newplvtx = newplvtx + 2

                ReDim Preserve pline_pts(newplvtx)

                bulgenumber = bulgenumber + 1

                ReDim Preserve bulges(bulgenumber)

                ' Advancing the loop variable consumes the middle point here, so the For loop
                ' resumes at the arc's end point and keeps one vertex per point.
                counter += 1

                stringpoint = pline_list_of_pts(counter)

                pline_pts(newplvtx - 1) = stringpoint.Easting

                pline_pts(newplvtx) = stringpoint.Northing

                bulges(bulgenumber) = BULGE2
                ' Left arcing, so the segments after the three-point arc continue as arcs until a
                ' .L is reached.
                arcing = True
            End If ' curcode ".F"
            ' .C closes the string. .R, .D, .S, .O, .B, .M and .G are gathered into
            ' dimensionextension, and the last six read the rest of the token as offset. Example:
            ' 'KERB.O0.5' gives '.O' and offset 0.5. If the rest is not numeric, the conversion
            ' fails and offset keeps its previous value. .R assigns rather than appends.
            If InStr(curcode, ".C") Then CLOSESTRING = True
            If InStr(curcode, ".R") Then dimensionextension = ".R"
            strpos = InStr(curcode, ".D")
            If strpos > 0 Then
                dimensionextension &= ".D"
                offset = Mid(curcode, strpos + 2)

            End If

            strpos = InStr(curcode, ".S")
            If strpos > 0 Then
                dimensionextension &= ".S"
                offset = Mid(curcode, strpos + 2)


            End If

            strpos = InStr(curcode, ".O")
            If strpos > 0 Then
                dimensionextension &= ".O"
                offset = Mid(curcode, strpos + 2)


            End If
            strpos = InStr(curcode, ".B")
            If strpos > 0 Then
                dimensionextension &= ".B"
                offset = Mid(curcode, strpos + 2)


            End If

            strpos = InStr(curcode, ".M")
            If strpos > 0 Then
                dimensionextension &= ".M"
                offset = Mid(curcode, strpos + 2)


            End If


            strpos = InStr(curcode, ".G")
            If strpos > 0 Then
                dimensionextension &= ".G"
                offset = Mid(curcode, strpos + 2)


            End If
            ' .X stores the rest of the token plus a space as a command, which is passed to
            ' RUNEXTERNAL once everything is drawn.
            If InStr(1, curcode, ".X") > 0 Then
                CMDSTRING = (Mid(curcode, InStr(1, curcode, ".X") + 2)) & " "
            End If
            ' .H adds the DTMHIDE suffix to the 2D polyline's XData.
            If InStr(1, curcode, ".H") > 0 Then
                linestring = True
            End If
        Next counter
        Dim initial_pline_pts = pline_pts
        DELETESTRINGS(joincode)

        Dim newpline As BricscadDb.AcadLWPolyline
        ' The polyline is created from coordinates only; its XData, bulges and closure are applied
        ' afterwards.
        newpline = App.ActiveDocument.ModelSpace.AddLightWeightPolyline(pline_pts)
        If layer2d <> "" Then
            CreateLayer(layer2d, 7)
            newpline.Layer = layer2d
        End If
        datatype(0) = DxfCode.ExtendedDataRegAppName
        data(0) = "STRINGER-PTS"
        datatype(1) = DxfCode.ExtendedDataAsciiString
        If linestring = True Then
            data(1) = joincode & " DTMHIDE"
        Else
            data(1) = joincode
        End If
        newpline.SetXData(datatype, data)

        newpline.LinetypeGeneration = plinegeneration

        ' After this loop, counter equals the number of 2D vertices. The .B and .R branches use it
        ' as the index for appending.
        For counter = 0 To UBound(bulges)

            newpline.SetBulge(counter, bulges(counter))
        Next counter

        Dim p2(1) As Double

        If CLOSESTRING Then newpline.Closed = True

        Dim obj As BricscadDb.AcadEntity
        ' .B turns the line into a closed band. Offsets of the last point and then the first point
        ' are appended, each placed at ANG minus a quarter turn and at distance offset, where ANG
        ' is the direction from the first point to the last. Example: a baseline from (0,0) to
        ' (10,0) with offset 3 becomes a 10 by 3 band beside it.
        If InStr(dimensionextension, ".B") > 0 Then
            point2 = {pline_pts(0), pline_pts(1)}
            ANG = ANGLEFROMXAXIS(point2, curpt)

            point3 = polar(curpt, ANG - 1.570796326794895, offset)
            p2(0) = point3(0)
            p2(1) = point3(1)
            newpline.AddVertex(counter, p2)
            newpline.Update()

            point3 = polar(point2, ANG - 1.570796326794895, offset)
            p2(0) = point3(0)
            p2(1) = point3(1)
            newpline.AddVertex(counter + 1, p2)
            newpline.Update()

            newpline.Closed = True

        End If

        ' DIMENSION DESCRIPTOR INCLUDES .R so draw line at first 3 points(3rd point=1st point)....
        If InStr(dimensionextension, ".R") > 0 Then
            ' With exactly three points, the fourth corner completes a parallelogram: point 2 is
            ' moved by the vector from point 1 to point 0, elevation included. Example: (0,0),
            ' (10,0), (10,5) give (0,5), and elevations 100, 101 and 102 give 101. The corner is
            ' kept in storepts(3) for the 3D pass.
            If UBound(pline_list_of_pts) = 2 Then
                Dim diaglen As Double

                curpt = {pline_list_of_pts(0).Easting, pline_list_of_pts(0).Northing}
                point2 = {pline_list_of_pts(1).Easting, pline_list_of_pts(1).Northing}
                point3 = {pline_list_of_pts(2).Easting, pline_list_of_pts(2).Northing}

                ANG = ANGLEFROMXAXIS(point2, curpt)
                diaglen = distance(curpt, point2)
                ReDim Preserve storepts(3)

                point2 = polar(point3, ANG, diaglen)
                storepts(0) = pline_list_of_pts(0)
                storepts(1) = pline_list_of_pts(1)
                storepts(2) = pline_list_of_pts(2)

                p2(0) = point2(0)
                p2(1) = point2(1)

                newpline.AddVertex(counter, p2)
                newpline.Update()

                newpline.Closed = True

                storepts(3).Easting = point2(0)
                storepts(3).Northing = point2(1)
                storepts(3).Elevation = pline_list_of_pts(2).Elevation + pline_list_of_pts(0).Elevation - pline_list_of_pts(1).Elevation

                CLOSESTRING = True
            Else
                ' A four-point string is already a full rectangle. It is only closed, and .R is
                ' removed so that the 3D pass does not add a corner.
                If UBound(pline_list_of_pts) = 3 Then
                    newpline.Closed = True
                    newpline.Update()
                    CLOSESTRING = True
                    dimensionextension = Replace(dimensionextension, ".R", "")
                End If

            End If

        End If

        ' IF CODE IS DRAWN IN DIMENSION GRID...

        If InStr(dimensionextension, ".G") > 0 Then
            ' .G replaces the outline with a regular polygon of offset sides, inscribed in the
            ' circle whose diameter runs from point 0 to point 1. Setting typeofstring to 2 then
            ' skips the 3D pass. Example: points (0,0) and (10,0) with .G4 give centre (5,0),
            ' radius 5 and four vertices, starting at (10,0).
            curpt = {pline_list_of_pts(0).Easting, pline_list_of_pts(0).Northing}
            point2 = {pline_list_of_pts(1).Easting, pline_list_of_pts(1).Northing}

            Dim bearing As Double

            Dim spacing As Double
            Dim slen As Double
            bearing = ANGLEFROMXAXIS(curpt, point2)
            ' spacing is the central angle between neighbouring vertices: a full turn divided by
            ' offset.
            spacing = 6.28318530717958 / offset

            slen = distance(curpt, point2) / 2
            point3 = polar(curpt, bearing, slen)

            Dim V As Integer
            V = UBound(newpline.Coordinates)

            Dim vertices() As Double = newpline.Coordinates
            For counter = 0 To offset - 1

                curpt = polar(point3, bearing + spacing * counter, slen)

                ' Existing vertex slots are overwritten through the coordinate array. Once counter
                ' passes the last existing vertex, new vertices are appended instead. Example:
                ' with two vertices the upper bound is 3, so counter 2 is the first one appended.
                If counter * (2) > V Then
                    p2(0) = curpt(0)
                    p2(1) = curpt(1)

                    newpline.AddVertex(counter, p2)
                    newpline.Update()
                Else

                    vertices(counter * 2) = curpt(0)

                    vertices(counter * 2 + 1) = curpt(1)

                    newpline.Coordinates = vertices
                End If

            Next

            newpline.Closed = True
            newpline.Update()

            typeofstring = 2
        End If

        Dim newp
        ' .O adds one offset copy at distance offset; .M below adds copies on both sides. Only the
        ' first entity returned by Offset is given the layer and XData.
        If InStr(dimensionextension, ".O") > 0 Then
            newp = newpline.Offset(offset)
            obj = newp(0)

            If CreateLayer(lineoffset_layer, 7) Then obj.Layer = lineoffset_layer

            obj.SetXData(datatype, data)
        End If
        If InStr(dimensionextension, ".M") > 0 Then


            newp = newpline.Offset(offset)
            obj = newp(0)

            If CreateLayer(lineoffset_layer, 7) Then obj.Layer = lineoffset_layer
            obj.SetXData(datatype, data)
            newp = newpline.Offset(-offset)
            obj = newp(0)

            If CreateLayer(lineoffset_layer, 7) Then obj.Layer = lineoffset_layer

            obj.SetXData(datatype, data)

        End If

        ' .D makes a closed outline. The offset copy's vertices are appended in reverse, so the
        ' shape runs out along the original and back along the copy, and the temporary copy is
        ' then deleted.
        If InStr(dimensionextension, ".D") > 0 Then

            newp = newpline.Offset(offset)
            obj = newp(0)

            strt = UBound(pline_pts) + 1

            t1 = obj.coordinates

            Dim half As Long
            ' half is the index of the last original vertex: four vertices give an upper bound of
            ' 7, so half is 3.
            half = (UBound(pline_pts) - 1) / 2
            ReDim Preserve pline_pts(UBound(t1) + UBound(pline_pts) + 1)

            strt = UBound(pline_pts)

            ' Copies pairs from the back of t1 into the tail of pline_pts. Example: with two
            ' vertices in both the original and the copy, the upper bound becomes 7. t = 2 puts
            ' the copy's second vertex at indexes 4 and 5, and t = 0 puts its first at 6 and 7.
            For t = UBound(t1) - 1 To 0 Step -2
                pline_pts(strt - t - 1) = t1(t)
                pline_pts(strt - t) = t1(t + 1)
            Next t
            newpline.Coordinates = pline_pts
            Dim half2 As Long
            half2 = (UBound(t1) - 1) / 2
            strt = (UBound(pline_pts) - 1) / 2
            ' The connector from the last original vertex to the copy is straight. Each copy
            ' segment is now run backwards, so it takes its counterpart's bulge negated: new
            ' vertex half + t + 1 gets the bulge of copy vertex half2 - t - 1. Example: a copy
            ' with three vertices has half2 = 2, so t = 0 reads the bulge of copy vertex 1.
            newpline.SetBulge(half, 0)

            For t = 0 To half2 - 1

                newpline.SetBulge(half + t + 1, 0 - obj.GetBulge(half2 - t - 1))

            Next
            newpline.Closed = True

            obj.Delete()
        End If

        ' On a closed polyline, .S leaves the offsets on both sides and deletes the original. On
        ' an open one it builds a single closed outline from the +offset copy run forward and the
        ' -offset copy run in reverse, as for .D, replacing the original vertices.
        If InStr(dimensionextension, ".S") > 0 Then


            If newpline.Closed = True Then
                newp = newpline.Offset(offset)
                newp = newpline.Offset(-offset)

                newpline.Delete()
            Else


                newp = newpline.Offset(offset)
                obj = newp(0)
                pline_pts = obj.coordinates

                Dim half As Long
                half = (UBound(pline_pts) - 1) / 2
                obj.Delete()
                strt = UBound(pline_pts) + 1

                newp = newpline.Offset(-offset)
                obj = newp(0)
                strt = UBound(pline_pts) + 1
                t1 = obj.coordinates

                ReDim Preserve pline_pts(UBound(t1) + UBound(pline_pts) + 1)

                strt = UBound(pline_pts)
                For t = UBound(t1) - 1 To 0 Step -2
                    pline_pts(strt - t - 1) = t1(t)
                    pline_pts(strt - t) = t1(t + 1)
                Next t
                newpline.Coordinates = pline_pts
                Dim half2 As Long
                half2 = (UBound(t1) - 1) / 2
                strt = (UBound(pline_pts) - 1) / 2
                newpline.SetBulge(half, 0)

                For t = 0 To half2 - 1

                    newpline.SetBulge(half + t + 1, 0 - obj.GetBulge(half2 - t - 1))


                Next

                newpline.Closed = True
                obj.Delete()
            End If
        End If
        newpline.Update()


        ' .V draws an extra line offset sideways from a run of points, with the distance read from
        ' the number after .V.
        If v_offset = True Then
            newplvtx = 1

            Dim calcpt(2) As Double
            Dim prevpt(2) As Double
            Dim ptNminus1(2) As Double
            Dim newpllist As List(Of SA_POINTS.surveypoint)
            newpllist = New List(Of SA_POINTS.surveypoint)


            v_offset = False

            ' Collects point 0, then the run from the first .V point after it through the point
            ' holding .VE, or to the end. On that final point, .VE is rewritten to .V.
            newpllist.Add(newpts(0))
            For counter = 1 To newpts.Count - 1
                stringpoint = newpts(counter)
                strpos = InStr(stringpoint.Rawdescription, ".V")
                If strpos > 0 Then
                    If v_offset = True Then
                        V_OFFSET_VALUE = Mid(curcode, strpos + 2)
                        strpos = InStr(stringpoint.Rawdescription, ".VE")
                        If strpos > 0 Then
                            stringpoint.Rawdescription = Replace(stringpoint.Rawdescription, "VE", "V")
                            newpllist.Add(stringpoint)
                            Exit For
                        Else
                            newpllist.Add(stringpoint)
                        End If
                    Else
                        v_offset = True
                        newpllist.Add(stringpoint)
                    End If
                Else
                    If v_offset = True Then ' Add until offset is no longer true the next one
                        newpllist.Add(stringpoint)
                    End If
                End If
            Next
            Dim pllist_cntr As Long
            pllist_cntr = newpllist.Count - 1

            ' Index 0 is skipped, so the offset line starts at the first collected .V point.
            ' V_OFFSET_VALUE carries over from point to point until another .V changes it, and at
            ' 0 the point is copied unchanged.
            For counter = 1 To newpllist.Count - 1
                stringpoint = newpllist(counter)
                retvar = Split(stringpoint.Rawdescription, " ", , vbTextCompare)
                dimpos = Len(joincode)
                ' get just the join code:
                For j = 0 To UBound(retvar)
                    curcode = retvar(j)

                    If curcode = joincode Then
                        Exit For
                    ElseIf Mid(curcode, 1, dimpos + 1) = joincode & "." Then
                        Exit For
                    End If
                Next j

                calcpt(0) = stringpoint.Easting
                calcpt(1) = stringpoint.Northing
                strpos = InStr(stringpoint.Rawdescription, ".V")
                If strpos > 0 Then
                    v_offset = True
                    V_OFFSET_VALUE = Mid(curcode, InStr(curcode, ".V") + 2)
                End If

                ' newplvtx starts at 1 and grows by 2, so point k of the run writes x at 2k-2 and
                ' y at 2k-1.
                ReDim Preserve V_pline_pts(newplvtx)
                If V_OFFSET_VALUE = 0 Then

                    V_pline_pts(newplvtx - 1) = stringpoint.Easting
                    V_pline_pts(newplvtx) = stringpoint.Northing
                Else
                    'ang part:
                    If counter = 1 Then
                        ' On a closed string, the first point is mitred between the segment
                        ' arriving from the last collected point and the segment leaving toward
                        ' the next one.
                        If CLOSESTRING = True Then
                            ptNminus1(0) = newpllist(pllist_cntr).Easting
                            ptNminus1(1) = newpllist(pllist_cntr).Northing
                            v_angle = ANGLEFROMXAXIS(ptNminus1, calcpt)

                            prevpt(0) = newpllist(counter + 1).Easting
                            prevpt(1) = newpllist(counter + 1).Northing
                            Dim ANG2 As Double
                            ANG2 = ANGLEFROMXAXIS(calcpt, prevpt)

                            Dim angle_bisector As Double
                            ' angle_bisector is the turn from the incoming to the outgoing
                            ' direction, wrapped once by a full turn toward -pi..pi. The point
                            ' moves h = d / cos(turn/2) toward the mean direction minus a quarter
                            ' turn, which keeps it d from both segments. Example: incoming 0,
                            ' outgoing pi/2 and d 1 give h of about 1.414 at -pi/4.
                            angle_bisector = ANG2 - v_angle

                            Select Case angle_bisector
                                Case Is < (-3.14159265358979)
                                    angle_bisector += (6.28318530717958)
                                Case Is > (3.14159265358979)
                                    angle_bisector -= (6.28318530717958)
                            End Select

                            Dim h As Double
                            h = V_OFFSET_VALUE / Math.Cos(angle_bisector / 2)
                            v_angle += (angle_bisector / 2) - 1.570796326794895
                            ' A straight run (turn 0) uses d directly, which is what h would equal
                            ' there. As the turn nears a reversal the cosine nears zero and h
                            ' grows very large.
                            If angle_bisector = 0 Then
                                calcpt = polar(calcpt, v_angle, V_OFFSET_VALUE)
                            Else
                                calcpt = polar(calcpt, v_angle, h)
                            End If

                        Else
                            ' An open string's first point has no incoming segment, so it is moved
                            ' d at minus a quarter turn from the first segment.
                            ptNminus1(0) = newpllist(counter + 1).Easting
                            ptNminus1(1) = newpllist(counter + 1).Northing
                            v_angle = ANGLEFROMXAXIS(calcpt, ptNminus1)
                            prevpt = ptNminus1
                            calcpt = calcpt
                            v_angle -= 1.570796326794895
                            calcpt = polar(calcpt, v_angle, V_OFFSET_VALUE)
                        End If

                        V_pline_pts(newplvtx - 1) = calcpt(0)
                        V_pline_pts(newplvtx) = calcpt(1)
                    Else

                        ' Interior points are mitred the same way, between their two neighbours in
                        ' the run.
                        If counter < (newpllist.Count - 1) Then
                            ptNminus1(0) = newpllist(counter - 1).Easting
                            ptNminus1(1) = newpllist(counter - 1).Northing
                            v_angle = ANGLEFROMXAXIS(ptNminus1, calcpt)
                            calcpt = calcpt
                            prevpt(0) = newpllist(counter + 1).Easting
                            prevpt(1) = newpllist(counter + 1).Northing
                            Dim ANG2 As Double
                            ANG2 = ANGLEFROMXAXIS(calcpt, prevpt)

                            Dim angle_bisector As Double
                            angle_bisector = ANG2 - v_angle

                            Select Case angle_bisector
                                Case Is < (-3.14159265358979)
                                    angle_bisector += (6.28318530717958)
                                Case Is > (3.14159265358979)
                                    angle_bisector -= (6.28318530717958)
                            End Select

                            Dim h As Double
                            h = V_OFFSET_VALUE / Math.Cos(angle_bisector / 2)
                            v_angle += (angle_bisector / 2) - 1.570796326794895
                            If angle_bisector = 0 Then
                                calcpt = polar(calcpt, v_angle, V_OFFSET_VALUE)
                            Else
                                calcpt = polar(calcpt, v_angle, h)
                            End If
                            V_pline_pts(newplvtx - 1) = calcpt(0)
                            V_pline_pts(newplvtx) = calcpt(1)
                        Else
                            ' The last point of a closed run is mitred toward newpllist(1), the
                            ' first point the line uses. An open run's last point is moved square
                            ' off its final segment.
                            If CLOSESTRING = True Then

                                ptNminus1(0) = newpllist(counter - 1).Easting
                                ptNminus1(1) = newpllist(counter - 1).Northing
                                v_angle = ANGLEFROMXAXIS(ptNminus1, calcpt)
                                calcpt = calcpt
                                prevpt(0) = newpllist(1).Easting
                                prevpt(1) = newpllist(1).Northing
                                Dim ANG2 As Double
                                ANG2 = ANGLEFROMXAXIS(calcpt, prevpt)

                                Dim angle_bisector As Double
                                angle_bisector = ANG2 - v_angle

                                Select Case angle_bisector
                                    Case Is < (-3.14159265358979)
                                        angle_bisector += (6.28318530717958)
                                    Case Is > (3.14159265358979)
                                        angle_bisector -= (6.28318530717958)
                                End Select

                                Dim h As Double
                                h = V_OFFSET_VALUE / Math.Cos(angle_bisector / 2)
                                v_angle += (angle_bisector / 2) - 1.570796326794895
                                If angle_bisector = 0 Then
                                    calcpt = polar(calcpt, v_angle, V_OFFSET_VALUE)
                                Else
                                    calcpt = polar(calcpt, v_angle, h)
                                End If
                            Else
                                ptNminus1(0) = newpllist(counter - 1).Easting
                                ptNminus1(1) = newpllist(counter - 1).Northing
                                v_angle = ANGLEFROMXAXIS(ptNminus1, calcpt)
                                calcpt = calcpt
                                v_angle -= 1.570796326794895
                                calcpt = polar(calcpt, v_angle, V_OFFSET_VALUE)
                            End If
                            V_pline_pts(newplvtx - 1) = calcpt(0)
                            V_pline_pts(newplvtx) = calcpt(1)
                        End If
                    End If
                End If

                newplvtx += 2

            Next counter
            Dim newpolyline As BricscadDb.AcadLWPolyline

            ' The .V line takes the offset layer, XData and linetype generation of the other
            ' offset entities.
            newpolyline = App.ActiveDocument.ModelSpace.AddLightWeightPolyline(V_pline_pts)
            stringpoint = newpts(0)
            If lineoffset_layer <> "" Then
                If CreateLayer(lineoffset_layer, 7) Then newpolyline.Layer = lineoffset_layer
            End If
            newpolyline.SetXData(datatype, data)
            newpolyline.LinetypeGeneration = plinegeneration
        End If
        ' create2dtemplate receives the main polyline as a generic entity, and newpline is
        ' reassigned from it afterwards.
        If Len(template2d) > 0 Then
            Dim temppolyline As BricscadDb.AcadEntity
            temppolyline = newpline
            create2dtemplate(temppolyline)
            newpline = temppolyline
        End If
        firstptnoncontour = False
        hasbeenbroken = False

        ' A typeofstring of 3 or more also draws the string in 3D. Points with .U or .Z, or with a
        ' very low True_elevation, break it: they are skipped, and each unbroken run becomes its
        ' own 3D polyline.
        If typeofstring >= 3 Then
            counter = 0

            'find the first point with elevation

            While InStr(pline_list_of_pts(counter).Rawdescription, ".U") > 0
                If counter = UBound(pline_list_of_pts) Then
                    Exit While
                End If
                counter += 1
                firstptnoncontour = True
                hasbeenbroken = True
            End While
            ' The three skips run in sequence, so a .U point coming after a .Z or low-elevation
            ' point is not skipped here. Any skip sets firstptnoncontour, which later stops the
            ' closing segment back to point 0.
            While InStr(pline_list_of_pts(counter).Rawdescription, ".Z") > 0
                If counter = UBound(pline_list_of_pts) Then
                    Exit While
                End If
                counter += 1
                firstptnoncontour = True
                hasbeenbroken = True
            End While
            While pline_list_of_pts(counter).True_elevation < -998
                If counter = UBound(pline_list_of_pts) Then
                    Exit While
                End If
                counter += 1
                firstptnoncontour = True
                hasbeenbroken = True
            End While
            stringstartpt = pline_list_of_pts(counter)

            'regenerates the last elevation so that it may pass it on to the following points not having elevation
            LastPt = {stringstartpt.Easting, stringstartpt.Northing, stringstartpt.Elevation}

            ' LISTPTS has rows for x, y and z and one column per point. It is seeded with the
            ' run's first point, and LastPt starts there too.
            ReDim LISTPTS(2, 0)
            LISTPTS(0, 0) = stringstartpt.Easting
            LISTPTS(1, 0) = stringstartpt.Northing
            LISTPTS(2, 0) = stringstartpt.Elevation
            NOTFIRSTPT = True


            ' Continues from the start point found above.
            For counter = (counter + 1) To UBound(pline_list_of_pts)


                ' A break point ends the current run: create3dpolyline draws what has been
                ' gathered, break points are skipped, and a new run is seeded at the next usable
                ' point. A break on the last point only cancels closure.
                If InStr(pline_list_of_pts(counter).Rawdescription, ".U") > 0 Or InStr(pline_list_of_pts(counter).Rawdescription, ".Z") > 0 _
                       Or Val(pline_list_of_pts(counter).True_elevation) <= -999 Then
                    hasbeenbroken = True

                    If counter = UBound(pline_list_of_pts) Then
                        CLOSESTRING = False
                    Else
                        create3dpolyline()
                        While InStr(pline_list_of_pts(counter).Rawdescription, ".U") > 0
                            If counter > UBound(pline_list_of_pts) Then GoTo nextpt
                            counter += 1
                        End While
                        While InStr(pline_list_of_pts(counter).Rawdescription, ".Z") > 0
                            If counter > UBound(pline_list_of_pts) Then GoTo nextpt
                            counter += 1
                        End While
                        While Val(pline_list_of_pts(counter).True_elevation) <= -999
                            If counter > UBound(pline_list_of_pts) Then GoTo nextpt
                            counter += 1
                        End While
                        stringstartpt = pline_list_of_pts(counter)
                        ReDim LISTPTS(2, 0)
                        LastPt = {stringstartpt.Easting, stringstartpt.Northing, stringstartpt.Elevation}
                        LISTPTS(0, 0) = stringstartpt.Easting
                        LISTPTS(1, 0) = stringstartpt.Northing
                        LISTPTS(2, 0) = stringstartpt.Elevation

                    End If
                    Debug.Print("here")
nextpt:
                Else

                    ' ENDOFFIGURE is cleared for ordinary points; only the closing arc sets it.
                    ' bulges(counter - 1) belongs to the segment from the previous point to this
                    ' one.
                    ENDOFFIGURE = False

                    ' LOOK IF ITS AN ARC:
                    blge = bulges(counter - 1)

                    stringpoint = pline_list_of_pts(counter)
                    curpt = {stringpoint.Easting, stringpoint.Northing, stringpoint.Elevation}

                    If blge <> 0 Then
                        ARCCHORD()
                    Else
                        CHECKSTRAIGHT()
                    End If
                    LastPt = curpt
                End If

            Next counter

            ' An unbroken .R string gets its computed fourth corner from storepts(3) as a straight
            ' segment before closure.
            If InStr(dimensionextension, ".R") > 0 Then
                ' add on the short end of the rectangle.....
                If hasbeenbroken = False Then

                    curpt = {storepts(3).Easting, storepts(3).Northing, storepts(3).Elevation}
                    CHECKSTRAIGHT()
                    LastPt = curpt
                Else
                    CLOSESTRING = False 'a broken rectangle gets neither the corner nor the closure back to the beginning
                End If

            End If

            ' The bulge stored at the last point's index belongs to the closing segment back to
            ' point 0.
            blge = bulges(UBound(pline_list_of_pts))

            curpt = {pline_list_of_pts(0).Easting, pline_list_of_pts(0).Northing, pline_list_of_pts(0).Elevation}

            ' The closing segment is added only for a closed string whose first point was not
            ' skipped.
            If CLOSESTRING = True Then

                'TO CLOSE A SHAPE MUST ALSO CHECK TO SEE IF LAST POINT IS ARC
                If firstptnoncontour = False Then    ' ADDED FOR FXCONTOUR COMMAND
                    If blge <> 0 Then
                        ENDOFFIGURE = True
                        ARCCHORD()

                    Else
                        CHECKSTRAIGHT()

                    End If
                End If
            End If
            ' Draws the final run.
            create3dpolyline()
        End If

        If Len(CMDSTRING) > 0 Then RUNEXTERNAL(CMDSTRING)


    End Sub

    ''' <summary>
    ''' A middle point is kept only when |dx| + |dy| to the preceding LISTPTS column, kept or not,
    ''' exceeds 0.0005. The final point is kept only when it differs that much from the first, so
    ''' closure is left to the Closed flag. Example: (0,0), (0.0002,0.0002), (5,0), (0,0) keep (0,0)
    ''' and (5,0). A single column draws nothing.
    ''' </summary>
    Public Sub create3dpolyline()
        If UBound(LISTPTS, 2) = 0 Then Exit Sub


        Dim i
        Dim pline_pts(2) As Double
        Dim vertices_added As Integer = 0


        pline_pts(0) = LISTPTS(0, 0)
        pline_pts(1) = LISTPTS(1, 0)
        pline_pts(2) = LISTPTS(2, 0)
        'the loop starts at 1 so that the 1st point is not selected as the second point...
        'otherwise the points were all being skipped causing only every other point to be drawn....
        For i = 1 To UBound(LISTPTS, 2) - 1
            If (Math.Abs(LISTPTS(0, i) - LISTPTS(0, i - 1))) + (Math.Abs(LISTPTS(1, i) - LISTPTS(1, i - 1))) > 0.0005 Then
                vertices_added += 1
                ReDim Preserve pline_pts(3 * vertices_added + 2)
                pline_pts(vertices_added * 3) = LISTPTS(0, i)
                pline_pts(vertices_added * 3 + 1) = LISTPTS(1, i)
                pline_pts(vertices_added * 3 + 2) = LISTPTS(2, i)
            End If
        Next

        i = UBound(LISTPTS, 2)

        If (Math.Abs(LISTPTS(0, i) - LISTPTS(0, 0))) + (Math.Abs(LISTPTS(1, i) - LISTPTS(1, 0))) > 0.0005 Then
            vertices_added += 1
            ReDim Preserve pline_pts(3 * vertices_added + 2)
            pline_pts(vertices_added * 3) = LISTPTS(0, i)
            pline_pts(vertices_added * 3 + 1) = LISTPTS(1, i)
            pline_pts(vertices_added * 3 + 2) = LISTPTS(2, i)
        End If

        NEW3DPOLYLINE = App.ActiveDocument.ModelSpace.Add3DPoly(pline_pts)


        ' The 3D polyline is closed only when the string is closed and no point was skipped.
        If CLOSESTRING = True Then If hasbeenbroken = False Then NEW3DPOLYLINE.Closed = True

        ' data(1) is reset to the bare join code, so 3D polylines never carry DTMHIDE.
        datatype(0) = DxfCode.ExtendedDataRegAppName
        data(0) = "STRINGER-PTS"
        datatype(1) = DxfCode.ExtendedDataAsciiString
        data(1) = joincode
        NEW3DPOLYLINE.SetXData(datatype, data)
        If layer3d <> "" Then
            CreateLayer(layer3d, 7)
            NEW3DPOLYLINE.Layer = layer3d
        End If


        ' The 3D template receives the kept vertices through list3dpts, with do2dalso set to N.
        If Len(template3d) > 0 Then
            list3dpts = pline_pts
            do2dalso = "N"
            create3dtemplate()
        End If


        NEW3DPOLYLINE.Update()


    End Sub

    ''' <summary>
    ''' Adds a fixed ellipse centred at the origin with major axis vector (1,1,0) and a
    ''' minor-to-major ratio of 0.2; it uses no input.
    ''' </summary>
    Public Sub drell()
        Dim ellipse As BricscadDb.AcadEllipse

        Dim center(2) As Double
        Dim majoraxis(2) As Double
        Dim ratio As Double

        Dim obj

        obj = 1000
        center(0) = 0
        center(1) = 0
        center(2) = 0

        majoraxis(0) = 1
        majoraxis(1) = 1
        majoraxis(2) = 0

        ratio = 0.2
        ellipse = App.ActiveDocument.ModelSpace.AddEllipse(center, majoraxis, ratio)

    End Sub

    ''' <summary>
    ''' Each pick extends one 3D polyline, tagged STRINGER-PTS with 'Manual' plus its object ID so
    ''' that each line has its own name. When picking ends, a 2D copy without elevations is added.
    ''' </summary>
    Public Sub breakline_manual()
        On Error Resume Next
        On Error GoTo nextpt
        aecpoint = SELECTPT()
        ' A curpointnumber of zero after the first pick ends the command with nothing drawn.
        If curpointnumber = 0 Then Exit Sub
        stripcodeonly(aecpoint.Rawdescription)

        checktemplate(curcodeonly)
        Dim pline_pts(2) As Double
        pline_pts(0) = aecpoint.Easting
        pline_pts(1) = aecpoint.Northing
        pline_pts(2) = aecpoint.Elevation

        numpts = 0

        ' From here on, errors no longer jump to the end, and a failed second pick is caught
        ' through Err.Number.
        Err.Clear()

        On Error Resume Next

        aecpoint = SELECTPT()
        If Err.Number > 0 Then
            Err.Clear()

            Exit Sub
        End If

        Dim obj
        Dim pline As BricscadDb.Acad3DPolyline
        Dim c
        Dim pl2dpts() As Double
        Dim pline2d As BricscadDb.AcadLWPolyline

        ' Picking continues while the picked point has a positive number.
        While aecpoint.Number > 0

            numpts = numpts + 3
            ReDim Preserve pline_pts(numpts + 2)
            pline_pts(numpts) = aecpoint.Easting
            pline_pts(numpts + 1) = aecpoint.Northing
            pline_pts(numpts + 2) = aecpoint.Elevation

            ' The second pick (upper bound 5, two xyz triples) creates the 3D polyline; each later
            ' pick replaces its whole coordinate list.
            If UBound(pline_pts) = 5 Then

                pline = App.ActiveDocument.ModelSpace.Add3DPoly(pline_pts)
                Dim manual_name As String

                manual_name = "Manual" & pline.ObjectID
                Dim datatype(1) As Short
                Dim data(1)
                datatype(0) = DxfCode.ExtendedDataRegAppName
                data(0) = "STRINGER-PTS"
                datatype(1) = DxfCode.ExtendedDataAsciiString
                data(1) = manual_name

                pline.SetXData(datatype, data)
            Else

                obj = pline_pts

                pline.Coordinates = obj
                pline.Update()
            End If

            Err.Clear()

            aecpoint = SELECTPT()

        End While
        Err.Clear()
        ' With fewer than two picks there is nothing to finish.
        If UBound(pline_pts) < 5 Then Exit Sub
        Dim layername As String
        ' The 3D line always goes on TOPO3D. The 2D copy uses layer2d, which defaults to
        ' Manual_Join_Polyline when empty.
        layername = "TOPO3D"
        CreateLayer(layername, 7)
        pline.Layer = "TOPO3D"
        If layer2d = "" Then layer2d = "Manual_Join_Polyline"
        CreateLayer(layer2d, 7)
        ' Drops every third value. Example: three picks give an upper bound of 8 (nine values), so
        ' pl2dpts gets an upper bound of 5, and triple c maps to pair c.
        ReDim pl2dpts((UBound(pline_pts) + 1) / 3 * 2 - 1)
        For c = 0 To (UBound(pline_pts) + 1) / 3 - 1


            pl2dpts(c * 2) = pline_pts(c * 3)
            pl2dpts(c * 2 + 1) = pline_pts(c * 3 + 1)

        Next c

        pline2d = App.ActiveDocument.ModelSpace.AddLightWeightPolyline(pl2dpts)

        pline2d.Layer = layer2d
nextpt:
        On Error GoTo 0
    End Sub

End Module

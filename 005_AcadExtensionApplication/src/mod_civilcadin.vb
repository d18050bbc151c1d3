' Imports a CivilCad AS5 file into the active drawing. The [POINTS] section is read into CIVILPTS
' and each kept point goes to stringer_addpoint; the [LINES] section becomes chained 2D
' lightweight polylines, plus matching 3D polylines where elevations allow; the [ARCS] section
' becomes arcs, with optional 3D polyline approximations. Non-numeric point IDs are renumbered
' from 90001 through alpha_ids, and checkpointnumber resolves line and arc references through that
' map, so points must be read before lines and arcs. Sections are read in order through file
' number 4, and module-level arrays and flags carry the open polyline run from one record to the
' next. Option Compare Text makes the string comparisons case-insensitive.
Option Compare Text

Module mod_civilcadin

    Dim civilcadfilename As String
    Dim coordfilename As String
    Dim initialdir As String
    Dim i As Short
    Dim result As String
    Dim initdirect As String
    Dim CIVILPTS() As SA_POINTS.surveypoint
    Dim dataline As String
    Dim DATAARRAY As Object
    Dim pointsarray_ccadin() As Double
    Dim pointsarray_ccadin2D() As Double
    Dim LINEARRAY As Object
    Dim LINEPOINT2 As Integer
    Dim LINEPOINT1 As Integer
    Dim LASTPOINT As Integer
    Dim CURLAYER As String
    Dim lastlayer As String
    Dim lastpline2d As BricscadDb.AcadLWPolyline
    Dim lastpline3d As BricscadDb.Acad3DPolyline
    Public RADIUS As Double
    Public STARTANG As Double
    Public ENDANG As Double
    Dim styleexists As Boolean
    Dim alpha_ids As Dictionary(Of String, Long)
    Public arcpoint1(2) As Double
    Public arcpoint2(2) As Double
    Public arcpoint3(2) As Double

    ''' <summary>
    ''' Resolves a point reference from a line or arc record to the number stored in CIVILPTS.
    ''' Numeric text goes through CInt, so "12" gives 12. Any other text is looked up, uppercased,
    ''' in the alpha_ids map built while reading points. An unknown ID shows a message and returns
    ''' 0, which then matches no point unless a point is actually numbered 0.
    ''' </summary>
    Function checkpointnumber(ByVal testpointnumber As String) As Long
        If IsNumeric(testpointnumber) Then
            Return CInt(testpointnumber)
        Else
            If alpha_ids IsNot Nothing AndAlso alpha_ids.ContainsKey(UCase(testpointnumber)) Then
                Return alpha_ids(UCase(testpointnumber))
            Else
                MsgBox("Error with Point Number Correlation", MsgBoxStyle.OkOnly)
                Return 0
            End If
        End If
    End Function

    Sub CIVILCADIN()

        ' A cancelled dialog leaves FileName empty, and the test below then ends the import before
        ' any file is touched.
        gettemplatefile.cd_gettemplate.Filter = "Civilcad 5|*.AS5"
        gettemplatefile.cd_gettemplate.Title = "Select CivilCad AS5 File"
        gettemplatefile.cd_gettemplate.ShowDialog()
        civilcadfilename = gettemplatefile.cd_gettemplate.FileName
        gettemplatefile.Close()
        If civilcadfilename = "" Then Exit Sub

        On Error GoTo fileerror
        Dim i As Integer
        Dim defname As String
        Dim writeoutput As Boolean
        Dim pointnumberlength As Integer
        Dim p As Integer
        Dim t As Integer
        Dim t1 As Integer
        Dim u1 As Integer
        Dim ptest3d As Object
        Dim pointnumber As Long
        Dim dataname As String
        Dim Dataretrieve As String

        ' Determine the coordinate file name based off the .AS5 file name
        pointnumberlength = Len(civilcadfilename)
        ' Scans backwards for the last dot and keeps the path through it, so "C:\job\site.AS5"
        ' gives "C:\job\site.TXT". With no dot, coordfilename keeps its earlier value.
        For i = pointnumberlength To 1 Step -1
            If Mid(civilcadfilename, i, 1) = "." Then
                coordfilename = Mid(civilcadfilename, 1, i) + "TXT"
                Exit For
            End If
        Next i

        ' Releases file number 4, since every read below goes through that number.
        FileClose(4)

        pointnumberlength = Len(civilcadfilename)
        ' Takes the text after the last backslash, so "C:\job\site.AS5" gives "site.AS5".
        For i = pointnumberlength To 1 Step -1
            If Mid(civilcadfilename, i, 1) = "\" Then
                defname = Mid(civilcadfilename, i + 1)
                Exit For
            End If
        Next i

        writeoutput = False
        FileOpen(4, civilcadfilename, OpenMode.Input)


        dataline = Trim(LineInput(4))
        ' Skips everything before the [POINTS] header. If the header is missing, LineInput reads
        ' past the end and the error handler takes over.
        Do Until Trim(UCase(dataline)) = "[POINTS]"
            dataline = Trim(LineInput(4))
        Loop

        ' counter is the index of the last stored point, so the first point lands at 0. Clearing
        ' alpha_ids stops ID mappings from an earlier import leaking into this one.
        counter = -1
        alpha_ids = Nothing

        If EOF(4) Then
            GoTo probno
        Else
            dataline = Trim(LineInput(4))

        End If
        Dim pnumraw As String
        pnumraw = ""


        Do Until UCase(dataline) = "[LINES]"
            dataline = Trim(dataline)

            ' Each point occupies a data line followed by a type line. Defaults are set first:
            ' contourable -1 is VB True, and it is cleared below for missing elevations or certain
            ' types.
            If Len(dataline) > 0 Then
                DATAARRAY = Split(dataline, ",")
                counter = counter + 1
                ReDim Preserve CIVILPTS(counter)
                CIVILPTS(counter).contourable = -1
                CIVILPTS(counter).num_decimals = 3
                CIVILPTS(counter).pointstyleblock = "surveypoint"

                For i = 0 To UBound(DATAARRAY)
                    ' Fields look like "ID=...", "X=...". The first two characters choose the
                    ' field, and Mid skips the prefix: four characters for "ID=", three for the
                    ' others.
                    dataname = UCase(Left(DATAARRAY(i), 2))

                    Select Case dataname
                        Case "ID"
                            pnumraw = Mid(DATAARRAY(i), 4)
                            If IsNumeric(pnumraw) Then
                                CIVILPTS(counter).Number = CInt(Mid(DATAARRAY(i), 4))
                            Else
                                ' Non-numeric IDs get consecutive numbers: the first gets 90001,
                                ' the next 90002, and so on. A repeated ID makes Dictionary.Add
                                ' throw, which On Error routes to fileerror.
                                If alpha_ids Is Nothing Then
                                    alpha_ids = New Dictionary(Of String, Long)
                                    alpha_ids.Add(UCase(pnumraw), 90001)
                                    pointnumber = 90001
                                Else
                                    pointnumber = pointnumber + 1
                                    alpha_ids.Add(UCase(pnumraw), pointnumber)
                                End If


                                CIVILPTS(counter).Number = pointnumber
                            End If
                        Case "X="
                            CIVILPTS(counter).Easting = Mid(DATAARRAY(i), 3)

                        Case "Y="
                            CIVILPTS(counter).Northing = Mid(DATAARRAY(i), 3)

                        Case "Z="
                            ' A Z field of three characters or fewer, such as a bare "Z=", gets
                            ' the -999 sentinel and is marked non-contourable. The -99 and -100
                            ' tests in the line and arc code pick this sentinel up.
                            If Len(DATAARRAY(i)) > 3 Then
                                CIVILPTS(counter).True_elevation = Mid(DATAARRAY(i), 3)
                            Else
                                CIVILPTS(counter).True_elevation = -999
                                CIVILPTS(counter).contourable = 0
                            End If
                            CIVILPTS(counter).Elevation = CIVILPTS(counter).True_elevation
                        Case "C="
                            CIVILPTS(counter).Rawdescription = Mid(DATAARRAY(i), 3)
                    End Select

                Next i

            End If

            ' Reaching the end here jumps past the line and arc sections to the final block-point
            ' step.
            If EOF(4) Then GoTo probno

            dataline = Trim(LineInput(4))

            LINEARRAY = Split(dataline, ",")

            ' Only the first "T=" field counts. Types 0, 1, 5 and 513 clear contourable, and every
            ' other type leaves it as set.
            For i = 0 To UBound(LINEARRAY)
                If Mid(LINEARRAY(i), 1, 2) = "T=" Then
                    t = Mid(LINEARRAY(i), 3)

                    If t <> 0 AndAlso t <> 1 AndAlso t <> 5 AndAlso t <> 513 Then

                    Else
                        CIVILPTS(counter).contourable = 0

                    End If

                    Exit For
                End If
            Next i



            ' A point with Easting below -990 is dropped: counter steps back so the next point
            ' overwrites the slot, and stringer_addpoint is not called. Any alpha_ids entry made
            ' for it stays.
            If CIVILPTS(counter).Easting < -990 Then
                counter = counter - 1
            Else

                ' Non-contourable points are passed on with ".U" appended to their description, so
                ' "EP" becomes "EP.U".
                If CIVILPTS(counter).contourable = 0 Then
                    CIVILPTS(counter).Rawdescription = Trim(CIVILPTS(counter).Rawdescription) + ".U"
                End If
                stringer_addpoint(CIVILPTS(counter))

            End If

            If EOF(4) Then GoTo probno
            dataline = Trim(LineInput(4))

            Do While dataline = ""
                dataline = Trim(LineInput(4))
            Loop

        Loop


        If EOF(4) Then GoTo probno

        dataline = Trim(LineInput(4))

        ' An upper bound of 0 means no run has been gathered yet; the flush tests below rely on
        ' it.
        ReDim pointsarray_ccadin(0)

        LASTPOINT = 0
        ptest3d = False

        Dim beenite As Boolean
        beenite = False
        ' The lines section ends at an [ARCS] or [TEXT] header or at end of file.
        Do Until (UCase(dataline) = "[ARCS]" Or UCase(dataline) = "[TEXT]") Or EOF(4) = True

            If Len(dataline) > 0 Then
                Debug.Print(dataline)

                DATAARRAY = Split(dataline, ",")

                For i = 0 To UBound(DATAARRAY)

                    Select Case UCase(Left(DATAARRAY(i), 2))
                        Case "P1"

                            LINEPOINT1 = checkpointnumber(Mid(DATAARRAY(i), 4))

                        Case "P2"

                            LINEPOINT2 = checkpointnumber(Mid(DATAARRAY(i), 4))

                    End Select

                Next i

                'END OF POINT 1 AND POINT 2 INFO
                If EOF(4) Then GoTo probno
                dataline = Trim(LineInput(4))
                LINEARRAY = Split(dataline, ",")
                ' The first field of the second line is the layer name after a two-character
                ' prefix. Type 513 marks the segment so that no 3D polyline is made for it.
                CURLAYER = Mid(LINEARRAY(0), 3)
                ptest3d = False

                For i = 0 To UBound(LINEARRAY)

                    If Mid(LINEARRAY(i), 1, 2) = "T=" Then
                        t = Mid(LINEARRAY(i), 3)

                        If t = 513 Then
                            ptest3d = True

                        End If

                        Exit For
                    End If
                Next i


                'END CREATING LINE OBJECTS BY LAYER
                If LINEPOINT1 <> LASTPOINT Or CURLAYER <> lastlayer Or ptest3d <> beenite Then

                    ' A new run starts when the segment does not begin at the previous end point,
                    ' the layer changes, or the 3D flag differs from the last segment's. The
                    ' gathered run is drawn first: always as a 2D polyline, and as a 3D polyline
                    ' on layer plus "_3d" only if the run was not flagged.
                    If UBound(pointsarray_ccadin) > 0 Then

                        If Not beenite Then
                            lastpline3d = App.ActiveDocument.ModelSpace.Add3DPoly(pointsarray_ccadin)
                            os3d.CreateLayer(lastlayer + "_3d", 7)
                            lastpline3d.Layer = lastlayer + "_3d"

                            For i = 2 To UBound(pointsarray_ccadin) Step 3

                                If pointsarray_ccadin(i) < -100 Then
                                    ptest3d = True
                                    Exit For
                                End If

                            Next i

                        End If

                        lastpline2d = App.ActiveDocument.ModelSpace.AddLightWeightPolyline(pointsarray_ccadin2D)
                        os3d.CreateLayer(lastlayer, 7)
                        lastpline2d.Layer = lastlayer

                    End If


                    ' A new run holds two vertices: six doubles for the 3D array and four for the
                    ' 2D array. A point number not found in CIVILPTS leaves its coordinates at 0.
                    ReDim pointsarray_ccadin(5)

                    ReDim pointsarray_ccadin2D(3)
                    lastlayer = CURLAYER


                    For i = 0 To UBound(CIVILPTS)

                        If CIVILPTS(i).Number = LINEPOINT1 Then
                            POINTCODE = CIVILPTS(i).Rawdescription
                            pointsarray_ccadin2D(0) = CIVILPTS(i).Easting
                            pointsarray_ccadin2D(1) = CIVILPTS(i).Northing

                            pointsarray_ccadin(0) = CIVILPTS(i).Easting
                            pointsarray_ccadin(1) = CIVILPTS(i).Northing
                            pointsarray_ccadin(2) = CIVILPTS(i).Elevation

                            ' contourable holds -1 or 0, so Not -1 gives 0 (False) and Not 0 gives
                            ' -1 (True). Only non-contourable points set the flag.
                            If Not CIVILPTS(i).contourable Then
                                ptest3d = True
                            End If

                        ElseIf CIVILPTS(i).Number = LINEPOINT2 Then
                            pointsarray_ccadin2D(2) = CIVILPTS(i).Easting
                            pointsarray_ccadin2D(3) = CIVILPTS(i).Northing

                            pointsarray_ccadin(3) = CIVILPTS(i).Easting
                            pointsarray_ccadin(4) = CIVILPTS(i).Northing
                            pointsarray_ccadin(5) = CIVILPTS(i).Elevation


                            If Not CIVILPTS(i).contourable Then
                                ptest3d = True
                            End If

                        End If

                    Next i

                    ' Elevations below -99 catch the -999 sentinel, so such a run gets no 3D
                    ' polyline.
                    If pointsarray_ccadin(2) < -99 Then ptest3d = True

                    If pointsarray_ccadin(5) < -99 Then ptest3d = True

                    LASTPOINT = LINEPOINT2


                    'BEGIN ELSE STATEMENT
                Else

                    ' Extends the current run by the segment's second point. A two-vertex run with
                    ' upper bound 5 grows to 8 and the new point fills 6 to 8; the 2D array grows
                    ' from 3 to 5 and fills 4 to 5.
                    fig3d.numpts = UBound(pointsarray_ccadin)
                    Dim num2dpts2

                    num2dpts2 = UBound(pointsarray_ccadin2D)

                    ReDim Preserve pointsarray_ccadin(fig3d.numpts + 3)
                    ReDim Preserve pointsarray_ccadin2D(num2dpts2 + 2)

                    LASTPOINT = LINEPOINT2
                    lastlayer = CURLAYER

                    For i = 0 To UBound(CIVILPTS)

                        If CIVILPTS(i).Number = LINEPOINT2 Then
                            POINTCODE = CIVILPTS(i).Rawdescription

                            pointsarray_ccadin2D(num2dpts2 + 1) = CIVILPTS(i).Easting
                            pointsarray_ccadin2D(num2dpts2 + 2) = CIVILPTS(i).Northing


                            pointsarray_ccadin(fig3d.numpts + 1) = CIVILPTS(i).Easting
                            pointsarray_ccadin(fig3d.numpts + 2) = CIVILPTS(i).Northing
                            pointsarray_ccadin(fig3d.numpts + 3) = CIVILPTS(i).Elevation

                            If pointsarray_ccadin(fig3d.numpts + 3) < -99 Then ptest3d = True

                            If Not CIVILPTS(i).contourable Then
                                ptest3d = True
                            End If

                            Exit For

                        End If


                    Next i

                End If

                ' Carries this segment's flag forward, so the next record can tell whether the 3D
                ' state changes.
                beenite = ptest3d
            End If

            ' At end of file the loop exits, so the pending run is still drawn below.
            If Not EOF(4) Then
                dataline = Trim(LineInput(4))
            Else
                Exit Do
            End If

            Do While dataline = "" And Not EOF(4)
                dataline = Trim(LineInput(4))
            Loop

        Loop

        ' ADD LINE SEGMENTS TO 2D PLINE

        If UBound(pointsarray_ccadin) > 0 Then

            ' Draws the last pending run with the same rules as a mid-section flush. Any vertex
            ' below -100 blocks the 3D polyline; the 2D polyline is always added.
            For i = 2 To UBound(pointsarray_ccadin) Step 3

                If pointsarray_ccadin(i) < -100 Then
                    ptest3d = True
                End If

            Next i

            If Not ptest3d Then
                lastpline3d = App.ActiveDocument.ModelSpace.Add3DPoly(pointsarray_ccadin)
                os3d.CreateLayer(lastlayer + "_3d", 7)
                lastpline3d.Layer = lastlayer + "_3d"
            End If

            lastpline2d = App.ActiveDocument.ModelSpace.AddLightWeightPolyline(pointsarray_ccadin2D)
            os3d.CreateLayer(lastlayer, 7)
            lastpline2d.Layer = lastlayer
        End If

        If EOF(4) Then GoTo probno
        'BEGIN ARC CREATION
        If UCase(dataline) = "[ARCS]" Then

            ' Each arc record spans three lines: P1 and P2; then the type and P3; then the layer.
            ' The section stops at [TEXT] or at the first empty line read here.
            dataline = Trim(LineInput(4))
            ReDim pointsarray_ccadin(0)
            Do Until UCase(dataline) = "[TEXT]" Or Len(dataline) = 0

                ptest3d = False



                If Len(dataline) > 0 Then
                    DATAARRAY = Split(dataline, ",")

                    For i = 0 To UBound(DATAARRAY)
                        Dataretrieve = UCase(Left(DATAARRAY(i), 2))

                        Select Case Dataretrieve

                            Case "P1"
                                t1 = checkpointnumber(Mid(DATAARRAY(i), 4))

                            Case "P2"
                                p = checkpointnumber(Mid(DATAARRAY(i), 4))

                        End Select
                    Next i
                    'END OF POINT 1 AND POINT 2 INFO
                    If EOF(4) Then Exit Do
                    dataline = Trim(LineInput(4))
                    DATAARRAY = Split(dataline, ",")

                    For i = 0 To UBound(DATAARRAY)

                        If Mid(DATAARRAY(i), 1, 2) = "T=" Then
                            t = Mid(DATAARRAY(i), 3)

                            ' Types 64 and 65 suppress the 3D approximation for this arc.
                            If t = 64 Then ptest3d = True
                            If t = 65 Then ptest3d = True

                            Exit For
                        End If
                    Next i


                    For i = 0 To UBound(DATAARRAY)
                        Dataretrieve = UCase(Left(DATAARRAY(i), 2))

                        Select Case Dataretrieve

                            Case "P3"
                                u1 = checkpointnumber(Mid(DATAARRAY(i), 4))

                        End Select
                    Next i

                    If EOF(4) Then Exit Do

                    dataline = Trim(LineInput(4))
                    LINEARRAY = Split(dataline, ",")
                    CURLAYER = Mid(LINEARRAY(0), 3)

                    'END OF LAYER NAME
                    'END OF B FILE INFO

                    For i = 0 To UBound(CIVILPTS)

                        ' P1 is the arc's end point, P2 its start point and P3 its centre. These
                        ' are public module fields, so a number not found keeps the previous arc's
                        ' coordinates.
                        If CIVILPTS(i).Number = t1 Then
                            arcpoint1(0) = CIVILPTS(i).Easting
                            arcpoint1(1) = CIVILPTS(i).Northing
                            arcpoint1(2) = CIVILPTS(i).Elevation

                            If CIVILPTS(i).Elevation < -100 Then ptest3d = True

                        ElseIf CIVILPTS(i).Number = p Then
                            arcpoint2(0) = CIVILPTS(i).Easting
                            arcpoint2(1) = CIVILPTS(i).Northing
                            arcpoint2(2) = CIVILPTS(i).Elevation

                            If CIVILPTS(i).Elevation < -100 Then ptest3d = True


                        ElseIf CIVILPTS(i).Number = u1 Then
                            arcpoint3(0) = CIVILPTS(i).Easting
                            arcpoint3(1) = CIVILPTS(i).Northing
                            arcpoint3(2) = CIVILPTS(i).Elevation

                            If CIVILPTS(i).Elevation < -100 Then ptest3d = True

                        End If

                    Next i

                End If

                ' The flat arc is always drawn. The public angle and radius fields are then set
                ' again for this arc, and the 3D polyline is added only when no point lacks an
                ' elevation and the type allows it.
                CREATEARC()
                STARTANG = App.ActiveDocument.Utility.AngleFromXAxis(arcpoint3, arcpoint2)
                RADIUS = fig3d.distance(arcpoint1, arcpoint3)

                ENDANG = App.ActiveDocument.Utility.AngleFromXAxis(arcpoint3, arcpoint1)
                If Not ptest3d Then CREATE3DARC()

                If EOF(4) Then Exit Do

                dataline = Trim(LineInput(4))

                Do While dataline = "" And Not EOF(4)
                    dataline = Trim(LineInput(4))
                Loop

            Loop


        End If

        'END ARC CREATION
probno:

        ' Reached on normal completion and on every early end-of-file jump, but not after an
        ' error.
        get_all_blockpts()

        FileClose(4)
        Exit Sub
' Any runtime error jumps here. Its message is shown, and entities already added stay in the
' drawing.
fileerror:
        FileClose(1)
        FileClose(4)
        MsgBox(Err.Description)
        Err.Clear()

    End Sub

    ''' <summary>
    ''' Builds the flat arc counterclockwise from centre-to-P2 to centre-to-P1, with the radius from
    ''' P1. For centre (0,0), P2 (10,0) and P1 (0,10), that gives start 0, end pi/2 and radius 10: a
    ''' quarter circle.
    ''' </summary>
    Sub CREATEARC()
        STARTANG = App.ActiveDocument.Utility.AngleFromXAxis(arcpoint3, arcpoint2)
        Dim arc1 As BricscadDb.AcadArc
        RADIUS = fig3d.distance(arcpoint1, arcpoint3)

        ENDANG = App.ActiveDocument.Utility.AngleFromXAxis(arcpoint3, arcpoint1)

        ' Created in model space and then moved to CURLAYER, which is created first.
        arc1 = App.ActiveDocument.ModelSpace.AddArc(arcpoint3, RADIUS, STARTANG, ENDANG)
        os3d.CreateLayer(CURLAYER, 7)
        arc1.Layer = CURLAYER
    End Sub

    ''' <summary>
    ''' Approximates the same arc with a 3D polyline whose elevation changes linearly from P2's z to
    ''' P1's z across the arc.
    ''' </summary>
    Sub CREATE3DARC()
        STARTANG = App.ActiveDocument.Utility.AngleFromXAxis(arcpoint3, arcpoint2)
        Dim arcend, i, x, zstep, sweepangle, chorddelta, numsegments, width, maxerror, arcpt
        Dim z0, zdelta, arcangle As Double
        RADIUS = fig3d.distance(arcpoint1, arcpoint3)

        ENDANG = App.ActiveDocument.Utility.AngleFromXAxis(arcpoint3, arcpoint1)

        z0 = arcpoint2(2)
        zdelta = arcpoint1(2) - z0
        arcangle = ENDANG - STARTANG
        ' Keeps the sweep counterclockwise and positive: start 350 degrees and end 10 degrees give
        ' -340 degrees, which becomes 20 degrees.
        If arcangle < 0 Then
            arcangle = arcangle + 6.28318530717958
        End If

        maxerror = 0.025

        ' width is the half-angle of a chord whose sagitta equals maxerror. Segments no wider than
        ' that stay within maxerror of the true arc. For radius 10: sqrt(0.5 - 0.000625) / 9.975,
        ' about 0.0708, so width is about 0.0707 radians.
        width = Math.Atan(Math.Sqrt((2 * RADIUS * maxerror) - maxerror * maxerror) / (RADIUS - maxerror))


        ' Rounds up to whole segments. A quarter circle of radius 10 gives Fix(1 + 1.5708 /
        ' 0.0707) = 23 segments, so 24 vertices.
        numsegments = Fix(1 + arcangle / width)
        chorddelta = arcangle / numsegments
        sweepangle = arcangle

        arcangle = arcangle / numsegments
        zstep = zdelta / numsegments
        x = 1
        ' Three doubles per vertex, numsegments + 1 vertices. The first and last vertices are the
        ' exact P2 and P1 coordinates, so the ends meet the record's points.
        ReDim pointsarray_ccadin((numsegments + 1) * 3 - 1)

        pointsarray_ccadin(0) = arcpoint2(0)
        pointsarray_ccadin(1) = arcpoint2(1)
        pointsarray_ccadin(2) = arcpoint2(2)

        pointsarray_ccadin((numsegments + 1) * 3 - 3) = arcpoint1(0)
        pointsarray_ccadin((numsegments + 1) * 3 - 2) = arcpoint1(1)
        pointsarray_ccadin((numsegments + 1) * 3 - 1) = arcpoint1(2)

        ' Interior vertices lie at the point fig3d.polar returns for angle STARTANG + i *
        ' chorddelta and distance RADIUS from the centre. Their z rises by zstep at each step:
        ' with z0 10, P1 at z 12.3 and 23 segments, each step adds 0.1.
        For i = 1 To numsegments - 1
            ReDim Preserve fig3d.LISTPTS(2, CInt(arcend))

            ' create 3d polyline vertex pointsarray_ccadin
            arcpt = fig3d.polar(arcpoint3, STARTANG + i * chorddelta, RADIUS)

            pointsarray_ccadin((i) * 3) = arcpt(0)
            pointsarray_ccadin((i) * 3 + 1) = arcpt(1)
            pointsarray_ccadin((i) * 3 + 2) = z0 + i * zstep
        Next

        ' Placed on the layer name plus "_3D", which is created first.
        lastpline3d = App.ActiveDocument.ModelSpace.Add3DPoly(pointsarray_ccadin)
        os3d.CreateLayer(CURLAYER + "_3D", 7)
        lastpline3d.Layer = CURLAYER + "_3D"

    End Sub

End Module

' Imports a 12D ASCII file chosen by the user into the active drawing. sub_read12da reads it
' keyword by keyword: GETLINE or GET_text_LINE leaves each line's tokens in the shared lnarray,
' and each string's vertices collect in the shared pts array until the next STRING or DATA line,
' or the end of the file, flushes them. A flush writes numbered vertices to a CSV beside the input
' through sendtocsv, then createnewpoint inserts one survey point block per vertex through
' add12dpoint. Breakline strings also become polylines, TIN blocks become 3D faces and TEXT
' strings become text entities. Option Compare Text makes string comparisons, Select Case
' included, ignore case, so lowercase cases such as "z" still match an upper-cased keyword.
Option Compare Text

Module READ12D_BAS

    ''' <summary>
    ''' Loop counter shared at module level by sub_read12da, createnewpoint and sendtocsv.
    ''' </summary>
    Dim I As Integer
    Dim filename As String
    Dim CSVfilename As String
    Dim ln As String
    ''' <summary>
    ''' Tokens of the line last read by GETLINE (split on spaces) or GET_text_LINE (split on
    ''' commas); every parsing step reads it.
    ''' </summary>
    Dim lnarray() As String
    ''' <summary>
    ''' True when the current string is drawn flat: its breakline vertices get a ".U" suffix and no
    ''' 3D polyline is built.
    ''' </summary>
    Dim STRING2D As Boolean
    ''' <summary>
    ''' Description given to each vertex of the current string; for breaklines it also carries the
    ''' running string number.
    ''' </summary>
    Dim CURCODE As String
    ''' <summary>
    ''' BREAKLINE turns on polyline drawing and string numbering; it is not reset by STRING, so it
    ''' holds until the next BREAKLINE line.
    ''' </summary>
    Dim BREAKLINE As Boolean
    Dim BREAKLINE_LINE As Boolean
    ''' <summary>
    ''' Flat coordinate buffers for the polyline calls: pline_pts holds x,y,z triples, pline2d_pts
    ''' holds x,y pairs.
    ''' </summary>
    Dim pline_pts() As Double
    Dim pline2d_pts() As Double
    Dim NumVerts As Integer
    Dim vertexnum As Long
    Dim vertex2dnum As Long
    Dim polyclosed As Boolean
    Dim pline As BricscadDb.Acad3DPolyline
    Dim pline2d As BricscadDb.AcadLWPolyline
    Dim lastpline As BricscadDb.AcadLWPolyline
    Dim layer As String
    Dim stringnum As Integer
    Dim basecode As String
    Dim curcodelayer As String
    Dim BaseCodeIndex As Long
    ''' <summary>
    ''' Elevation used for vertices that give only x and y; STRING resets it to -99 and a "z" line
    ''' overrides it.
    ''' </summary>
    Dim currentz As Double
    Dim icount As Long
    ''' <summary>
    ''' Every point number handed out so far; createnewpoint only ever adds to it, so a number once
    ''' used is not given again.
    ''' </summary>
    Dim pointnumbers() As String
    Dim varval As Object
    Dim zoomed As Boolean
    Dim linesread As Long
    Dim trianglepts() As TRIPT
    Dim acad_triangle As BricscadDb.Acad3DFace
    Dim grouperror As Boolean
    Dim pts() As newpoints
    Dim numpts As Long
    ''' <summary>
    ''' Running count of points passed to add12dpoint across all flushes.
    ''' </summary>
    Dim pointnumber As Long = 0
    Dim pt1(2) As Double
    Dim pt2(2) As Double
    Dim pt3(2) As Double
    Dim temppoint As newpoints
    Dim dictionary_of_points As New Dictionary(Of Long, newpoints)

    ''' <summary>
    ''' One TIN vertex. trianglepts leaves index 0 empty, so the TRIANGLES lines can use their
    ''' vertex numbers as indexes directly.
    ''' </summary>
    Public Structure TRIPT

        Dim EAST As Double

        Dim NORTH As Double

        Dim Elevation As Double

    End Structure


    ''' <summary>
    ''' One vertex of the current string. num stays 0 until point_data supplies a number, and att1
    ''' is filled from vertex_text_data.
    ''' </summary>
    Public Structure newpoints

        Dim num As Long

        Dim x As Double

        Dim y As Double

        Dim z As Double

        Dim rawdescription As String

        Dim att1 As String

        Dim att2 As String

    End Structure

    ''' <summary>
    ''' Drives the whole import and owns both files. Any runtime error, including the one raised
    ''' after GETLINE closes file 1 at end of file, lands on finished_twelved, which flushes the
    ''' last string and closes the files.
    ''' </summary>
    Public Sub sub_read12da()
        '=======================
        Dim blkname As String, surveypointblock_ As Boolean = False

        getbasefolder()
        ' Every inserted point uses the "surveypoint" block, so it is found or created before any
        ' data is read.
        For Each feature_ In App.ActiveDocument.Blocks
            If feature_.Name = "surveypoint" Then
                Call check_block_suits(feature_, "<none>")
                surveypointblock_ = True
                Exit For
            End If
        Next

        If surveypointblock_ = False Then
            blkname = "surveypoint" ' change this later if name is different
            createnewblock(blkname)
        End If

        Dim codedescription As String
        zoomed = False
        grouperror = False
        ' print_to_csv adds one before writing, so its rows are numbered from 50001.
        icount = 50000
        On Error GoTo finished_twelved
        Dim form As New form_convert_form
        form.cd_selectaccess.Filter = "12D Ascii File|*.12da"
        form.cd_selectaccess.Title = "Select 12D Ascii File"
        form.cd_selectaccess.ShowDialog()
        '
        filename = form.cd_selectaccess.FileName


        Dim lenfile As Integer
        lenfile = Len(filename)
        ' Scans backwards for the last dot and keeps everything up to it, e.g. "site.12da" gives
        ' "site.CSV". With no dot, CSVfilename keeps the value it already held.
        For I = lenfile To 1 Step -1

            If Mid(filename, I, 1) = "." Then
                CSVfilename = Mid(filename, 1, I) & "CSV"
                Exit For
            End If
        Next I
        ' Closes file 1 first so the number is free for this import.
        FileClose(1)
        FileOpen(1, filename, OpenMode.Input)

        stringnum = 0
        FileClose(2)
        FileOpen(2, CSVfilename, OpenMode.Output)
        ' -1 means no points are pending; each flush site tests numpts > -1.
        numpts = -1
        ReDim pts(0)
        On Error GoTo finished_twelved
        While Not EOF(1)

            GETLINE()

            Do Until lnarray(0) IsNot Nothing
                GETLINE()
            Loop

            ' The keyword is upper-cased, but under Option Compare Text the lowercase cases below
            ' still match.
            Select Case UCase(lnarray(0))
                Case "MODEL"
                    If UBound(lnarray) > 0 Then
                        ' The model name becomes the fallback description for strings without a
                        ' name of their own. GETLINE splits on spaces, so only the first word of
                        ' the name is kept.
                        Select Case lnarray(1)
                            Case "{"
                                GETLINE()
                                While lnarray(0) <> "}"
                                    If lnarray(0) = "name" Then
                                        codedescription = Replace(lnarray(1), ChrW(34), "")
                                    End If
                                    GETLINE()
                                End While

                                If codedescription = "" Then
                                    codedescription = "UnAssigned"
                                End If
                            Case ""
                                codedescription = "UnAssigned"


                            Case Else
                                codedescription = Replace(lnarray(1), ChrW(34), "")
                                If codedescription = "" Then
                                    codedescription = "UnAssigned"
                                End If


                        End Select


                    End If
                Case "STRING"
                    ' Before a new string starts, the previous string's pending points are written
                    ' and inserted.
                    If numpts > -1 Then
                        sendtocsv()
                        Call createnewpoint()
                        numpts = -1
                    End If
                    currentz = -99
                    ' BREAKLINE_LINE is cleared per string, but BREAKLINE and polyclosed carry
                    ' over.
                    BREAKLINE_LINE = False
                    Select Case UCase(lnarray(1))

                        Case "SUPER"
                            STRING2D = True


                        Case "2D"
                            STRING2D = True
                        Case "TEXT"
                            ' readtext consumes the whole text block up to its closing brace.
                            readtext()
                        Case Else
                            STRING2D = False
                    End Select

                Case "z" ' current z line
                    currentz = lnarray(1)
                Case "NAME"
                    If UBound(lnarray) = 0 Then
                        CURCODE = codedescription
                    Else
                        CURCODE = lnarray(1)
                        If CURCODE = "" Then
                            CURCODE = codedescription
                        End If
                    End If
                    If CURCODE = "" Then
                        CURCODE = "UnAssigned"
                    End If
                    ' curcodelayer keeps the name without the breakline number, so all strings of
                    ' one name share one layer.
                    curcodelayer = CURCODE
                    CreateLayer(CURCODE, 7)
                Case "BREAKLINE"
                    ' "POINT" turns breakline drawing off, "LINE" draws a flat polyline only, and
                    ' any other value draws both a flat and a 3D polyline.
                    Select Case UCase(lnarray(1))

                        Case "POINT"
                            BREAKLINE = False
                        Case "LINE"
                            BREAKLINE = True
                            BREAKLINE_LINE = True
                            STRING2D = True
                        Case Else
                            BREAKLINE = True
                            BREAKLINE_LINE = False

                    End Select


                Case "TIN"
                    GETLINE()
                    blkname = "12d_triangles"
                    CreateLayer(blkname, 7)

                    ' Skips header lines up to POINTS. Each following line until "}" is one
                    ' vertex, numbered from 1 in file order.
                    Do Until lnarray(0) = "POINTS"
                        GETLINE()
                    Loop
                    GETLINE()
                    numpts = 0
                    ReDim trianglepts(0)

                    Do Until lnarray(0) = "}"
                        numpts = numpts + 1
                        ReDim Preserve trianglepts(numpts)
                        trianglepts(numpts).EAST = Val(lnarray(0))
                        trianglepts(numpts).NORTH = Val(lnarray(1))
                        trianglepts(numpts).Elevation = Val(lnarray(2))
                        GETLINE()
                    Loop
                    GETLINE() ' this is the TRIANGLES line
                    GETLINE() ' this is the first set of triangle routine
                    ' Each TRIANGLES line holds three vertex numbers, e.g. "3 7 12" joins vertices
                    ' 3, 7 and 12. Repeating pt1 as the fourth corner makes a three-sided face.
                    Do Until lnarray(0) = "}"
                        pt1(0) = trianglepts(lnarray(0)).EAST
                        pt1(1) = trianglepts(lnarray(0)).NORTH
                        pt1(2) = trianglepts(lnarray(0)).Elevation
                        pt2(0) = trianglepts(lnarray(1)).EAST
                        pt2(1) = trianglepts(lnarray(1)).NORTH
                        pt2(2) = trianglepts(lnarray(1)).Elevation
                        pt3(0) = trianglepts(lnarray(2)).EAST
                        pt3(1) = trianglepts(lnarray(2)).NORTH
                        pt3(2) = trianglepts(lnarray(2)).Elevation

                        acad_triangle = App.ActiveDocument.ModelSpace.Add3DFace(pt1, pt2, pt3, pt1)

                        acad_triangle.Layer = "12d_triangles"

                        GETLINE()
                    Loop


                Case "vertex_text_data"

                    numpts = -1
                    ' One raw line is read per vertex of the current string, e.g. four vertices
                    ' give loops = 3 and four lines. LineInput is used directly, so blank lines
                    ' are not skipped.
                    Dim loops As Long = UBound(pts)
                    numpts = 0

                    While numpts <= loops
                        ln = LineInput(1)
                        ln = Trim(ln)
                        ln = Replace(ln, Chr(34), "")
                        While InStr(1, ln, "  ") <> 0
                            ln = Replace(ln, "  ", " ")
                        End While

                        pts(numpts).att1 = ln
                        ' numpts ends at the vertex count, still above -1, so the points stay
                        ' pending for the next flush.
                        numpts = numpts + 1
                    End While


                Case "closed"
                    ' "closed 0" leaves the string open and any other value closes it; the string
                    ' is converted to a number for the comparison.
                    If lnarray(1) = 0 Then
                        polyclosed = False
                    Else
                        polyclosed = True
                    End If
                Case "point_data"
                    ' GET_text_LINE splits on commas, so a quoted name with spaces stays one
                    ' token.
                    lnarray = GET_text_LINE()


                    numpts = -1
                    While lnarray(0) <> "}"
                        ' A line with more entries than pts has vertices is cut down to that
                        ' many entries.
                        If UBound(lnarray) > UBound(pts) Then
                            ReDim Preserve lnarray(UBound(pts))
                        End If

                        ' numpts starts at -1, so the first line goes to vertex 0. For example
                        ' "1001" "TREE" becomes tokens 1001 and TREE, giving num 1001 and a
                        ' description of the string name plus "  TREE".
                        numpts = numpts + 1
                        For I = 0 To UBound(lnarray)


                            ' Numeric tokens become the point number. All other tokens are
                            ' appended to the description, each with two leading spaces. Each
                            ' line belongs to the next vertex in order.
                            If IsNumeric(lnarray(I)) Then
                                pts(numpts).num = Val(lnarray(I))
                            Else
                                pts(numpts).rawdescription = pts(numpts).rawdescription & "  " & lnarray(I)
                            End If
                        Next I
                        lnarray = GET_text_LINE()
                    End While
                Case "DATA_2D", "DATA_3D", "DATA"
                    If numpts > -1 Then
                        sendtocsv()
                        Call createnewpoint()
                    End If

                    ' pline2d_pts is not cleared here; the first ReDim Preserve below shrinks it
                    ' to that vertex's two entries.
                    ReDim pline_pts(0)
                    GETLINE()
                    ' Two values on the first vertex line mark a 2D string. Three or more mark a
                    ' 3D string, but for a "breakline line".
                    If UBound(lnarray) = 1 Or BREAKLINE_LINE Then
                        STRING2D = True
                    Else
                        STRING2D = False
                    End If
                    ' Starting at -1 puts the first vertex at indexes 0..1 of pline2d_pts and 0..2
                    ' of pline_pts.
                    vertexnum = -1
                    vertex2dnum = -1
                    ' A string without a NAME line is described as "P".
                    If CURCODE = "" Then
                        CURCODE = "P"
                    End If
                    ' stringnum counts breakline strings across the file. For example KERB becomes
                    ' KERB3, and TOP BANK becomes TOP3 BANK, the number going before the first
                    ' space.
                    If BREAKLINE = True Then
                        stringnum = stringnum + 1
                        If InStr(1, CURCODE, " ") > 0 Then
                            CURCODE = Replace(CURCODE, " ", stringnum & " ", 1, 1)
                        Else
                            CURCODE = CURCODE & stringnum

                        End If

                    End If

                    ' The previous string was flushed above, so its points can be dropped.
                    ReDim pts(0)
                    numpts = -1

                    While lnarray(0) <> "}"
                        numpts = numpts + 1

                        ReDim Preserve pts(numpts)


                        pts(numpts).x = Val(lnarray(0))
                        pts(numpts).num = 0
                        pts(numpts).y = Val(lnarray(1))
                        ' With no third value, the vertex takes currentz, which is -99 unless a
                        ' "z" line set it.
                        If UBound(lnarray) >= 2 Then
                            pts(numpts).z = Val(lnarray(2))
                        Else

                            pts(numpts).z = currentz
                        End If

                        pts(numpts).rawdescription = CURCODE

                        If BREAKLINE = True Then
                            vertex2dnum = vertex2dnum + 2
                            ReDim Preserve pline2d_pts(vertex2dnum)
                            pline2d_pts(vertex2dnum - 1) = pts(numpts).x
                            pline2d_pts(vertex2dnum) = pts(numpts).y

                            If STRING2D = True Then
                                pts(numpts).rawdescription = pts(numpts).rawdescription & ".U"

                            Else
                                vertexnum = vertexnum + 3

                                ReDim Preserve pline_pts(vertexnum)

                                pline_pts(vertexnum - 2) = pts(numpts).x
                                pline_pts(vertexnum - 1) = pts(numpts).y
                                pline_pts(vertexnum) = pts(numpts).z

                            End If
                        End If

                        GETLINE()

                    End While

                    If BREAKLINE = True Then
                        ' polyclosed holds the value from the most recent "closed" line. A closed
                        ' breakline marks its last vertex with ".C".
                        If polyclosed = True Then
                            pts(numpts).rawdescription = pts(numpts).rawdescription & ".C"
                        End If
                    End If

                    If BREAKLINE = True Then
                        ' UBound above 2 means at least two vertices, e.g. two vertices give
                        ' indexes 0..3. The flat polyline is drawn for 3D breaklines too.
                        If UBound(pline2d_pts) > 2 Then
                            lastpline = App.ActiveDocument.ModelSpace.AddLightWeightPolyline(pline2d_pts)
                            lastpline.Layer = curcodelayer
                            lastpline.Closed = polyclosed
                        End If

                        ' Continue While goes on to the next line of the file and skips the 3D
                        ' polyline.
                        If STRING2D = True Then Continue While

                        ' Fewer than two 3D vertices (UBound 5 for two) is too few for a 3D
                        ' polyline.
                        If UBound(pline_pts) <= 4 Then Continue While


                        NEW3DPOLYLINE = App.ActiveDocument.ModelSpace.Add3DPoly(pline_pts)
                        NEW3DPOLYLINE.Closed = polyclosed
                        NEW3DPOLYLINE.Layer = curcodelayer


                    End If


            End Select

        End While

finished_twelved:
        ' The last string's points are still pending when the file ends. They are written to the
        ' CSV and drawn like the others before both files are closed.
        If numpts > -1 Then
            sendtocsv()
            Call createnewpoint()
        End If
        FileClose(1)
        FileClose(2)

    End Sub

    ''' <summary>
    ''' Reads a TEXT string's block up to its closing brace, collecting the values from keyword
    ''' lines, then adds one text entity if any text was found.
    ''' </summary>
    Public Sub readtext()
        GETLINE()
        Dim str As String = ""
        Dim pt(2) As Double
        Dim ang, worldsize As Double
        Dim txt As BricscadDb.AcadText
        While lnarray(0) <> "}"
            Select Case UCase(lnarray(0))
                ' A nested attributes block is skipped up to its own "}". The GETLINE after the
                ' Select then reads past that brace.
                Case "attributes"
                    While lnarray(0) <> "}"
                        GETLINE()
                    End While
                Case "NAME"
                    ' With no NAME line, the text goes on the layer left by the previous text
                    ' string.
                    layer = lnarray(1) & "_TXT"
                Case "TEXT"
                    If UBound(lnarray) > 0 Then
                        ' Joins every token after the keyword with single spaces. GETLINE has
                        ' already collapsed runs of spaces and removed quotes.
                        str = String.Join(" ", lnarray, 1, UBound(lnarray))
                    Else
                        str = ""
                    End If
                Case "X" 'X	      = 358770.561
                    ' The last token is taken, so "X = value" yields the value after the equals
                    ' sign.
                    pt(0) = Val(lnarray(UBound(lnarray)))
                Case "Y" 'Y	      = 6107824.727
                    pt(1) = Val(lnarray(UBound(lnarray)))
                Case "Z" 'Z	      = 0.0000
                    pt(2) = Val(lnarray(UBound(lnarray)))
                Case "ANGLE" 'ANGLE    = 30.56850223
                    ' The file gives degrees; the text rotation is set in radians.
                    ang = Val(lnarray(UBound(lnarray))) * Math.PI / 180
                Case "WORLDSIZE" 'WORLDSIZE = 0.2540
                    worldsize = Val(lnarray(UBound(lnarray)))

            End Select

            GETLINE()
            While UBound(lnarray) = -1
                GETLINE()
            End While
        End While
        If str.Length > 0 Then
            CreateLayer(layer, 7)
            ' A missing or zero size falls back to 0.2.
            If worldsize = 0 Then worldsize = 0.2
            txt = App.ActiveDocument.ModelSpace.AddText(str, pt, worldsize)
            txt.Layer = layer
            txt.Rotation = ang
        End If
    End Sub


    Public Sub createnewpoint()
        ' A vertex that fails to insert is skipped, and the loop goes on with the next one.
        On Error Resume Next
        Dim startpoint(2) As Double
        Dim newpoint As SA_POINTS.surveypoint

        newpoint = New SA_POINTS.surveypoint
        newpoint.num_decimals = 2
        newpoint.contourable = 0
        newpoint.pointstyleblock = "surveypoint"
        newpoint.Number = 0

        ' curscale is the block scale used by add12dpoint for all three axes.
        curscale = currentscale()
        Dim pointnum As Long
        Dim y As Long

        For I = 0 To UBound(pts)

            pointnum = pts(I).num
            ' Vertices without a number start at 200001. Taken numbers are passed over by adding
            ' one until member reports the number unused, e.g. with 200001 and 200002 taken the
            ' next one gets 200003.
            If pointnum = 0 Then pointnum = 200001
            ' The first number ever handed out is stored without a check.
            If pointnumbers Is Nothing Then
                ReDim pointnumbers(0)

                pointnumbers(0) = pointnum
            Else
                Do Until member(CStr(pointnum), pointnumbers) = False
                    pointnum = pointnum + 1
                Loop

                y = UBound(pointnumbers) + 1
                ReDim Preserve pointnumbers(y)
                pointnumbers(y) = pointnum

            End If
            pointnumber = pointnumber + 1

            ' The same newpoint object is refilled for each vertex before it is inserted.
            newpoint.Number = pointnum
            newpoint.Easting = pts(I).x
            newpoint.Northing = pts(I).y
            newpoint.Elevation = pts(I).z
            newpoint.True_elevation = pts(I).z
            newpoint.Rawdescription = pts(I).rawdescription


            Call add12dpoint(newpoint)

        Next I

    End Sub


    ''' <summary>
    ''' Writes one CSV row from the current lnarray. Flat strings get elevation 0.0000 and a ".U"
    ''' suffix.
    ''' </summary>
    Public Sub print_to_csv()

        icount = icount + 1
        If STRING2D = True Then
            PrintLine(2, icount & "," & lnarray(0) & "," & lnarray(1) & ",0.0000," & CURCODE & ".U")
        Else

            PrintLine(2, icount & "," & lnarray(0) & "," & lnarray(1) & "," & lnarray(2) & "," & CURCODE)
        End If

    End Sub

    ''' <summary>
    ''' Writes rows as num,x,y,z,description,att1. Only vertices numbered by point_data (num &gt; 0)
    ''' are written, because this runs before createnewpoint hands out numbers, and those are not
    ''' stored back in pts.
    ''' </summary>
    Public Sub sendtocsv()

        For I = 0 To UBound(pts)
            If pts(I).num > 0 Then
                PrintLine(2, pts(I).num & "," & pts(I).x & "," & pts(I).y & "," & pts(I).z & "," & pts(I).rawdescription & "," & pts(I).att1)
            End If

        Next I


    End Sub
    ''' <summary>
    ''' At end of file file 1 is closed and lnarray keeps its previous value. The next EOF(1)
    ''' on the closed file number raises an error, and that error is what ends loops waiting for
    ''' "}", through the handler in sub_read12da.
    ''' </summary>
    Public Sub GETLINE()
        Dim line_ As String
        Dim ch As String

getanotherline:
        If EOF(1) = True Then
            FileClose(1)
            Exit Sub
        End If

        line_ = LineInput(1)

        ch = ""
        For c As Long = 1 To Len(line_)
            ' NUL characters are dropped before the line is cleaned.
            If Asc(Mid(line_, c, 1)) = 0 Then Continue For
            ch = ch & Mid(line_, c, 1)
        Next c

        line_ = Trim(ch)
        line_ = Replace(line_, ChrW(34), "")
        ' Counts every line read, blank lines included.
        linesread = linesread + 1


        ' Replacement repeats until no double space is left, so Split yields no empty tokens
        ' between words.
        While (InStr(1, line_, "  ") <> 0)
            line_ = Replace(line_, "  ", " ")
        End While

        ' Blank lines are skipped, so lnarray always holds at least one token after a read.
        If Len(line_) = 0 Then GoTo getanotherline

        lnarray = Split(line_)


    End Sub
    ''' <summary>
    ''' Inserts the point block at easting and northing with zero elevation; the elevation only
    ''' appears in the attributes.
    ''' </summary>
    Public Sub add12dpoint(ByRef incomingpoint As SA_POINTS.surveypoint)

        Dim blk As String = incomingpoint.pointstyleblock
        Dim I As Long
        Dim BLKREF As BricscadDb.AcadBlockReference
        Dim position(2) As Double
        position(2) = 0.0
        position(0) = incomingpoint.Easting
        position(1) = incomingpoint.Northing


        BLKREF = App.ActiveDocument.ModelSpace.InsertBlock(position, blk, curscale, curscale, curscale, 0, System.Reflection.Missing.Value)

        Dim attributes As Object
        attributes = BLKREF.GetAttributes()
        incomingpoint.num_decimals = 3
        Dim fmtstring As String = "0.000"
        Dim num_attributes As Long = UBound(attributes)
        For I = 0 To num_attributes

            ' Tags are matched without regard to case under Option Compare Text; unmatched tags
            ' are left as they are.
            Select Case attributes(I).TagString
                Case "Description"
                    attributes(I).textString = incomingpoint.Rawdescription
                Case "POINT_number"
                    attributes(I).textString = incomingpoint.Number
                Case "Elevation"
                    ' An elevation of -999 leaves both elevation attributes blank. Other values
                    ' are shown to three decimals, e.g. 12.5 shows as 12.500.
                    If incomingpoint.True_elevation <> -999 Then
                        attributes(I).textString = Format(incomingpoint.True_elevation, fmtstring)
                    Else
                        attributes(I).textString = ""
                    End If
                Case "True_Elevation"
                    If incomingpoint.True_elevation <> -999 Then
                        attributes(I).textString = Format(incomingpoint.True_elevation, fmtstring)
                    Else
                        attributes(I).textString = ""
                    End If
                Case "contourable"
                    attributes(I).textString = incomingpoint.contourable
                Case "easting"
                    attributes(I).textString = Format(incomingpoint.Easting, fmtstring)
                Case "northing"
                    attributes(I).textString = Format(incomingpoint.Northing, fmtstring)

            End Select

        Next


    End Sub

    ''' <summary>
    ''' Cleans a line for point_data: a space between two quotes becomes a comma, and the result is
    ''' split on commas. For example "12" "TREE OAK" becomes 12,TREE OAK, giving tokens 12 and TREE
    ''' OAK.
    ''' </summary>
    Function GET_text_LINE() As String()
        '===========================
        Dim line_, newline_ As String

getanotherline_:
        ' At end of file file 1 is closed and the result is Nothing.
        If EOF(1) Then
            FileClose(1)
            Exit Function
        End If

        line_ = Trim(LineInput(1))

        For I As Long = 1 To Len(line_)
            If Asc(Mid(line_, I, 1)) <> 0 Then
                newline_ = newline_ & Mid(line_, I, 1)
            End If
        Next I
        ' An empty or all-NUL first line leaves newline_ Nothing. Later passes rely on the length
        ' check below.
        If newline_ Is Nothing Then GoTo getanotherline_
        line_ = Trim(newline_)
        ' A single pass, so each pair of spaces becomes one.
        line_ = Replace(line_, "  ", " ")
        line_ = Replace(line_, ChrW(34) & " " & ChrW(34), ",")
        line_ = Trim(Replace(line_, Chr(34), ""))
        newline_ = ""

        For I As Long = 1 To Len(line_)
            If Asc(Mid(line_, I, 1)) <> 0 Then
                newline_ = newline_ & Mid(line_, I, 1)
            End If
        Next I

        line_ = Trim(newline_)


        If Len(line_) = 0 Then GoTo getanotherline_


        ' Unlike GETLINE, only non-empty lines are counted here.
        linesread = linesread + 1

        Dim spaceFound As Short = 0

        Dim sArray() As String

        sArray = Split(line_, ",")
        GET_text_LINE = sArray


    End Function

End Module

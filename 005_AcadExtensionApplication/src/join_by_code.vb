' Joins survey points that share a description code into polylines, and can split one code into
' several numbered codes wherever two consecutive points lie farther apart than a maximum
' distance. Points come from all_pointsarray keyed by point number; each description is split on
' spaces, tokens are run through checkifstring, and matching points are gathered, sorted and
' handed to createpolyline through the shared pline_list_of_pts array. Splitting rewrites
' descriptions with replacecodetoken and saves them with UPDATEPOINT, recording used numeric
' suffixes in rawlist so later splits pick a different number. The procedures talk through module
' fields (joincode, isstring, checkmaxdistance, maximumdistance, splitcodes), so each entry point
' sets these before calling joinbycode, breakondistance or RESUME_JOINALL. Option Compare Text
' makes every = and <> string test here case-insensitive.
Option Compare Text

Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.Geometry

Imports Teigha.DatabaseServices
Imports Teigha.Colors
Imports Teigha.GraphicsInterface

Imports Teigha.Runtime
Imports BricscadDb

Imports BricscadApp
Imports BricscadEditor


Module join_by_code
    'data type for Joincall
    Public Structure joinalldatatype
        Dim polycode As String
        Dim polyline3d As AcadPolyline
    End Structure

    Public joinalldata() As joinalldatatype
    Public joinallrunning As Boolean

    'data type for storing all points that have the same code
    Public joincode As String
    ''' <summary>
    ''' One entry per distinct code: RAWCODE is the code and ARRAYOFSURVEYPOINTS holds the point
    ''' numbers (keys into all_pointsarray) that carry it, in the order they were met.
    ''' </summary>
    Public Structure POINTCODEARRAY
        Dim ARRAYOFSURVEYPOINTS() As Long
        Dim RAWCODE As String
    End Structure
    Public isstring As Boolean
    ''' <summary>
    ''' Split threshold in drawing units. Nothing compares equal to 0 for a Double, so an unset or
    ''' zero value becomes 40 in checkmaxdistanceall, and joinbycode turns splitting off when it is
    ''' below 1.
    ''' </summary>
    Public maximumdistance As Double
    ''' <summary>
    ''' When True, joinbycode passes the collected points to breakondistance instead of drawing
    ''' them; each entry point sets or clears it before running.
    ''' </summary>
    Public checkmaxdistance As Boolean
    ''' <summary>
    ''' Same index as listofcodes; grown one slot at a time with ReDim Preserve as new codes turn
    ''' up.
    ''' </summary>
    Dim pointnumbers() As POINTCODEARRAY
    Dim listofcodes() As String
    ''' <summary>
    ''' Codes to redraw after a split: slot 0 holds the code being processed and breakondistance
    ''' appends each new code it creates.
    ''' </summary>
    Dim splitcodes() As String
    Dim numbersplits As Integer
    Public JOINCODEISSTRING As Boolean
    ''' <summary>
    ''' Prefix that breakondistance puts in front of a new two-digit suffix; copied from curcodeonly
    ''' right after checkifstring has run.
    ''' </summary>
    Dim THECODETOSCANFOR As String = ""
    ''' <summary>
    ''' Asks for the maximum distance, groups all points by code, walks each group in point-number
    ''' order and, at each step longer than the limit, renames the code on that point and every
    ''' later point in the group to a fresh numbered code, then rebuilds every string through
    ''' RESUME_JOINALL.
    ''' </summary>
    Sub checkmaxdistanceall()
        checkmaxdistance = True
        If maximumdistance = Nothing Then
            maximumdistance = 40.0
        End If
        Err.Clear()
        ' Resume Next lets a cancelled or keyword reply from GetReal end up in Err instead of
        ' throwing; the message text is then checked, so an automation or "failed" error ends the
        ' command and a keyword reply keeps the previous distance.
        On Error Resume Next
        Dim UserInput = App.ActiveDocument.Utility.GetReal("Enter Maximum Distance for Segments <" & Format(maximumdistance) & "> : ")
        If InStr(1, UCase(Err.Description), "AUTOMATION ERROR", 1) <> 0 Then
            Exit Sub
        ElseIf InStr(1, UCase(Err.Description), "FAILED", 1) <> 0 Then
            Exit Sub
        ElseIf LCase(Err.Description) = "user input is a keyword" Then

        Else
            If LCase(Err.Description) = "t" Then
                Exit Sub
            ElseIf UserInput = Nothing Then
                Exit Sub
            Else
                maximumdistance = UserInput
            End If
        End If
        If maximumdistance = Nothing Then
            maximumdistance = 40.0
        End If
        ' From here any error jumps to DEFAULT_ERROR_HANDLER2, which only shows a message when
        ' stringer_debugging is set.
        On Error GoTo DEFAULT_ERROR_HANDLER2
        Err.Clear()
        App.ActiveDocument.Utility.Prompt("Getting and Sorting Point Numbers")
        On Error GoTo DEFAULT_ERROR_HANDLER2
        'get a list of codes first
        ReDim Preserve listofcodes(0)
        Dim indexofcode As Long = -1
        ' Grouping pass: each description is upper-cased and split on single spaces, and tokens
        ' are read until one starts with "-", so anything after a dash token is ignored for that
        ' point.
        For Each point In all_pointsarray.Values.ToList
            Err.Clear()
            Dim TMPSTRING = UCase(point.rawdescription)
            Dim STRINGTOSPLIT = Split(TMPSTRING, " ", , vbTextCompare)

            'this routine just gets all the unique codes

            For i = 0 To UBound(STRINGTOSPLIT)
                TMPSTRING = STRINGTOSPLIT(i)
                If Left(TMPSTRING, 1) = "-" Then
                    Exit For
                Else
                    joincode = checkifstring(TMPSTRING)
                    Dim findcode As Boolean = False
                    ' Linear search over the groups found so far; indexofcode starts at -1, so for
                    ' the first token the loop does not run and a new group is created.
                    For j = 0 To indexofcode

                        If joincode <> pointnumbers(j).RAWCODE Then
                        Else
                            Dim array_of_points() As Long = pointnumbers(j).ARRAYOFSURVEYPOINTS
                            Dim arrayupper As Integer = UBound(array_of_points) + 1
                            ReDim Preserve array_of_points(arrayupper)
                            array_of_points(arrayupper) = point.Number
                            pointnumbers(j).ARRAYOFSURVEYPOINTS = array_of_points
                            findcode = True
                            Exit For
                        End If
                    Next
                    ' A new group is only created when checkifstring has left isstring True and no
                    ' group matched; other tokens are dropped. Removing curcodeonly leaves the
                    ' suffix, which goes into rawlist unless it is already there, e.g. "KB03" with
                    ' curcodeonly "KB" records "03".
                    If isstring = True And findcode = False Then
                        Dim testifstring = Replace(joincode, curcodeonly, "", , , vbTextCompare)
                        If indexofcode > -1 Then
                            indexofcode = indexofcode + 1
                            Dim dontaddifduplicate = False
                            For k As Long = 0 To UBound(rawlist)
                                If rawlist(k) <> testifstring Then
                                Else
                                    dontaddifduplicate = True
                                    Exit For
                                End If
                            Next
                            If dontaddifduplicate = False Then
                                Dim rawlistupper As Long = UBound(rawlist)
                                ReDim Preserve rawlist(rawlistupper + 1)
                                rawlist(rawlistupper + 1) = testifstring
                            End If
                        Else
                            ' The first group starts rawlist over, so suffixes from an earlier run
                            ' do not carry into this one.
                            indexofcode = 0
                            ReDim rawlist(0)
                            rawlist(0) = testifstring
                        End If

                        ' ReDim Preserve keeps the earlier groups; the new group's point array is
                        ' then sized to one slot holding the current point.
                        ReDim Preserve listofcodes(indexofcode)
                        ReDim Preserve pointnumbers(indexofcode)
                        ReDim pointnumbers(indexofcode).ARRAYOFSURVEYPOINTS(0)
                        listofcodes(indexofcode) = joincode
                        pointnumbers(indexofcode).ARRAYOFSURVEYPOINTS(0) = point.Number
                        pointnumbers(indexofcode).RAWCODE = joincode
                    End If
                End If
            Next

        Next
        For counter = 0 To indexofcode
            Dim sortedarray() As Long = pointnumbers(counter).ARRAYOFSURVEYPOINTS
            Dim sortedlist() As Long = sort_array_NUMBERS(sortedarray)
            For k As Long = 0 To UBound(sortedlist)
                Debug.Print(sortedlist(k))
            Next
            joincode = pointnumbers(counter).RAWCODE
            stripcodeonly(joincode)
            App.ActiveDocument.Utility.Prompt("Processing " & joincode & vbCrLf)
            ' UBound above 1 means at least three points, so groups of one or two points are never
            ' split.
            If UBound(sortedlist) > 1 Then
                Dim oldpoint As surveypoint
                oldpoint = all_pointsarray(sortedlist(0))
                Dim lastline As Integer = 0
                Dim lastX As Double = oldpoint.Easting
                Dim lastY As Double = oldpoint.Northing
                For j = 1 To UBound(sortedlist)
                    newaecpoint = all_pointsarray(sortedlist(j))
                    If newaecpoint.Number = 11275 Then
                        Debug.Print("")
                    End If

                    Dim thisx As Double = newaecpoint.Easting
                    Dim ThisY As Double = newaecpoint.Northing

                    ' Each step is measured from the point before it in sorted order. Example with
                    ' a limit of 40: points at (0,0), (30,0), (75,0) give steps of 30 and 45, so
                    ' the third point and all later points in the group get a new code.
                    If Math.Sqrt((thisx - lastX) ^ 2 + (ThisY - lastY) ^ 2) > maximumdistance Then
                        ' Looks for the first suffix from 1000 up that no rawlist entry equals by
                        ' Val, then records it in rawlist so the next split skips it; Format(1000,
                        ' "00") gives "1000", since the pattern only pads values below 10.
                        Dim counter2 As Integer = 1000
                        Dim continue1 As String
                        Do
                            Dim findcode As Boolean = False
                            Dim k As Long = 0
                            For k = 0 To UBound(rawlist)
                                If Val(rawlist(k)) = counter2 Then
                                    findcode = True
                                    Exit For
                                End If
                            Next
                            If findcode = False Then
                                continue1 = curcodeonly & Format(counter2, "00")
                                Dim rawlistupper As Long = UBound(rawlist)
                                ReDim Preserve rawlist(rawlistupper + 1)
                                rawlist(rawlistupper + 1) = Format(counter2, "00")
                                Exit Do
                            End If
                            counter2 = counter2 + 1
                        Loop Until counter2 > 1000000
                        lastline = j
                        ' Every point from the break to the end of the sorted group has its token
                        ' renamed and is saved; joincode then moves to the new code, so a second
                        ' gap in the same group renames from the new code rather than the
                        ' original.
                        For k = j To UBound(sortedlist)
                            newaecpoint = all_pointsarray(sortedlist(k))
                            newaecpoint.rawdescription = replacecodetoken(newaecpoint.rawdescription, joincode, continue1)
                            UPDATEPOINT(newaecpoint)
                        Next
                        joincode = continue1
                    End If

                    ' The last position moves on at every point, whether or not a break happened,
                    ' so breaks always compare neighbouring points.
                    lastX = thisx
                    lastY = ThisY
                Next
            End If
        Next
        ' After renumbering, splitting is switched off and RESUME_JOINALL redraws every string
        ' from the rewritten descriptions.
        ReDim listofcodes(0)

        'this is the real part where we start creating polylines
        checkmaxdistance = False
        surfaceprogramme = "joinall"
        RESUME_JOINALL()
        Exit Sub
DEFAULT_ERROR_HANDLER2:
        If stringer_debugging = True Then
            MsgBox("The programme has errored out")
        End If
    End Sub
    ''' <summary>
    ''' Splits one code: takes the code from a picked point or a typed entry, collects its points,
    ''' counts the steps between consecutive points in six bands (under 5, 5 to 10, 10 to 20, 20 to
    ''' 30, 30 to 40, 40 and over), shows the counts in form_splitdistance and then runs
    ''' breakondistance with maximumdistance as it stands after the dialog closes.
    ''' </summary>
    Sub checkmaxdistancecode()
        checkmaxdistance = True
        aecpoint = SELECTPT()
        If curpointnumber = Nothing Then
            joincode = App.ActiveDocument.Utility.GetString(0, "Enter Code to Scan for : ")
        Else
            Dim pointcode As String = UCase(aecpoint.rawdescription)
            joincode = checkifstring(pointcode)
        End If
        ' Return value is discarded; the call is repeated on the final joincode before
        ' getrelevantpoints reads isstring.
        checkifstring(joincode)
        Call getrelevantpoints()
        Dim ET, NT As Object
        THECODETOSCANFOR = curcodeonly
        ' ET and NT hold the previous point, so each distance is a single step along the sorted
        ' list; a step of 12, for example, lands in LD(2).
        ET = pline_list_of_pts(0).Easting
        NT = pline_list_of_pts(0).Northing
        Dim LD(5) As Integer
        For i = 1 To UBound(pline_list_of_pts)
            Dim E, N As Object
            E = pline_list_of_pts(i).Easting
            N = pline_list_of_pts(i).Northing
            Dim distance As Double = Math.Sqrt((E - ET) ^ 2 + (N - NT) ^ 2)
            If distance < 5 Then
                LD(0) = LD(0) + 1
            ElseIf distance < 10 Then
                LD(1) = LD(1) + 1
            ElseIf distance < 20 Then
                LD(2) = LD(2) + 1
            ElseIf distance < 30 Then
                LD(3) = LD(3) + 1
            ElseIf distance < 40 Then
                LD(4) = LD(4) + 1
            Else
                LD(5) = LD(5) + 1
            End If

            ET = E
            NT = N
        Next

        Dim TMPSTRING As String = "Metres"

        Dim forms_splitdistance As New form_splitdistance
        ' The MEASUREMENT system variable is 0 for imperial drawings, so the option and label
        ' texts switch from metres to feet.
        If App.ActiveDocument.GetVariable("measurement") = 0 Then
            TMPSTRING = "Feet"
            With forms_splitdistance
                .OptionButton1.Text = "Use 5 " & TMPSTRING
                .OptionButton2.Text = "Use 10 " & TMPSTRING
                .OptionButton3.Text = "Use 20 " & TMPSTRING
                .OptionButton4.Text = "Use 30 " & TMPSTRING
                .OptionButton5.Text = "Use 40 " & TMPSTRING
                .OptionButton6.Text = "Use 50 " & TMPSTRING
                .Label1.Text = Replace(.Label1.Text, "metres", "Feet", , , vbTextCompare)
                .Label3.Text = Replace(.Label3.Text, "metres", "Feet", , , vbTextCompare)
                .Label5.Text = Replace(.Label5.Text, "metres", "Feet", , , vbTextCompare)
                .Label7.Text = Replace(.Label7.Text, "metres", "Feet", , , vbTextCompare)
                .Label9.Text = Replace(.Label9.Text, "metres", "Feet", , , vbTextCompare)
                .Label11.Text = Replace(.Label11.Text, "metres", "Feet", , , vbTextCompare)
            End With
        End If

        With forms_splitdistance
            .Lablessthan5.Text = LD(0)
            .lab5to10.Text = LD(1)
            .Lab10to20.Text = LD(2)
            .Lab20to30.Text = LD(3)
            .Lab30to40.Text = LD(4)
            .Labmorethan40.Text = LD(5)
        End With
        ' Reset to one slot so breakondistance can write the original code into slot 0 and append
        ' new codes after it.
        ReDim splitcodes(0)
        Bricscad.ApplicationServices.Application.ShowModalDialog(forms_splitdistance)
        breakondistance()
        checkmaxdistance = False
    End Sub

    ''' <summary>
    ''' Fills pline_list_of_pts with the points whose description holds a token matching joincode,
    ''' each token first cut at a "." found after its first character (e.g. "KB03.5" becomes
    ''' "KB03"). For a non-string code a token also matches when joincode is followed by a digit
    ''' (ASCII 48 to 57). A point is added once per matching token, and an error jumps to NextInt,
    ''' ending the scan with what was collected.
    ''' </summary>
    Private Sub getrelevantpoints() 'used for finding rel points for breakondistance

        Dim linelen As Object
        linelen = Len(joincode)
        Dim inc As Object
        inc = -1
        ' One empty slot is kept so UBound is 0 when nothing matches; the list is only sorted when
        ' it holds two or more entries.
        ReDim pline_list_of_pts(0)

        For Each point In all_pointsarray.Values.ToList
            Dim tempdescription As Object
            On Error GoTo NextInt
            tempdescription = Split(point.rawdescription, " ", , vbTextCompare)
            Dim i As Integer
            For i = 0 To UBound(tempdescription)
                If InStr(tempdescription(i), ".", vbTextCompare) > 1 Then tempdescription(i) = Mid(tempdescription(i), 1, _
                InStr(tempdescription(i), ".", vbTextCompare) - 1)

                If Not isstring Then
                    If Len(tempdescription(i)) > linelen Then
                        Dim TMPSTRING As Object
                        Dim Execute As Object
                        TMPSTRING = Left(tempdescription(i), linelen)
                        If TMPSTRING = joincode Then
                            Execute = Asc(Mid(tempdescription(i), linelen + 1, 1))
                            If 48 <= Execute And Execute <= 57 Then
                                inc = inc + 1
                                ReDim Preserve pline_list_of_pts(inc)
                                pline_list_of_pts(inc) = point
                            End If
                        End If
                    ElseIf tempdescription(i) = joincode Then
                        inc = inc + 1
                        ReDim Preserve pline_list_of_pts(inc)
                        pline_list_of_pts(inc) = point
                    End If
                Else
                    If tempdescription(i) = joincode Then
                        inc = inc + 1
                        ReDim Preserve pline_list_of_pts(inc)
                        pline_list_of_pts(inc) = point
                    End If
                End If

            Next
        Next

        If UBound(pline_list_of_pts) > 0 Then

            sortlistofpoints(pline_list_of_pts)

        End If
NextInt:
    End Sub
    ''' <summary>
    ''' Each space-separated token that begins with oldcode and either ends there or continues with
    ''' "." or "," gets that prefix replaced, keeping the rest. Example with oldcode "KB" and
    ''' newcode "KB07": "KB.2" becomes "KB07.2", while "KB5" is left alone because its tail is "5".
    ''' The prefix test is case-insensitive under Option Compare Text.
    ''' </summary>
    Public Function replacecodetoken(ByVal description As String, ByVal oldcode As String, ByVal newcode As String) As String
        Dim tokens() As String = Split(description, " ")
        For t As Integer = 0 To UBound(tokens)
            Dim tail As String = Mid(tokens(t), Len(oldcode) + 1, 1)
            If Left(tokens(t), Len(oldcode)) = oldcode And (tail = "" Or tail = "." Or tail = ",") Then
                tokens(t) = newcode & Mid(tokens(t), Len(oldcode) + 1)
            End If
        Next
        Return Join(tokens, " ")
    End Function
    ''' <summary>
    ''' Starts a full rebuild: marks the programme as joinall, calls getsurfacename(1), then redraws
    ''' every code.
    ''' </summary>
    Public Sub joinall()
        surfaceprogramme = "joinall"
        getsurfacename(1)
        RESUME_JOINALL()
    End Sub
    ''' <summary>
    ''' Rebuilds every string: existing strings are deleted with deleteallstringer, the points
    ''' reloaded, the points grouped by code the same way as in checkmaxdistanceall, and each group
    ''' of two or more points sorted and drawn before exporttofile(False). Errors during the
    ''' deletion and reload are passed over by Resume Next.
    ''' </summary>
    Public Sub RESUME_JOINALL()

        counter = -1
        joinallrunning = True
        ReDim joinalldata(0)
        On Error Resume Next
        Err.Clear()
        deleteallstringer()
        checkmaxdistance = False
        get_all_blockpts()
        On Error GoTo DEFAULT_ERROR_HANDLER
        'get a list of codes first
        Dim listofcodes(0) As String
        Dim indexofcode As Long = -1

        For Each aecpoint In all_pointsarray.Values.ToList
            Dim TMPSTRING = UCase(aecpoint.rawdescription)
            Dim STRINGTOSPLIT = Split(TMPSTRING, " ", , vbTextCompare)
            counter = counter + 1

            'this routine just gets all the unique codes

            For i = 0 To UBound(STRINGTOSPLIT)
                TMPSTRING = STRINGTOSPLIT(i)
                If Left(TMPSTRING, 1) = "-" Then
                    Exit For
                Else
                    joincode = checkifstring(TMPSTRING)
                    Dim findcode As Boolean = False
                    For j = 0 To indexofcode
                        If joincode <> pointnumbers(j).RAWCODE Then
                        Else
                            Dim array_of_points() As Long = pointnumbers(j).ARRAYOFSURVEYPOINTS
                            Dim arrayupper As Integer = UBound(array_of_points) + 1
                            ReDim Preserve array_of_points(arrayupper)
                            array_of_points(arrayupper) = aecpoint.Number
                            pointnumbers(j).ARRAYOFSURVEYPOINTS = array_of_points
                            findcode = True
                            Exit For
                        End If
                    Next
                    If isstring = True And findcode = False Then
                        Dim testifstring = Replace(joincode, curcodeonly, "", , , vbTextCompare)
                        If indexofcode > -1 Then
                            indexofcode = indexofcode + 1
                            Dim dontaddifduplicate = False
                            For k As Long = 0 To UBound(rawlist)
                                If rawlist(k) <> testifstring Then
                                Else
                                    dontaddifduplicate = True
                                    Exit For
                                End If
                            Next
                            If dontaddifduplicate = False Then
                                Dim rawlistupper As Long = UBound(rawlist)
                                ReDim Preserve rawlist(rawlistupper + 1)
                                rawlist(rawlistupper + 1) = testifstring
                            End If
                        Else
                            indexofcode = 0
                            ReDim rawlist(0)
                            rawlist(0) = testifstring
                        End If
                        ReDim Preserve listofcodes(indexofcode)
                        ReDim Preserve pointnumbers(indexofcode)
                        ReDim pointnumbers(indexofcode).ARRAYOFSURVEYPOINTS(0)
                        listofcodes(indexofcode) = joincode
                        pointnumbers(indexofcode).ARRAYOFSURVEYPOINTS(0) = aecpoint.Number
                        pointnumbers(indexofcode).RAWCODE = joincode
                    End If
                End If
            Next

        Next
        ' Each group's point numbers are turned back into point records, and joincode is
        ' recomputed from the group's code so the module fields match this group when
        ' createpolyline is called.
        For i = 0 To indexofcode
            ReDim pline_list_of_pts(UBound(pointnumbers(i).ARRAYOFSURVEYPOINTS))
            For k As Long = 0 To UBound(pointnumbers(i).ARRAYOFSURVEYPOINTS)
                pline_list_of_pts(k) = all_pointsarray(pointnumbers(i).ARRAYOFSURVEYPOINTS(k))
            Next
            joincode = checkifstring(pointnumbers(i).RAWCODE)
            If UBound(pline_list_of_pts) > 0 Then
                Call sortlistofpoints(pline_list_of_pts)
                createpolyline()
            End If
        Next
        exporttofile(False)
        Exit Sub
DEFAULT_ERROR_HANDLER:
        If stringer_debugging = True Then
            MsgBox("The programme has errored out")
        End If
        On Error GoTo 0
    End Sub
    ''' <summary>
    ''' Picks a point and joins every point sharing its code, with distance splitting off; a
    ''' non-string code ends the command. Resume Next means a failed pick carries on with whatever
    ''' aecpoint then holds.
    ''' </summary>
    Public Sub joinbycodeheader()
        On Error Resume Next
        aecpoint = SELECTPT()
        checkmaxdistance = False
        Dim TMPSTRING As String = UCase(aecpoint.rawdescription)
        joincode = checkifstring(TMPSTRING)
        If isstring = False Then Exit Sub
        ReDim splitcodes(0)
        splitcodes(0) = joincode
        joinbycode()
        exporttofile(False)
    End Sub
    ''' <summary>
    ''' Draws one code: reloads points when the dictionary is missing or empty, deletes the code's
    ''' existing strings, and collects points having a token equal to joincode once cut at the first
    ''' "." or ",". Unlike getrelevantpoints there is no digit-suffix match.
    ''' </summary>
    Public Sub joinbycode()
        On Error Resume Next
        If all_pointsarray Is Nothing Then get_all_blockpts()
        If all_pointsarray Is Nothing Then Exit Sub
        If all_pointsarray.Keys.Count = 0 Then get_all_blockpts()
        On Error GoTo NEXTINT
        ReDim pline_list_of_pts(0)
        Dim inc As Integer = -1
        joincode = checkifstring(joincode)
        Dim linelen As Integer
        THECODETOSCANFOR = curcodeonly
        linelen = Len(joincode)
        DELETESTRINGS(joincode)
        For Each point In all_pointsarray.Values.ToList
            Dim tempdescription As Object
            On Error GoTo NEXTINT
            tempdescription = Split(point.rawdescription, " ", , vbTextCompare)
            For i = 0 To UBound(tempdescription)
                If InStr(tempdescription(i), ".", vbTextCompare) > 1 Then _
                tempdescription(i) = Mid(tempdescription(i), 1, _
                InStr(tempdescription(i), ".", vbTextCompare) - 1)
                If InStr(tempdescription(i), ",", vbTextCompare) > 1 Then _
                tempdescription(i) = Mid(tempdescription(i), 1, _
                InStr(tempdescription(i), ",", vbTextCompare) - 1)
                If tempdescription(i) = joincode Then
                    inc = inc + 1
                    ReDim Preserve pline_list_of_pts(inc)
                    pline_list_of_pts(inc) = point
                End If
            Next
        Next

        ' At least two points are needed for a line; with splitting on and a distance of 1 or more
        ' the points go to breakondistance instead of being drawn here.
        If UBound(pline_list_of_pts) > 0 Then
            sortlistofpoints(pline_list_of_pts)
            If maximumdistance < 1 Then checkmaxdistance = False
            If checkmaxdistance = True Then
                breakondistance()
                Exit Sub
            End If

            createpolyline()
        End If
        Exit Sub
NEXTINT:
    End Sub
    ''' <summary>
    ''' Walks pline_list_of_pts in its sorted order and starts a new code at each step longer than
    ''' maximumdistance. The new suffix is the first j from 1 whose value no rawlist entry equals by
    ''' Val, so a rawlist of "01" and "02" gives "03" after THECODETOSCANFOR. Callers must already
    ''' have sized splitcodes, since slot 0 is written straight away.
    ''' </summary>
    Sub breakondistance()


        Dim inc As Integer = 0
        Dim Easting, Northing As Double
        Dim k As Integer
        Dim E, NT As Double

        splitcodes(0) = joincode
        Dim newid As String = scanforunique(joincode)

        E = pline_list_of_pts(0).Easting
        NT = pline_list_of_pts(0).Northing
        Dim canexit As Boolean, i As Integer, j As Integer, breakupat As Integer
        For i = 1 To UBound(pline_list_of_pts)
            Easting = pline_list_of_pts(i).Easting
            Northing = pline_list_of_pts(i).Northing
            If Math.Sqrt((Easting - E) ^ 2 + (Northing - NT) ^ 2) > maximumdistance Then
                inc = inc + 1

                'a new code needs to be created

                For j = 1 To 100000

                    canexit = False

                    For k = 0 To UBound(rawlist)
                        If Val(rawlist(k)) = j Then
                            canexit = True
                            Exit For
                        End If
                    Next
                    If Not canexit Then
                        newid = THECODETOSCANFOR & Format(j, "00")
                        k = UBound(rawlist)
                        ReDim Preserve rawlist(k + 1)
                        rawlist(k + 1) = Format(j, "00")
                        Exit For
                    End If
                Next j

                ' The breaking point and all later points are renamed both in their saved
                ' descriptions and in the array, so a second gap further on finds them under the
                ' new code.
                For k = i To UBound(pline_list_of_pts)
                    breakupat = i
                    newaecpoint = pline_list_of_pts(k)
                    newaecpoint.rawdescription = replacecodetoken(newaecpoint.rawdescription, joincode, newid)
                    UPDATEPOINT(newaecpoint)
                    pline_list_of_pts(k) = newaecpoint
                Next

                ReDim Preserve splitcodes(UBound(splitcodes) + 1)
                splitcodes(UBound(splitcodes)) = newid
                joincode = newid
            End If
            E = Easting
            NT = Northing
        Next i
        ' Splitting is switched off before the redraw so each joinbycode call below draws its code
        ' instead of passing it back here.
        checkmaxdistance = False
        If inc > 0 Then
            ' The count includes the original string, e.g. two gaps give three strings.
            MsgBox("There were " & Format(inc + 1, "") & " new Strings Created")

            For i = 0 To UBound(splitcodes)
                joincode = splitcodes(i)
                joinbycode()
            Next
            exporttofile(False)
        Else
            MsgBox("There were NO new Strings Created")
        End If

    End Sub
    ''' <summary>
    ''' Merges pairs of strings: the user picks the end point of the first string, then the start
    ''' point of the second, and every point of the second code is renamed to the first code and
    ''' saved. Both parts are ordered so the picked end and start meet in the middle, the second
    ''' code's strings are deleted and the combined list is drawn; the loop repeats until a pick
    ''' returns point number 0.
    ''' </summary>
    Sub joincodes()
        If jcs_beenhere = False Then
            MsgBox("Select the End of the first Breakline, then the start of the 2nd breakline" & vbCr & "       Select Point on String with lower point numbers first")
            jcs_beenhere = True
        Else
            App.ActiveDocument.Utility.Prompt("Select the End of the first Breakline, then the start of the 2nd breakline: Select Point on String with lower point numbers first" & vbCrLf)
        End If
        aecpoint = SELECTPT()
        Dim i, k, j, m, o As Integer
        Dim needstodo1 As Object
        Dim arraytobrealine() As surveypoint
        Dim sortarray() As surveypoint


        ' Keys are copied into an ArrayList and sorted so points are scanned in ascending number
        ' order regardless of the dictionary's own order.
        Dim allkeys As New ArrayList
        Dim thiskey As Long

        For Each thiskey In all_pointsarray.Keys

            allkeys.Add(thiskey)
        Next
        allkeys.Sort()


        Dim searchstring As String
        Do Until aecpoint.Number = 0
            joincode = checkifstring(aecpoint.rawdescription)
            ' Only string codes, as flagged by isstring after checkifstring, can be merged;
            ' anything else ends the command.
            If Not isstring Then Exit Sub ' can only fix strings this way

            i = aecpoint.Number
            aecpoint = SELECTPT()
            If aecpoint.Number = 0 Then

                Exit Sub
            End If
            searchstring = checkifstring(aecpoint.rawdescription)

            If Not isstring Then Exit Sub


            j = aecpoint.Number
            needstodo1 = Len(joincode)
            ReDim pline_list_of_pts(0)

            m = -1
            k = -1

            For Each thiskey In allkeys

                point = all_pointsarray.Item(thiskey)

                Dim tempdescription As Object
                tempdescription = Split(point.rawdescription, " ", , vbTextCompare)
                For o = 0 To UBound(tempdescription)
                    If InStr(tempdescription(o), ".", vbTextCompare) > 1 Then tempdescription(o) = Mid(tempdescription(o), 1, _
        InStr(tempdescription(o), ".", _
        vbTextCompare) - 1)
                    If tempdescription(o) = joincode Then
                        m = m + 1
                        ReDim Preserve pline_list_of_pts(m)
                        pline_list_of_pts(m) = point
                    End If
                    If tempdescription(o) = searchstring Then

                        k = k + 1
                        ReDim Preserve arraytobrealine(k)
                        ' The point is renamed and saved as soon as its first matching token is
                        ' found, and Exit For stops the token scan for that point there.
                        point.rawdescription = replacecodetoken(point.rawdescription, searchstring, joincode)

                        UPDATEPOINT(point)
                        arraytobrealine(k) = point
                        Exit For
                    End If
                Next
            Next

            sortlistofpoints(pline_list_of_pts)
            sortlistofpoints(arraytobrealine)

            m = -1

            ' Sized to hold both lists: with 4 and 3 points the upper bound is 3 + 2 + 1 = 6,
            ' giving seven slots.
            ReDim sortarray(UBound(pline_list_of_pts) + UBound(arraytobrealine) + 1)

            ' When the picked end point i sorts first, the first string is copied in reverse so i
            ' becomes its last point.
            If pline_list_of_pts(0).Number <> i Then

                For k = 0 To UBound(pline_list_of_pts)
                    sortarray(k) = pline_list_of_pts(k)
                Next
            Else

                For k = UBound(pline_list_of_pts) To 0 Step -1
                    m = m + 1
                    sortarray(m) = pline_list_of_pts(k)
                Next
            End If
            ' m is set to the last index of the first part so the second part is appended right
            ' after it, whichever way the first part was copied.
            m = UBound(pline_list_of_pts)

            ' When the picked start point j sorts first the second string is appended in order;
            ' otherwise it is reversed so j comes right after the first part.
            If arraytobrealine(0).Number = j Then

                For k = 0 To UBound(arraytobrealine)
                    m = m + 1
                    sortarray(m) = arraytobrealine(k)
                Next
            Else

                For k = UBound(arraytobrealine) To 0 Step -1
                    m = m + 1
                    sortarray(m) = arraytobrealine(k)
                Next
            End If

            ' The second code's old strings are removed before the merged line is drawn under the
            ' first code.
            DELETESTRINGS(searchstring)
            joincode = checkifstring(joincode)
            If UBound(sortarray) > 0 Then
                sort_aecpoints(sortarray)
                pline_list_of_pts = sortarray
                createpolyline()
            End If

            aecpoint = SELECTPT()
        Loop
        exporttofile(False)
    End Sub
End Module

' Lets the user pick a polyline drawn through survey point blocks and matches its vertices to
' points, then either rewrites those points' codes (polycode), collects them in vertex order and
' joins them by code (polyorder), or removes repeated vertices (fixpoly). getpointsinbox is the
' shared step: it reads the polyline held in acadpoly into polycoords, sets the vertex stride
' numvertices and rebuilds pointsarray, so callers set acadpoly first. Changes go back out through
' UPDATEPOINT, joinbycode and exporttofile(0). Option Compare Text makes the string equality tests
' and InStr calls here case-insensitive.
Option Compare Text
Imports Bricscad
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Bricscad.Runtime
Imports BricscadDb
Imports Teigha.Geometry
Imports ArdLibrary

Module Mod_polycode
    Private acadpoly As BricscadDb.AcadEntity
    Private testpoly As AcadPolyline
    ''' <summary>
    ''' polycoords holds the flat coordinate array of the last polyline read; vertex k starts at
    ''' index k * numvertices.
    ''' </summary>
    Private LASTPOLY, polycoords

    Private highlightline As BricscadDb.AcadLine
    Private highlightcolor As Integer
    Private basepnt
    ''' <summary>
    ''' numvertices is the stride between vertices in polycoords: 2 for lightweight polylines (x,y),
    ''' 3 for 2D and 3D polylines (x,y,z); fixpoly reuses it as a write offset.
    ''' </summary>
    Private numdimsS As Integer, numvertices As Integer
    Private localpoint As SA_POINTS.surveypoint
    Public surfaceprogramme As String
    Private vtcs() As vertices
    Public ptorder() As ptordertype

    Public Structure ptordertype
        Dim vtxnum As Integer
        Dim number As Integer
        Dim coordinate_point As Module_import_as_text_base.coordinate_data
        Dim ptdimension As Double
    End Structure

    Public Structure vertices
        Dim x As Double
        Dim y As Double
        Dim z As Double
        Dim C As String
    End Structure

    ''' <summary>
    ''' Filled by polyorder with matched points in the order their vertices appear along the
    ''' polyline.
    ''' </summary>
    Public tempptlist() As SA_POINTS.surveypoint

    ''' <summary>
    ''' Coordinates come from the module's acadpoly, while the bounding box comes from pickedpoly,
    ''' so both must be the same entity; every caller passes acadpoly.
    ''' </summary>
    Sub getpointsinbox(ByRef pickedpoly As AcadEntity)
        'First fetch the extents of the polyline
        Dim LL, UR, index
        Dim selset(1) As Short
        Dim selsetdata(1) As Object
        Dim vtcs() As Double

        pickedpoly.GetBoundingBox(LL, UR)
        ' The four box corners form a closed rectangle at z = 0 (lower-left, upper-left,
        ' upper-right, lower-right) used as the crossing polygon for the selection.
        Dim selpoints(11) As Double
        selpoints(0) = LL(0)
        selpoints(1) = LL(1)
        selpoints(2) = 0.0
        selpoints(3) = LL(0)
        selpoints(4) = UR(1)
        selpoints(5) = 0.0
        selpoints(6) = UR(0)
        selpoints(7) = UR(1)
        selpoints(8) = 0.0
        selpoints(9) = UR(0)
        selpoints(10) = LL(1)
        selpoints(11) = 0.0
        'Then look for any point blocks in that extent
        App.ActiveDocument.Application.ZoomWindow(LL, UR)
        numdimsS = 2
        numvertices = 2
        'test whether 2D or 3D

        If UCase(acadpoly.ObjectName) = "ACDBPOLYLINE" Then

            polycoords = acadpoly.coordinates
            ' Widens x,y pairs to x,y,z slots: 4 vertices give UBound 7, so vtcs runs 0..11 and
            ' pair index 0,2,4,6 lands at 0,3,6,9, leaving z as 0.
            ReDim vtcs(0 To (((UBound(polycoords) + 1) * 1.5) - 1))
            For index = 0 To UBound(polycoords) Step 2
                vtcs(index * 1.5) = polycoords(index)
                vtcs(index * 1.5 + 1) = polycoords(index + 1)
            Next index
            Debug.Print(UBound(polycoords))
        Else
            If UCase(acadpoly.ObjectName) = "ACDB2DPOLYLINE" Then
                numdimsS = 3
                numvertices = 3
                polycoords = acadpoly.coordinates
                ' 2D and 3D polylines already give x,y,z triples, so they are copied one for one.
                ReDim vtcs(0 To (UBound(polycoords)))
                For index = 0 To UBound(polycoords) Step 1
                    vtcs(index) = polycoords(index)
                Next index
                Debug.Print(UBound(polycoords))
            Else
                If UCase(acadpoly.ObjectName) = "ACDB3DPOLYLINE" Then
                    numdimsS = 3
                    numvertices = 3
                    polycoords = acadpoly.coordinates
                    ReDim vtcs(0 To (UBound(polycoords)))
                    For index = 0 To UBound(polycoords) Step 1
                        vtcs(index) = polycoords(index)
                    Next index
                    Debug.Print(UBound(polycoords))
                Else
                    MsgBox("Not a Polyline")
                    Exit Sub
                End If
            End If
        End If

        ' DXF filter pairs: group 0 = "INSERT" limits the selection to block references, group 2 =
        ' "surveypoint*" to block names starting with surveypoint.
        selset(0) = 0
        selset(0) = 0
        selsetdata(0) = "INSERT"
        selset(1) = 2
        selsetdata(1) = "surveypoint*"
        ' Resume Next lets the lookup of a missing "SSET" fail quietly; an existing set is deleted
        ' so the Add that follows does not fail on a duplicate name.
        On Error Resume Next
        app_select = App.ActiveDocument.SelectionSets.Item("SSET")
        If Err.Number = 0 Then
            App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        End If

        app_select = App.ActiveDocument.SelectionSets.Add("SSET")

        app_select.SelectByPolygon(AcSelect.acSelectionSetCrossingPolygon, selpoints, selset, selsetdata)

        App.ActiveDocument.Application.ZoomPrevious()
        ' Rebuilt on every call, so it only ever holds matches for the current polyline.
        pointsarray = New ArrayList
        Dim mycounter As Integer = -1

        Dim smallestdist As Double
        Dim tempdist As Double
        Dim index1, index2, index3

        ' For each vertex the nearest selected block is found by plane distance; the search stops
        ' early under 0.00001 and a match counts only within 0.1, e.g. vertex (100,200) with a
        ' block at (100.03,200.04) is 0.05 away and kept, one at (100.3,200.4) is 0.5 away and
        ' skipped.
        For index = 0 To UBound(polycoords) Step numvertices

            smallestdist = 100000.0
            For index1 = 0 To app_select.Count - 1
                Dim objBr As AcadBlockReference = app_select.Item(index1)
                aecpoint = mod_blockpts.assigndata(objBr)
                index2 = aecpoint.Easting - polycoords(index)
                index3 = aecpoint.Northing - polycoords(index + 1)
                tempdist = Math.Sqrt(index2 * index2 + index3 * index3)
                If tempdist < smallestdist Then
                    smallestdist = tempdist
                    newaecpoint = aecpoint
                End If
                If smallestdist < 0.00001 Then Exit For
            Next index1
            If smallestdist <= 0.1 Then
                ' The point number is stored, and callers later use it as the key into
                ' all_pointsarray.
                pointsarray.Add(newaecpoint.Number)
            End If
        Next index
    End Sub

    Sub polycode()
        Dim codetofind
        Dim newcode As String
        Dim character As Integer
        Dim fm As fm_repcode

' A pick that is not a polyline loops back here to ask again.
get_line:
        ' Errors, such as a cancelled pick, are skipped; a pick that leaves acadpoly as Nothing
        ' ends the command.
        On Error Resume Next
        acadpoly = Nothing
        MsgBox("Select Point with code to use, then select the polyline of Points")

        aecpoint = SELECTPT()

        App.ActiveDocument.Utility.GetEntity(acadpoly, basepnt, "Select Polyline through points to change : ")
        If acadpoly Is Nothing Then
            Exit Sub
        End If

        Select Case UCase(acadpoly.ObjectName)
            Case "ACDBPOLYLINE", "ACDB2DPOLYLINE", "ACDB3DPOLYLINE"
            Case Else
                MsgBox("Not a Polyline")
                GoTo get_line
        End Select
        getpointsinbox(acadpoly)

        If pointsarray Is Nothing OrElse pointsarray.Count = 0 Then
            MsgBox("No Points Found. The Polyline may be defective (duplicate vertices or crossing)")
            Exit Sub
        End If
        Dim index
        ' The code to find is pointtextcode up to its first space or period, e.g. "FENCE.1 X"
        ' gives "FENCE".
        For character = 1 To Len(pointtextcode)
            If Mid(pointtextcode, character, 1) = " " Or Mid(pointtextcode, character, 1) = "." Then
                Exit For
            Else
                codetofind = codetofind & Mid(pointtextcode, character, 1)
            End If
        Next character

        ' The dialog opens with the first matched point's full description as the find text and
        ' the picked code as the replacement; after it closes, the edited boxes give the actual
        ' find and replace values.
        fm = New fm_repcode
        surfaceprogramme = "RESUME_POLYCODE"
        fm.tb_currentcode.Text = all_pointsarray.Item(CLng(pointsarray.Item(0))).Rawdescription
        fm.tb_pointdesc.Text = codetofind
        Bricscad.ApplicationServices.Application.ShowModalDialog(fm)
        codetofind = fm.tb_currentcode.Text
        newcode = fm.tb_pointdesc.Text
        fm.Close()
        FixAllocation = True
        ' Under Option Compare Text a change of letter case only counts as no change, and nothing
        ' is updated or exported.
        If codetofind <> newcode Then
            For index = 0 To pointsarray.Count - 1
                aecpoint = all_pointsarray.Item(CLng(pointsarray(index)))
                ' An empty find text replaces the whole description; if the find text occurs it is
                ' replaced in place, e.g. "KERB 12" with KERB to EDGE becomes "EDGE 12"; otherwise
                ' the whole description becomes the new code.
                If codetofind = "" Then
                    aecpoint.Rawdescription = newcode
                Else
                    If InStr(1, aecpoint.Rawdescription, CStr(codetofind)) > 0 Then
                        aecpoint.Rawdescription = Replace(Expression:=aecpoint.Rawdescription, Find:=codetofind, Replacement:=newcode)
                    Else
                        aecpoint.Rawdescription = newcode
                    End If
                End If
                UPDATEPOINT(aecpoint)
            Next index

            ' The first join uses whatever isstring and joincode held before; joincode is then
            ' worked out again from the new code, and a second join runs only when it differs from
            ' the old find text.
            Dim old_code = codetofind
            If isstring Then
                joinbycode()
            End If
            joincode = checkifstring(newcode)
            If isstring And joincode <> old_code Then
                joinbycode()
            End If

            exporttofile(0)
        End If

    End Sub

    ''' <summary>
    ''' Matches vertices against every point in all_pointsarray, not only the box selection, using a
    ''' tighter 0.01 tolerance, then joins the matched points once for each distinct code.
    ''' </summary>
    Sub polyorder()
        On Error Resume Next
        Dim xdist, ydist
        Dim distance As Double
        Dim smallestdist As Double
        Dim index3
        Dim i As Integer
        Dim bandleft() As String

        acadpoly = Nothing
        App.ActiveDocument.Utility.GetEntity(acadpoly, basepnt, "Select Polyline : ")
        If acadpoly Is Nothing Then
            Exit Sub
        End If
        ' Called here to fill polycoords and numvertices.
        getpointsinbox(acadpoly)

        Dim tempdist As Double
        Dim final_string() As String
        Dim index As Integer, index2 As Integer
        Dim codestring As String
        Dim num As Integer
        Dim record_found As Boolean

        Dim mycounter As Integer = -1
        For index = 0 To UBound(polycoords) Step numvertices
            ' A vertex within 0.0005 of the one before it counts as a duplicate and is skipped;
            ' the first vertex is always handled because its distance is forced to 1.
            If index > 0 Then
                xdist = polycoords(index - numvertices) - polycoords(index)
                ydist = polycoords(index - numvertices + 1) - polycoords(index + 1)
                distance = Math.Sqrt(xdist * xdist + ydist * ydist)
            Else
                distance = 1
            End If
            If distance > 0.0005 Then
                smallestdist = 1000000
                For Each Record In all_pointsarray.Values

                    aecpoint = Record
                    xdist = aecpoint.Easting - polycoords(index)
                    ydist = aecpoint.Northing - polycoords(index + 1)
                    tempdist = Math.Sqrt(xdist * xdist + ydist * ydist)

                    If tempdist < smallestdist Then
                        smallestdist = tempdist
                        num = index3
                        localpoint = aecpoint
                    End If
                    If smallestdist < 0.001 Then Exit For
                Next

                If smallestdist < 0.01 Then
                    'this means a point has been found
                    'first of all, locate the code
                    mycounter = mycounter + 1
                    ReDim Preserve tempptlist(mycounter)
                    tempptlist(mycounter) = localpoint
                    ' The code is the description up to its first space, cut at its first period,
                    ' e.g. "CL.2 EDGE" gives "CL".
                    final_string = Split(tempptlist(mycounter).Rawdescription, " ")
                    codestring = final_string(0)
                    If InStr(codestring, ".") > 0 Then codestring = Left(codestring, InStr(codestring, ".") - 1)

                    If UBound(bandleft) = -1 Then
                        ReDim bandleft(0)
                        bandleft(0) = codestring
                    End If

                    ' Each code is added to bandleft only once, compared without regard to case,
                    ' so each is joined a single time below.
                    record_found = False
                    For index2 = 0 To UBound(bandleft)
                        If bandleft(index2) = codestring Then
                            record_found = True
                            Exit For
                        End If
                    Next index2

                    If record_found = False Then
                        i = UBound(bandleft) + 1
                        ReDim Preserve bandleft(i)
                        bandleft(i) = codestring

                    End If

                End If
            End If
        Next index
        sort_aecpoints(tempptlist)
        checkmaxdistance = False
        ' joincode is set before each joinbycode call, one call for each distinct code found along
        ' the polyline.
        For index = 0 To UBound(bandleft)

            joincode = bandleft(index)
            joinbycode()
        Next index

        exporttofile(0)

    End Sub

    ''' <summary>
    ''' Bubble sort of ptorder by number, ascending; passes repeat until one makes no swap, and
    ''' equal numbers are never swapped, so ties keep their order. ptorder must be allocated first:
    ''' with numbers 3,1,2 the first pass gives 1,2,3 and the second ends the loop.
    ''' </summary>
    Sub sort_number()
        Dim switched As Boolean
        switched = True
        Do While switched = True
            switched = False
            For index As Integer = 0 To UBound(ptorder) - 1
                If ptorder(index).number > ptorder(index + 1).number Then
                    Dim temp1 As ptordertype = ptorder(index)
                    Dim temp2 As ptordertype = ptorder(index + 1)
                    ptorder(index + 1) = temp1
                    ptorder(index) = temp2
                    switched = True
                End If
            Next index
        Loop
    End Sub

    Sub fixpoly()
        acadpoly = Nothing
        On Error Resume Next
        App.ActiveDocument.Utility.GetEntity(acadpoly, basepnt, "Select Polyline : ")
        ' Error trapping covers only the pick; later errors are raised normally.
        On Error GoTo 0
        If acadpoly Is Nothing Then
            Exit Sub
        End If
        Dim response
        Dim index As Object, use_array As Boolean
        ' Starts sized for one x,y,z vertex; the lightweight case shrinks it to one x,y pair.
        Dim savex(2) As Double

        use_array = False

        ' numvertices now marks where the last kept vertex starts in savex, e.g. lightweight
        ' (0,0),(0,0),(5,0): the second vertex is dropped and sets use_array, the third goes to
        ' savex(2..3), giving 0,0,5,0.
        numvertices = 0
        Select Case UCase(acadpoly.ObjectName)
            Case "ACDBPOLYLINE"
                polycoords = acadpoly.coordinates
                ReDim savex(1)
                savex(0) = polycoords(0)
                savex(1) = polycoords(1)
                For index = 2 To UBound(polycoords) Step 2

                    ' A vertex is kept only when x or y differs from the vertex before it in
                    ' the original list.
                    If (polycoords(index) <> polycoords(index - 2) Or polycoords(index + 1) <> polycoords(index - 1)) Then
                        numvertices = numvertices + 2
                        ReDim Preserve savex(numvertices + 1)
                        savex(numvertices) = polycoords(index)
                        savex(numvertices + 1) = polycoords(index + 1)
                    Else
                        use_array = True
                    End If
                Next index
                Debug.Print(UBound(polycoords))

            Case "ACDB2DPOLYLINE", "ACDB3DPOLYLINE"
                polycoords = acadpoly.coordinates
                savex(0) = polycoords(0)
                savex(1) = polycoords(1)
                savex(2) = polycoords(2)
                ' Only x and y are compared; z is copied with each kept vertex.
                For index = 3 To UBound(polycoords) Step 3

                    If polycoords(index) <> polycoords(index - 3) Or polycoords(index + 1) <> polycoords(index - 2) Then
                        numvertices = numvertices + 3
                        ReDim Preserve savex(numvertices + 2)
                        savex(numvertices) = polycoords(index)
                        savex(numvertices + 1) = polycoords(index + 1)
                        savex(numvertices + 2) = polycoords(index + 2)
                    Else
                        use_array = True
                    End If
                Next index
                Debug.Print(UBound(polycoords))
            Case Else
                MsgBox("Not a Polyline")
                Exit Sub
        End Select
        ' The polyline is rewritten only when at least one vertex was dropped and the user
        ' confirms; polycoords is kept in step with the new coordinates.
        If use_array = True Then
            response = MsgBox("At least one duplicate vertice has been found in the polyline selected. Fix it?", vbYesNo, "Duplicate Vertices")
            If response = vbYes Then
                polycoords = savex
                acadpoly.coordinates = savex
            End If

        End If
    End Sub

End Module

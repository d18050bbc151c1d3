' Gathers module-level helpers for a BricsCAD add-in. They set up per-road chainage list files
' from a shared Generic folder, rebuild an existing lightweight polyline from an alignment's
' segments or IP points, and work out a polyline's centroid, surface levels and slope. They also
' map plot coordinates and handle small file-based settings and checks. Conversion runs from a
' handle to an ObjectId, then through a locked document and transaction into alignmentToPoly or
' alignmentFRAMEToPoly; both use newisdifferent with a running last point to skip duplicate
' vertices. Option Compare Text makes plain string comparisons and Select Case here
' case-insensitive.
Option Compare Text
Imports Bricscad.ApplicationServices
Imports Teigha.Colors
Imports Teigha.DatabaseServices
Imports Bricscad.EditorInput
Imports Teigha.Runtime
Imports Teigha.Geometry
Imports System.Math
Imports Bricscad.Runtime
Imports System.IO
Imports System.Collections.ObjectModel

Partial Public Module modStandardRoutines

    ''' <summary>
    ''' Seeds a road's folder with chainage list files only when its Standard.chmanage is absent, so
    ''' an existing road's files are never replaced.
    ''' </summary>
    Public Sub createstandardchainageList(roadname As String)
        Dim roadfolder As String = PBFixed(zdat.filePaths.datafolder) + "roads\" + roadname
        roadfolder = PBFixed(roadfolder)
        ' My.Computer.FileSystem.CreateDirectory does nothing if the folder already exists, so
        ' repeated calls are harmless.
        My.Computer.FileSystem.CreateDirectory(roadfolder)
        Dim path As String = PBFixed(roadfolder) + "Standard.chmanage"
        If PBFileExists(path) Then
            'File exists we dont need to do anything
        Else
            'we need to create all files and the standard key file

            Dim newfilenames As New List(Of String)

            Dim directory As String = PBFixed(zdat.filePaths.commonFolder) + "roads\Generic"

            Dim fList As ReadOnlyCollection(Of String) = Nothing
            Try
                ' Any GetFiles failure, such as a missing Generic folder, is swallowed and leaves
                ' fList as Nothing, so no templates are copied.
                fList = My.Computer.FileSystem.GetFiles(directory, FileIO.SearchOption.SearchAllSubDirectories, New String() {"*.chmanage"})
            Catch ex As Exception

            End Try

            Dim pth1 As String
            Dim nme As String
            Dim extn As String

            If fList IsNot Nothing Then
                For Each f As String In fList
                    ' breakFileName splits each path; only the name part is kept and later joined
                    ' with ".chmanage" to form the target name.
                    breakFileName(f, pth1, nme, extn)
                    newfilenames.Add(nme)
                Next
                Dim pth2 As String
                ' Files found in subfolders are copied flat into the road folder by name, so two
                ' same-named files in different subfolders map to one target, and CopyFile with
                ' overwrite False raises on the second.
                For i As Integer = 0 To fList.Count - 1
                    pth2 = roadfolder + newfilenames(i) + ".chmanage"
                    My.Computer.FileSystem.CopyFile(fList(i), pth2, False)
                Next
            End If

            ' If the Generic folder supplied its own Standard.chmanage, the copy stands; otherwise
            ' an empty "Standard" key list is created and saved at that path.
            If Not PBFileExists(path) Then
                Dim use As clsChainageKeyList1 = New clsChainageKeyList1("Standard", path, Nothing, "", Nothing, False)
                use.save("")

            End If

        End If
    End Sub

    ''' <summary>
    ''' Lists the name part of every *.chmanage under the common Generic folder, including
    ''' subfolders, the same set createstandardchainageList copies; it returns an empty list if the
    ''' search fails.
    ''' </summary>
    Public Function commonChainageList() As List(Of String)

        commonChainageList = New List(Of String)

        Dim directory As String = PBFixed(zdat.filePaths.commonFolder) + "roads\Generic"

        Dim fList As ReadOnlyCollection(Of String) = Nothing
        Try
            fList = My.Computer.FileSystem.GetFiles(directory, FileIO.SearchOption.SearchAllSubDirectories, New String() {"*.chmanage"})
        Catch ex As Exception

        End Try

        Dim pth1 As String
        Dim nme As String
        Dim extn As String

        If fList IsNot Nothing Then
            For Each f As String In fList
                breakFileName(f, pth1, nme, extn)
                commonChainageList.Add(nme)
            Next

        End If

    End Function
    ''' <summary>
    ''' Returns True, after showing a message box, only when the command list file exists and no
    ''' line matches the name; a missing file or a matching line returns False.
    ''' </summary>
    Public Function checkCommand(ByVal commandname As String) As Boolean
        Dim path As String = "C:\temp\commandlist.txt"
        If Not PBFileExists(path) Then
            Return False
        End If

        Dim s() As String = File.ReadAllLines(path)
        commandname = UCase(commandname)
        Dim mxg As String

        For Each cr As String In s
            ' Each line is trimmed and upper-cased before comparing, so spacing and case in the
            ' file don't matter.
            If Trim(UCase(cr)) = commandname Then Return False
        Next

        mxg = "The selected command is not available in this version of CSD"
        MsgBox(mxg, MsgBoxStyle.OkOnly, "Civil Site Design")
        Return True

    End Function

    ''' <summary>
    ''' Maps a real-world X into plot units: shift plus distance from the offset divided by the
    ''' scale. For example, XValue 150, offset 100, hScale 10 and shift 2 gives 2 + 50/10 = 7. yp
    ''' works the same way for Y.
    ''' </summary>
    Function xp(ByRef XValue As Double, ByRef XShiftCm As Double, ByRef xOffset As Double, ByRef hScale As Double) As Double


        xp = XShiftCm + (XValue - xOffset) / hScale

    End Function

    Function yp(ByRef YValue As Double, ByRef YShiftCm As Double, ByRef yOffset As Double, ByRef yScale As Double) As Double


        yp = YShiftCm + (YValue - yOffset) / yScale

    End Function


    ''' <summary>
    ''' Inverse of xp, and UnyPlot of yp: with the numbers above, (7 − 2) × 10 + 100 returns 150.
    ''' </summary>
    Function UnxPlot(ByRef XValue As Double, ByRef XShiftCm As Double, ByRef xOffset As Double, ByRef hScale As Double) As Double


        UnxPlot = (XValue - XShiftCm) * hScale + xOffset

    End Function

    Function UnyPlot(ByRef YValue As Double, ByRef YShiftCm As Double, ByRef yOffset As Double, ByRef yScale As Double) As Double


        UnyPlot = (YValue - YShiftCm) * yScale + yOffset

    End Function
    ''' <summary>
    ''' Returns True if the file can't be opened for output and tells the user why; opening in
    ''' Output mode creates or truncates the file when it succeeds.
    ''' </summary>
    Function inuse(ByRef fName As String) As Boolean
        Dim k As Integer

        k = FreeFile()

        On Error Resume Next
        ' On Error Resume Next lets the open fail without an exception so Err.Number can be tested
        ' straight after.
        FileOpen(k, fName, Microsoft.VisualBasic.OpenMode.Output)

        If Err.Number <> 0 Then


            getMess1 = gettext(3544, "Error. Unable to access output file")
            getMess2 = gettext(3545, " Please close WordPad")
            Dim e As String = gettext(7339, " Error ")
            MsgBox(getMess1 & " " & fName & e & Err.Description & " " & getMess2,, "Civil Site Design")

            Err.Clear()

            On Error GoTo 0


            inuse = True
            ' FileClose with no arguments closes every file opened through FileOpen, on both the
            ' failure and success paths.
            FileClose()
            Exit Function
        End If
        FileClose()
        inuse = False

    End Function


    ''' <summary>
    ''' Returns the directory listing as a List, dropping copylist(0) because loadDirectory's array
    ''' is read here as 1-based.
    ''' </summary>
    Public Sub LoadDirectoryVBMGD2(ByRef fName As String, ByRef fList As List(Of String))
        Dim copylist() As String

        loadDirectory(fName, copylist)
        fList = New List(Of String)
        For i As Integer = 1 To UBound(copylist)
            fList.Add(copylist(i))
        Next
    End Sub
    ''' <summary>
    ''' The array overload passes loadDirectory's result through unchanged, including index 0.
    ''' </summary>
    Public Sub LoadDirectoryVBMGD2(ByRef fName As String, ByRef fList() As String)
        loadDirectory(fName, fList)
    End Sub
    ''' <summary>
    ''' Checks that a chainage lies on the alignment within a 0.0005 tolerance and nudges values at
    ''' either end 0.0001 inward, through the ByRef argument. For example, start 100 and chainage
    ''' 99.9997 differ by 0.0003, so chainage becomes 100.0001 and True is returned.
    ''' </summary>
    Public Function CheckChain(ByRef align As Integer, ByRef chainage As Double) As Boolean

        CheckChain = False
        'now check and adjust chainage value to prevent dimension errors
        'set these as keyin start and end chainage if sampling errors are to be avoided
        Const bit As Double = 0.0005
        ' Values beyond either end by more than the tolerance return False and leave chainage
        ' unchanged.
        If chainage > myalign.endingStation(align) + bit Then
            Exit Function
        ElseIf chainage < myalign(align) - bit Then
            'chainage is before start of align
            Exit Function
        ElseIf Abs(chainage - myalign(align)) <= bit Then
            chainage = myalign(align) + 0.0001
            CheckChain = True
        ElseIf Abs(chainage - myalign.endingStation(align)) <= bit Then
            chainage = myalign.endingStation(align) - 0.0001
            CheckChain = True
        Else
            CheckChain = True
        End If



    End Function
    ''' <summary>
    ''' Shows a message and returns the Integer default 0 for any name.
    ''' </summary>
    Public Function findSubgrade(ByRef subGradeName As String) As Integer
        Dim j As Integer
        Dim mssg As String

        mssg = gettext(7941, "in find subgrade")
        MsgBox(mssg, vbOKOnly)

    End Function


    ''' <summary>
    ''' Replaces the vertices of the polyline found by handle with the alignment's geometry inside a
    ''' locked document and one transaction. A missing handle exits quietly.
    ''' </summary>
    Public Sub convertAlignmentToKNOWNPoly(ByVal polyID As String, ByVal alignment As clsMyAlignment)
        Dim PltOBJid As ObjectId

        If Not clsACW.getObjIDFromHandle(polyID, PltOBJid) Then Exit Sub

        Dim ignore As New clsIgnoreObjectModify
        Dim failure As Exception = Nothing

        Dim acCurDb As Database
        acCurDb = Application.DocumentManager.MdiActiveDocument.Database

        Dim oCurDoc As Document = Application.DocumentManager.MdiActiveDocument
        ' Lock the document
        Using aDocLock As DocumentLock = Application.DocumentManager.MdiActiveDocument.LockDocument

            Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()
                Dim blkTable As BlockTable = CType(acTrans.GetObject(oCurDoc.Database.BlockTableId,
                                             OpenMode.ForRead), BlockTable)

                Dim blkTableRec As BlockTableRecord = CType(acTrans.GetObject(blkTable(BlockTableRecord.ModelSpace),
                                                         OpenMode.ForWrite), BlockTableRecord)
                Try

                    ' Casting to Polyline raises if the handle refers to another entity type, and
                    ' that exception is caught like any other conversion failure.
                    Dim newEnt As Entity = CType(acTrans.GetObject(PltOBJid, OpenMode.ForWrite), Entity)

                    alignmentToPoly(CType(newEnt, Polyline), alignment)

                Catch ex As Exception
                    failure = ex
                End Try
                ' Commit runs only when the conversion completed; otherwise the changes are discarded.
                If failure Is Nothing Then
                    acTrans.Commit()
                Else
                    acTrans.Abort()
                End If
            End Using
        End Using
        ' The ignore setting is reset after both Using blocks close and before any stored
        ' exception is rethrown, so a failed conversion still restores it.
        ignore.resetIgnoreSetting()
        If failure IsNot Nothing Then Throw failure

    End Sub

    ''' <summary>
    ''' Same flow as convertAlignmentToKNOWNPoly but traces IP points. Exceptions from the
    ''' conversion are swallowed and the transaction is committed either way.
    ''' </summary>
    Public Sub convertAlignmentFRAMEToKNOWNPoly(ByVal polyID As String, ByVal alignment As clsMyAlignment)
        Dim PltOBJid As ObjectId

        If Not clsACW.getObjIDFromHandle(polyID, PltOBJid) Then Exit Sub


        Dim ignore As New clsIgnoreObjectModify

        Dim acCurDb As Database
        acCurDb = Application.DocumentManager.MdiActiveDocument.Database

        Dim oCurDoc As Document = Application.DocumentManager.MdiActiveDocument
        ' Lock the document
        Using aDocLock As DocumentLock = Application.DocumentManager.MdiActiveDocument.LockDocument

            Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()
                Dim blkTable As BlockTable = CType(acTrans.GetObject(oCurDoc.Database.BlockTableId,
                                             OpenMode.ForRead), BlockTable)

                Dim blkTableRec As BlockTableRecord = CType(acTrans.GetObject(blkTable(BlockTableRecord.ModelSpace),
                                                         OpenMode.ForWrite), BlockTableRecord)
                Try

                    Dim newEnt As Entity = CType(acTrans.GetObject(PltOBJid, OpenMode.ForWrite), Entity)

                    alignmentFRAMEToPoly(CType(newEnt, Polyline), alignment)

                Catch ex As Exception

                End Try
                acTrans.Commit()
            End Using
        End Using
        ignore.resetIgnoreSetting()

    End Sub
    ''' <summary>
    ''' Rebuilds the polyline as straight legs through the alignment's IP points 1 to ipCount, with
    ''' zero widths and bulges.
    ''' </summary>
    Public Sub alignmentFRAMEToPoly(ByVal poly As Polyline, ByVal al As clsMyAlignment)

        Dim oCurDoc As Document
        Dim pllck As DocumentLock = Nothing
        Dim acCurDb As Database
        Dim tbl As Table
        Dim ignore As New clsIgnoreObjectModify


        ' Reset(False, 0) clears the polyline's existing vertices so the new ones start at index
        ' 0.
        poly.Reset(False, 0)

        Dim newvertexnumber As Integer = -1

        Dim newpoint As New clsXYPointPipes

        Dim lastpoint As New clsXYPointPipes

        ' The far-off sentinel ensures the first IP always counts as different and is added.
        lastpoint.x = -1.0E+30
        lastpoint.y = -1.0E+30

        Dim newX As Double
        Dim newY As Double
        For i As Integer = 1 To al.ipCount
            newpoint = New clsXYPointPipes
            al.returnIP(i, newX, newY)

            newpoint.x = newX
            newpoint.y = newY
            If newisdifferent(lastpoint, newpoint) Then
                newvertexnumber += 1
                poly.AddVertexAt(newvertexnumber, New Point2d(newpoint.x, newpoint.y), 0, 0, 0)
            End If


        Next

    End Sub
    ''' <summary>
    ''' Rebuilds the polyline from alignment segments: tangents add start and end points, curves add
    ''' their end point and set a bulge on the preceding vertex, and spirals add nothing. The
    ''' polyline therefore jumps straight across any spiral.
    ''' </summary>
    Public Sub alignmentToPoly(ByVal poly As Polyline, ByVal al As clsMyAlignment)

        Dim oCurDoc As Document
        Dim pllck As DocumentLock = Nothing
        Dim acCurDb As Database
        Dim tbl As Table
        Dim ignore As New clsIgnoreObjectModify


        poly.Reset(False, 0)

        Dim al1 As AlignmentPtTYP

        Dim lastpoint As New clsXYPointPipes
        lastpoint.x = -100000000000.0
        lastpoint.y = lastpoint.x
        Dim newpoint As New clsXYPointPipes

        Dim newvertexnumber As Integer = -1
        Dim bulge As Double
        Dim fi As Double
        For i As Integer = 1 To al.numSegments
            al1 = al.returnSegment(i)

            ' Matching is case-insensitive under Option Compare Text; any sequence code outside
            ' these four is ignored.
            Select Case al1.sequenceCode
                Case "TANGENT"
                    'start and end point with 0 bulge
                    'no bulge so no change to last point
                    newpoint.x = al1.InTanX
                    newpoint.y = al1.InTanY
                    ' A tangent's start usually equals the previous segment's end, so
                    ' newisdifferent drops that duplicate and keeps the vertex count aligned with
                    ' real corners.
                    If newisdifferent(lastpoint, newpoint) Then
                        newvertexnumber += 1
                        poly.AddVertexAt(newvertexnumber, New Point2d(newpoint.x, newpoint.y), 0, 0, 0)
                    End If
                    newpoint.x = al1.OutTanX
                    newpoint.y = al1.OutTanY
                    If newisdifferent(lastpoint, newpoint) Then
                        newvertexnumber += 1
                        poly.AddVertexAt(newvertexnumber, New Point2d(newpoint.x, newpoint.y), 0, 0, 0)
                    End If


                Case "INSPIRAL"

                Case "OUTSPIRAL"

                Case "CURVE"
                    ' The curve's start point is taken to be the vertex already added by the
                    ' previous segment; only its end is appended here.
                    newpoint.x = al1.EndCveX
                    newpoint.y = al1.EndCveY
                    If newisdifferent(lastpoint, newpoint) Then
                        newvertexnumber += 1
                        poly.AddVertexAt(newvertexnumber, New Point2d(newpoint.x, newpoint.y), 0, 0, 0)
                    End If

                    ' Radii at or below 0.0001 skip the bulge so the curve stays a straight chord
                    ' rather than dividing by a near-zero radius.
                    If Abs(al1.curveRadius) > 0.0001 Then
                        ' Arc length divided by radius gives the central angle, and the bulge is
                        ' the tangent of a quarter of it. For example, length 50 and radius 100
                        ' give fi 0.5 rad and bulge tan(0.125) ≈ 0.1257, negated when iHand is 1.
                        fi = (al1.EndChainage - al1.startChainage) / al1.curveRadius
                        bulge = -al1.iHand * Tan(fi / 4)
                        poly.SetBulgeAt(newvertexnumber - 1, bulge)
                    End If

            End Select
        Next

    End Sub
    ''' <summary>
    ''' Treats points as equal when both X and Y are within 0.0001. Otherwise it copies newpt's
    ''' coordinates into lastpt, so the next comparison is against the point just accepted.
    ''' </summary>
    Public Function newisdifferent(ByVal lastpt As clsXYPointPipes, ByVal newpt As clsXYPointPipes) As Boolean
        If Abs(lastpt.x - newpt.x) < 0.0001 Then
            If Abs(lastpt.y - newpt.y) < 0.0001 Then Return False
        End If
        lastpt.x = newpt.x
        lastpt.y = newpt.y
        Return True

    End Function
    ''' <summary>
    ''' Resolves the handle to a lightweight polyline and returns False, leaving cenx and ceny
    ''' untouched, when that fails.
    ''' </summary>
    Public Function polycentroid(ByVal polyID As String, ByRef cenx As Double, ByRef ceny As Double) As Boolean
        Dim dna As BricscadDb.AcadLWPolyline
        If clsACW.returnLWPoly(polyID, dna) Then
            polycentroid(dna, cenx, ceny)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Copies the flat x,y Coordinates array into a 1-based array, so index 1 holds the first X and
    ''' index 2 its Y. The vertex count passed on is UBound/2; for example, 4 vertices give indices
    ''' 1 to 8 and a count of 4.
    ''' </summary>
    Public Sub polycentroid(ByRef poly As BricscadDb.AcadLWPolyline, ByRef cenx As Double, ByRef ceny As Double)

        Dim tmp = poly.Coordinates
        Dim Nx() As Double = tmp

        Dim Nx2(UBound(Nx) + 1) As Double

        Dim counter As Integer
        Dim i As Integer
        counter = 0
        For i = 0 To UBound(Nx)
            counter += 1
            Nx2(counter) = Nx(i)
        Next

        ReDim Preserve Nx2(counter)

        Dim area As Double

        sPolygonAreaComp(Nx2, 1, UBound(Nx2) / 2, area, cenx, ceny)


    End Sub
    ''' <summary>
    ''' Computes area and centroid by fanning triangles from the first vertex (Nx(1), Nx(2)). Each
    ''' pass takes the consecutive vertices iptr−1 and iptr, found at j = 2·iptr − 3, so no closing
    ''' edge is needed.
    ''' </summary>
    Private Sub sPolygonAreaComp(ByRef Nx() As Double,
                                ByRef Start As Integer, ByRef EndPt As Integer,
                                ByRef area As Double, ByRef cenx As Double, ByRef ceny As Double)
        area = 0
        cenx = 0
        ceny = 0

        Dim iptr As Integer
        Dim j As Integer
        Dim twoaream1 As Double
        Dim x As Double
        Dim y As Double


        For iptr = 2 To EndPt
            j = (iptr * 2) - 3


            ' This is twice the signed area of the triangle formed by the first vertex and the two
            ' current vertices, with coordinates taken relative to the first vertex. The pass for
            ' iptr 2 always gives zero.
            twoaream1 = (Nx(j + 2) - Nx(1)) * (Nx(j + 1) - Nx(2)) - (Nx(j) - Nx(1)) * (Nx(j + 3) - Nx(2))
            ' Each triangle's centroid, relative to the first vertex, is (a + b)/3. Summing (a +
            ' b) weighted by twice its area and dividing by 3 × total twice-area gives the
            ' area-weighted centroid.
            x = x + (((Nx(j) - Nx(1)) + (Nx(j + 2) - Nx(1))) * twoaream1)
            y = y + (((Nx(j + 1) - Nx(2)) + (Nx(j + 3) - Nx(2))) * twoaream1)
            area = area + twoaream1


        Next iptr

        ' The sign of the area cancels here, so vertex order doesn't change the centroid. For the
        ' unit square (0,0),(1,0),(1,1),(0,1): x = −3, area = −2, cenx = −3/(−6) = 0.5. A
        ' zero-area polygon gives NaN or infinity rather than raising.
        cenx = x / (3 * area) + Nx(1)
        ceny = y / (3 * area) + Nx(2)

        ' The returned area is signed; counter-clockwise vertices give a negative value, −1 for
        ' the square above.
        area = area / 2

    End Sub
    ''' <summary>
    ''' Samples a level at each polyline vertex, preferring the design surface. It reports the
    ''' lowest and highest levelled vertices and, if asked, an unsigned slope along the polyline. It
    ''' returns False only when neither surface name is found.
    ''' </summary>
    Public Function zinterrogatePolyLine(ByRef poly As BricscadDb.AcadLWPolyline, ByRef designsurface As String, existingsurface As String, ByRef xmin As Double, ByRef ymin As Double, ByRef zmin As Double, ByRef xmax As Double, ByRef ymax As Double, ByRef zmax As Double, ByRef calcSlope As Boolean, ByRef slope As Double) As Boolean

        Dim pos As Integer
        Dim XYZ() As xyzType

        Dim tmp = poly.Coordinates
        Dim i As Integer

        ' Coordinates holds x,y pairs, so the vertex count is half its length, and XYZ is used
        ' from index 1.
        Dim n As Integer = ((UBound(tmp) + 1) / 2)
        Dim counter As Integer = 0
        ReDim XYZ(n)
        For i = 0 To UBound(tmp) Step 2
            counter += 1
            XYZ(counter).x = tmp(i)
            XYZ(counter).y = tmp(i + 1)
        Next

        Dim s1 As Integer = zdat.mysurface.findSurface(designsurface)
        Dim s2 As Integer = zdat.mysurface.findSurface(existingsurface)
        If s1 = 0 And s2 = 0 Then Return False

        For i = 1 To counter
            XYZ(i).z = -1.0E+30
            ' Any error from getlevel leaves the vertex at the −1E+30 sentinel so it is skipped
            ' below.
            On Error Resume Next
            XYZ(i).z = getlevel(s1, s2, XYZ(i).x, XYZ(i).y)
            On Error GoTo 0
        Next

        ' If no vertex gets a level, zmin and zmax keep these extremes and the x,y outputs are not
        ' written.
        zmin = 1.0E+30
        zmax = -1.0E+30

        For i = 1 To UBound(XYZ)
            If XYZ(i).z > -1.0E+29 Then
                If XYZ(i).z < zmin Then
                    xmin = XYZ(i).x
                    ymin = XYZ(i).y
                    zmin = XYZ(i).z
                End If
                If XYZ(i).z > zmax Then
                    xmax = XYZ(i).x
                    ymax = XYZ(i).y
                    zmax = XYZ(i).z
                End If
            End If
        Next

        If calcSlope Then
            Dim trialLine() As MyPoint
            ReDim trialLine(UBound(XYZ))
            Dim dist As Double
            pos = 0
            For i = 1 To UBound(XYZ)
                ' Distance runs along the polyline from the first vertex with a level, through
                ' every later vertex whether or not it had a level.
                If pos > 0 Then dist += myUtility.distance(XYZ(i).x, XYZ(i).y, XYZ(i - 1).x, XYZ(i - 1).y)
                If XYZ(i).z < -1000000.0 Then Continue For
                pos += 1
                If pos = 1 Then
                    dist = 0
                End If
                trialLine(pos).x = dist
                trialLine(pos).y = XYZ(i).z
            Next

            'now get a linear regresion over these points
            Dim sumXY As Double
            Dim sumXX As Double
            Dim sumX As Double

            sumXY = 0
            sumXX = 0
            sumX = 0

            ' This fits a line through the first levelled point: slope = Σx(y − y1)/Σx². For
            ' example, points (0,10),(10,11),(20,12) give (350 − 300)/500 = 0.1.
            For i = 1 To pos

                sumXY = sumXY + (trialLine(i).x * trialLine(i).y)
                sumXX = sumXX + (trialLine(i).x * trialLine(i).x)
                sumX = sumX + (trialLine(i).x * trialLine(1).y)
            Next
            ' Σx² is zero when fewer than two levelled points lie at different distances, and the
            ' slope is reported as 0.
            If sumXX = 0 Then
                slope = 0
            Else
                slope = Abs((sumXY - sumX) / (sumXX))
            End If


        End If
        Return True
    End Function
    ''' <summary>
    ''' Returns the design surface height when that index is positive and the height is above the
    ''' −1E+29 threshold. Otherwise it tries the existing surface, and returns −1E+30 when neither
    ''' gives a level.
    ''' </summary>
    Public Function getlevel(ByVal desSurf As Integer, ByVal existSurface As Integer, ByVal x As Double, ByVal y As Double) As Double

        If desSurf > 0 Then
            getlevel = zdat.mysurface.getHeight(desSurf, x, y)
            If getlevel > -1.0E+29 Then Exit Function
        End If

        If existSurface > 0 Then
            getlevel = zdat.mysurface.getHeight(existSurface, x, y)
            If getlevel > -1.0E+29 Then Exit Function
        End If

        Return -1.0E+30

    End Function

    ''' <summary>
    ''' Every listed key maps to a new clsPlotLayers21ItemKey; any other key returns Nothing.
    ''' </summary>
    Public Function returnClassForProfileLabelEdit(ByVal key As String) As ILabelsEditing


        Select Case key
            Case "P-P1"
                Return New clsPlotLayers21ItemKey
            Case "P-P2"
                Return New clsPlotLayers21ItemKey
            Case "P-1"
                Return New clsPlotLayers21ItemKey
            Case "P-2"
                Return New clsPlotLayers21ItemKey
            Case "P-3"
                Return New clsPlotLayers21ItemKey
            Case "P-4"
                Return New clsPlotLayers21ItemKey
            Case "P-5"
                Return New clsPlotLayers21ItemKey
            Case "P-6"
                Return New clsPlotLayers21ItemKey
            Case "P-7"
                Return New clsPlotLayers21ItemKey
            Case "P-8"
                Return New clsPlotLayers21ItemKey
            Case "P-9"
                Return New clsPlotLayers21ItemKey
            Case "P-10"
                Return New clsPlotLayers21ItemKey
            Case "P-11"
                Return New clsPlotLayers21ItemKey
            Case "P-P12"
                Return New clsPlotLayers21ItemKey
            Case "P-P13"
                Return New clsPlotLayers21ItemKey
            Case "P-P14"
                Return New clsPlotLayers21ItemKey
            Case "P-P15"
                Return New clsPlotLayers21ItemKey
            Case "P-P16"
                Return New clsPlotLayers21ItemKey
            Case Else
        End Select
    End Function

    ''' <summary>
    ''' Reads the first line of the road's .RoadXSet file in the data folder and returns "1" when
    ''' the file doesn't exist.
    ''' </summary>
    Public Function getModelUpdateSetting(ByVal roadname As String) As String
        Dim path As String = PBFixed(zdat.filePaths.datafolder) + roadname + ".RoadXSet"
        If Not PBFileExists(path) Then Return "1"

        Dim s() As String = File.ReadAllLines(path)
        Return s(0)
    End Function

    ''' <summary>
    ''' Overwrites the same file getModelUpdateSetting reads, so the text written becomes its next
    ''' first line.
    ''' </summary>
    Public Sub saveUpdateModelSetting(ByVal roadname As String, ByVal setting As String)
        Dim path As String = PBFixed(zdat.filePaths.datafolder) + roadname + ".RoadXSet"

        System.IO.File.WriteAllText(path, setting)
    End Sub

    ''' <summary>
    ''' Returns a 1-based array with index 0 left empty; each index pairs with the same index in
    ''' autocadDXFNames.
    ''' </summary>
    Public Function autocadselectentitynames() As String()
        Dim tns(12) As String
        tns(1) = "Line"
        tns(2) = "Arc"
        tns(3) = "Circle"
        tns(4) = "Ellipse"
        tns(5) = "Polyline"
        tns(6) = "Polyline2d"
        tns(7) = "Polyline3d"
        tns(8) = "DBPoint"
        tns(9) = "DBText"
        tns(10) = "MText"
        tns(11) = "BlockReference"
        tns(12) = "Face"
        Return tns
    End Function

    Public Function autocadDXFNames() As String()
        Dim tns(12) As String
        tns(1) = "LINE"
        tns(2) = "ARC"
        tns(3) = "CIRCLE"
        tns(4) = "ELLIPSE"
        tns(5) = "LWPOLYLINE"
        tns(6) = "POLYLINE"
        ' Polyline2d and Polyline3d, at indices 6 and 7, both map to the POLYLINE DXF name.
        tns(7) = "POLYLINE"
        tns(8) = "POINT"
        tns(9) = "TEXT"
        tns(10) = "MTEXT"
        tns(11) = "INSERT"
        tns(12) = "3DFACE"
        Return tns
    End Function

    ''' <summary>
    ''' Loads each named linetype from acad.lin unless it already exists in the drawing, skipping
    ''' blank names and CONTINUOUS. Errors from a failed load are ignored.
    ''' </summary>
    Public Sub LoadLineTypesLIB(ltypelist As List(Of String))

        Dim acadDoc As BricscadApp.AcadDocument = clsACW.acadDWG
        Dim newline As BricscadDb.IAcadLineType
        For Each nam As String In ltypelist
            On Error Resume Next
            If Trim(nam) <> "" Then
                ' Item raises when the linetype isn't in the drawing; Resume Next turns that into
                ' a nonzero Err.Number that triggers the load.
                newline = acadDoc.Linetypes.Item(nam)
                If Err.Number <> 0 Then
                    If Trim(UCase(nam)) <> "CONTINUOUS" Then
                        On Error Resume Next
                        acadDoc.Linetypes.Load(nam, "acad.lin")
                        On Error GoTo 0
                        Err.Clear()

                    End If
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Warns once per drawing object when legacy annotation caches exist. A marker file in the
    ''' common folder stops the check for all drawings, and one in the temp directory stops it while
    ''' that file exists.
    ''' </summary>
    Public Sub useOld()
        Dim drawing As clsALLData = returnCurrentDrawing()
        If drawing.legacyLabelsWarnedAlready Then Exit Sub

        'check if we want to turn this off.
        Dim path As String = PBFixed(zdat.filePaths.commonFolder) + "OldLabels.txt"
        If PBFileExists(path) Then Exit Sub
        ' path is left pointing at the temp-directory marker, which the "skip this drawing" choice
        ' writes to below.
        path = PBFixed(zdat.filePaths.tempDirectory) + "OldLabels.txt"
        If PBFileExists(path) Then Exit Sub

        Dim tns1 As New List(Of String)

        Dim calcAlSectionDef As String
        calcAlSectionDef = "XR-S2"

        Dim usecache As Dictionary(Of String, clsAutocadARDApplication) = New Dictionary(Of String, clsAutocadARDApplication)
        ' Each key's cache count only decides whether a category name is added; both XR-R3 and
        ' XR-O4 add "Roads".
        usecache = zdat.myCache.matchKeyListAlignAnnotate(calcAlSectionDef)

        If usecache.Count > 0 Then
            tns1.Add("Points/Offsets")
        End If
        usecache.Clear()

        calcAlSectionDef = "XR-SL"
        usecache = zdat.myCache.matchKeyListAlignAnnotate(calcAlSectionDef)
        If usecache.Count > 0 Then
            tns1.Add("2 Point Slopes")
        End If
        usecache.Clear()

        calcAlSectionDef = "XR-R3"
        usecache = zdat.myCache.matchKeyListAlignAnnotate(calcAlSectionDef)
        If usecache.Count > 0 Then
            tns1.Add("Roads")
        End If
        usecache.Clear()

        calcAlSectionDef = "XR-O4"
        usecache = zdat.myCache.matchKeyListAlignAnnotate(calcAlSectionDef)
        If usecache.Count > 0 Then
            tns1.Add("Roads")
        End If


        ' The five drainage keys are summed so one "Drainage" entry covers any of them.
        Dim n1 As Integer = 0
        usecache.Clear()

        calcAlSectionDef = "XR-H1"
        usecache = zdat.myCache.matchKeyListAlignAnnotate(calcAlSectionDef)
        n1 += usecache.Count
        usecache.Clear()

        calcAlSectionDef = "XR-P6"
        usecache = zdat.myCache.matchKeyListAlignAnnotate(calcAlSectionDef)
        n1 += usecache.Count
        usecache.Clear()

        calcAlSectionDef = "XR-US"
        usecache = zdat.myCache.matchKeyListAlignAnnotate(calcAlSectionDef)
        n1 += usecache.Count
        usecache.Clear()

        calcAlSectionDef = "XR-DS"
        usecache = zdat.myCache.matchKeyListAlignAnnotate(calcAlSectionDef)
        n1 += usecache.Count
        usecache.Clear()

        calcAlSectionDef = "XR-S7"
        usecache = zdat.myCache.matchKeyListAlignAnnotate(calcAlSectionDef)
        n1 += usecache.Count

        If n1 > 0 Then
            tns1.Add("Drainage")
        End If
        ' The flag is set before the dialog and before the empty-list exit, so the check runs once
        ' per drawing whatever the outcome.
        drawing.legacyLabelsWarnedAlready = True
        If tns1.Count = 0 Then
            Exit Sub
        End If

        Dim frm As New frmLegacyLabels
        If Application.ShowModalDialog(frm) = System.Windows.Forms.DialogResult.OK Then
            ' Both markers contain only "Skipped"; the check above only tests whether the file
            ' exists.
            If frm.chkskipthisdraw.Checked Then
                Dim colpath As New List(Of String)
                colpath.Add("Skipped")
                File.WriteAllLines(path, colpath)
            End If
            If frm.chkskipALL.Checked Then
                Dim colpath As New List(Of String)
                colpath.Add("Skipped")
                path = PBFixed(zdat.filePaths.commonFolder) + "OldLabels.txt"
                File.WriteAllLines(path, colpath)
            End If

        End If


    End Sub

End Module

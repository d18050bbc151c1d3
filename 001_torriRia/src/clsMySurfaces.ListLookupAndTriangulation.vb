' Builds and maintains SurfaceList, a 1-based array of surface records, by scanning the project's
' dtm folder and any shared folders for .SDF files, and routes lookups, triangle edits,
' triangulation, deletion and saving through it. Option Compare Text makes the plain string
' comparisons here case-insensitive. findSurface fills the list on first use, so any lookup can
' trigger the folder scan. Shared state includes SurfaceList, whose slot 0 is never filled,
' ardList, whose entries makeSUrfaceList reuses, dataLocation, set during the scan and used when
' building and deleting, and the rereadForAddData flag.
Option Compare Text

Partial Public Class clsMySurfaces

    'Purpose:  Make a list of the surfaces in a project
    Public Sub makeSUrfaceList()
        ' The exit works because slot 0 is never filled. A UBound above zero therefore means at
        ' least one surface has already been loaded.
        If zdat.logStartUpActions Then logStartUpStuff("makeSurfaceList")
        If UBound(SurfaceList) > 0 Then Exit Sub  'Already made the list

        Dim number As Integer
        Dim filter As String
        Dim extension As String
        Dim fName As String
        Dim outstring As String
        Dim transferList As List(Of clsscanlistAndNames)
        Dim scanlist As clsscanlistAndNames
        Dim basefilename As String
        Dim SurfaceName As String
        Dim sndir As Integer
        Dim folder As String
        Dim oldARDversion As clsSurfaceType
        Dim fileList As List(Of String)
        Dim another As String
        Dim thdir As String

        ' Each clsscanlistAndNames pairs a folder with the surface names allowed from it. The
        ' project's own folder is put in front of this list further down.
        transferList = zdat.sharing.returnSurfaceList()
        '
        'Build a scan file and set it up as the last scanned file by the user
        folder = zdat.filePaths.datafolder1(True)
        If My.Computer.FileSystem.DirectoryExists(folder) = False Then Exit Sub
        Try
            My.Computer.FileSystem.CreateDirectory(folder)
        Catch ex As Exception

        End Try

        another = folder & "dtm\"
        ' dataLocation is the dtm subfolder. buildSurface and deleteSUrface later build their file
        ' and folder paths from it.
        dataLocation = another  'folder

        Try
            My.Computer.FileSystem.CreateDirectory(another)
        Catch ex As Exception

        End Try

        ' The project's own dtm folder goes in at position 0 with the "*" name. It is scanned
        ' first, so its surfaces win name clashes, and only later entries count as imported.
        scanlist = New clsscanlistAndNames
        scanlist.listofnames.Add("*")
        scanlist.scanfolder = folder & "dtm\"
        transferList.Insert(0, scanlist)

        number = 0
        Dim numSurfacesThisAddLevel As Integer = 0
        fileList = New List(Of String)
        For Each scanlist In transferList
            ' The count goes up once per folder, not per file. A value of 1 therefore means the
            ' project's own folder is being scanned.
            numSurfacesThisAddLevel += 1
            filter = scanlist.scanfolder & "*.SDF"
            ' The scan starts at 1, so slot 0 of entries is never read as a file name.
            Dim entries() As String = New String(0) {}
            Call loadDirectory(filter, entries)
            For sndir = 1 To UBound(entries)
                breakFileName(entries(sndir), fName, SurfaceName, extension)
                ' Definition files carry a "mod-" prefix, so it is stripped to get the surface
                ' name. For example, "mod-EG" gives basefilename "MOD-" and the name "EG". This
                ' matches the prefix that setupDefinitionName adds.
                basefilename = UCase(Mid$(SurfaceName, 1, 4))
                If basefilename = "MOD-" Then SurfaceName = Mid$(SurfaceName, 5)
                If Trim(SurfaceName) = "" Then
                    Debug.Print("Blank surface name")
                Else
                    ' The UBound check stops findSurface from calling makeSUrfaceList again while
                    ' the list is still empty. Since the first folder scanned wins, a later file
                    ' with a name already in the list is logged as a warning and skipped.
                    If UBound(SurfaceList) > 0 Then
                        If findSurface(SurfaceName) <> 0 Then
                            outstring = "Err=1.  Duplicate surface name "
                            outstring = outstring & scanlist.scanfolder & SurfaceName
                            Dim errorLogEntry = New clsErrorReport(outstring, errorlevel.iswarning)
                            addglobalerror(errorLogEntry)
                            GoTo nextsfile
                        End If
                    End If

                    If Not scanlist.nameisinthelist(SurfaceName) Then GoTo nextsfile
                    number = number + 1
                    ' The array grows by one slot per accepted file. number tracks the highest
                    ' filled index.
                    ReDim Preserve SurfaceList(number)
                    SurfaceList(number) = New clsSurfaceType
                    SurfaceList(number).name = SurfaceName
                    If numSurfacesThisAddLevel > 1 Then
                        SurfaceList(number).isReadOnly = True
                        SurfaceList(number).isImported = True
                    End If

                    SurfaceList(number).baseFilePath = scanlist.scanfolder

                    ' When ardList already holds a record with this name, that record replaces the
                    ' new one completely, including its name, flags and base path. It is then
                    ' removed from ardList, so whatever remains in ardList afterwards was not
                    ' found on disk.
                    If checkARDList(SurfaceName, oldARDversion) Then
                        SurfaceList(number) = oldARDversion
                        ardList.Remove(oldARDversion)
                    Else
                        ' fileList only collects surfaces read fresh from disk. These are the ones
                        ' redrawn when rereadForAddData is set.
                        fileList.Add(SurfaceName)
                        SurfaceList(number).deleted = False
                        SurfaceList(number).dataRead = False
                        SurfaceList(number).GUID = readGUID(SurfaceList(number).baseFilePath, SurfaceName) 'changed here v52

                        'Read contour settings
                        If SurfaceList(number).isImported Then
                            thdir = importedSurfaceData()
                            thdir = thdir & SurfaceList(number).name & ".SDF"
                            If PBFileExists(thdir) Then
                                readDTMDefinition(thdir, SurfaceList(number).dtmLabels)
                            Else  'Import the definition from the imported file and save it to the default location
                                readDTMDefinition(setupDefinitionName(SurfaceList(number).baseFilePath, SurfaceName), SurfaceList(number).dtmLabels)
                                writeDTMDefinition(thdir, SurfaceList(number).dtmLabels, 0)
                            End If
                        Else
                            readDTMDefinition(setupDefinitionName(SurfaceList(number).baseFilePath, SurfaceName), SurfaceList(number).dtmLabels)
                        End If

                    End If

                End If

nextsfile:
            Next sndir
        Next

        If zdat.logStartUpActions Then logStartUpStuff("makeSurfaceList finished")

        ' Leftover ardList records are added to the end of the array for a short time, so
        ' findSurface can resolve them for drawOneOverRule. For example, with upperBound 5 and two
        ' leftovers, slots 6 and 7 are filled and drawn, then the array is cut back to 5.
        If rereadForAddData Then
            rereadForAddData = False
            Dim iNeedToUpdateMap As Boolean = False
            For Each item In fileList
                Dim surfaceNumber = findSurface(item)
                drawOneOverRule(surfaceNumber)
                iNeedToUpdateMap = True
            Next

            For Each ardItem In ardList
                iNeedToUpdateMap = True
                Try
                    ardItem.surface.resetVertices
                Catch ex As Exception

                End Try

            Next
            Dim upperBound = UBound(SurfaceList)
            ReDim Preserve SurfaceList(upperBound + ardList.Count)
            Dim j = upperBound
            For Each ardItem In ardList
                j += 1
                SurfaceList(j) = ardItem
            Next
            For Each ardItem In ardList
                Dim sno = findSurface(ardItem.name)
                drawOneOverRule(sno)
            Next

            ReDim Preserve SurfaceList(upperBound)
            If iNeedToUpdateMap Then
                clsACW.SetUpdateFlag()
                clsACW.updateDrawing()

            End If
        End If

        ' ardList is emptied on every run that gets past the early exits, whether or not the
        ' redraw branch ran.
        ardList = New List(Of clsSurfaceType)

    End Sub

    Public Function setupDefinitionName(jobDataFile As String, surfacename As String) As String
        ' The result is pbFixed of the folder, then "mod-", then the trimmed name, then ".SDF".
        ' For example, name " EG " gives the file name "mod-EG.SDF".
        Return pbFixed(jobDataFile) & "mod-" & Trim(surfacename) & ".SDF"
    End Function

    Public Function setUpBaseFilePath(jobDataFile As String) As String
        Return pbFixed(jobDataFile) & "dtm\"
    End Function

    'check ard's list of surfaces for a surface with the given name
    Public Function checkARDList(name As String, ByRef thesurf As clsSurfaceType) As Boolean
        ' Both sides are upper-cased, so the match ignores case. The first matching record is
        ' returned through thesurf.
        name = UCase(name)

        For Each testSurface In ardList
            If UCase(testSurface.name) = name Then
                thesurf = testSurface
                Return True
            End If
        Next

        Return False
    End Function

    Public Sub deleteBatterTriangles(ByRef surfaceNo As Integer)
        ' The call does nothing for invalid indexes and for surfaces flagged isC3d. setupsurface
        ' runs before the triangle operation, as in the other editing wrappers here.
        If invalidSurfaceNo(surfaceNo) Then Exit Sub
        If SurfaceList(surfaceNo).isC3d Then Exit Sub
        Call setupsurface(surfaceNo)
        Call SurfaceList(surfaceNo).surface.deleteBatterTriangles()
    End Sub

    Public Sub deleteTrianglesOneLine(surfno As Integer, lineList As List(Of clsAutocadLine))
        ' Only index 0 is rejected here, so callers must pass a positive index into SurfaceList.
        If surfno = 0 Then Exit Sub '
        If SurfaceList(surfno).isC3d Then Exit Sub
        Call setupsurface(surfno)
        Call SurfaceList(surfno).surface.deleteTriangleByLine(lineList)
    End Sub

    Public Sub deleteTrianglesOneLine(surfNo As Integer, x1 As Double, y1 As Double, x2 As Double, y2 As Double)
        If surfNo = 0 Then Exit Sub '
        If SurfaceList(surfNo).isC3d Then Exit Sub
        Call setupsurface(surfNo)
        Call SurfaceList(surfNo).surface.deleteTriangleByLine(x1, y1, x2, y2)
    End Sub

    Public Sub resetLinesToDeleteTri(surfno As Integer)
        If surfno = 0 Then Exit Sub '
        If SurfaceList(surfno).isC3d Then Exit Sub
        Call setupsurface(surfno)
        Call SurfaceList(surfno).surface.resetLinesToDeleteTri()
    End Sub

    Public Sub readTriangles(surfNo As Integer)
        ' Unlike the editing wrappers, this does not call setupsurface. The surface object must
        ' already exist.
        If surfNo = 0 Then Exit Sub
        If SurfaceList(surfNo).isC3d Then Exit Sub
        SurfaceList(surfNo).surface.readData()
    End Sub


    Public Function flipSide(surfNo As Integer, trinum As Integer, triside As Integer) As Boolean
        If surfNo = 0 Then Return False
        ' Leaving through Exit Function returns the Boolean default, False, for isC3d surfaces.
        If SurfaceList(surfNo).isC3d Then
            Exit Function
        End If
        Return SurfaceList(surfNo).surface.flipSide(trinum, triside)
    End Function

    Public Function findTriAndSideFromXYPt(surfNo As Integer, x1 As Double, y1 As Double, ByRef triNum As Integer, ByRef triSide As Integer, ByRef xx1 As Double, ByRef yy1 As Double, ByRef xx2 As Double, ByRef yy2 As Double) As Boolean

        If surfNo = 0 Then Return False
        If SurfaceList(surfNo).isC3d Then
            Exit Function
        End If
        ' The hit triangle, its side and the side's end points come back through the ByRef
        ' arguments.
        Return SurfaceList(surfNo).surface.findTriangleAndSideFromXYPoint(x1, y1, triNum, triSide, xx1, yy1, xx2, yy2)
    End Function

    Public Function invalidCharacterInName(ByRef alignmentName As String) As Boolean
        ' InStr gives a 1-based position, or 0 when the character is absent, so any nonzero sum
        ' means at least one listed character is present. For example, "A.B" finds "." at 2, the
        ' sum is 2, and the result is True.
        Dim count As Integer = InStr(alignmentName, "*")
        count = count + InStr(alignmentName, "?")
        count = count + InStr(alignmentName, "/")
        count = count + InStr(alignmentName, "\")
        count = count + InStr(alignmentName, "<")
        count = count + InStr(alignmentName, ">")
        count = count + InStr(alignmentName, """")
        count = count + InStr(alignmentName, ":")
        count = count + InStr(alignmentName, ";")
        count = count + InStr(alignmentName, "|")
        count = count + InStr(alignmentName, ",")
        count = count + InStr(alignmentName, "=")
        count = count + InStr(alignmentName, "`")
        count = count + InStr(alignmentName, "~")
        count = count + InStr(alignmentName, ".")
        If count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function InvalidName(newName As String) As Boolean
        ' The checks run in order and stop at the first failure. Each failure shows a message and
        ' returns True. The prefix checks upper-case the first 3 or 4 characters, so "bm-x" is
        ' rejected too.
        If invalidCharacterInName(newName) Then
            Dim illegalCharacters = "*?/\<>"":;|,=`~"
            MsgBox("Unable to use the specified name.  It contains illegal characters " & illegalCharacters & newName, , "Civil Site Design")
            Return True
        End If
        If UCase(Mid(newName, 1, 3)) = "BM-" Then
            MsgBox("Unable to use the specified name.  A new model name cannot start with BM- " & newName, , "Civil Site Design")
            Return True
        End If

        If UCase(Mid(newName, 1, 4)) = "RND-" Then
            MsgBox("Unable to use the specified name.  A new model name cannot start with RND- " & newName, , "Civil Site Design")
            Return True
        End If

        Return False
    End Function

    Public Function findSurface(name As String, isC3D As Boolean) As Integer
    End Function

    Public Function isReadOnly(surfaceNo As Integer) As Boolean
        ' Zero and negative results from findSurface, including MegaSurface hits, give False
        ' rather than indexing the array.
        If surfaceNo <= 0 Then Return False
        Return SurfaceList(surfaceNo).isReadOnly
    End Function

    Public Function isReadOnly(surfacename As String) As Boolean
        Dim surfaceNo = findSurface(surfacename)
        If surfaceNo <= 0 Then Return False
        Return SurfaceList(surfaceNo).isReadOnly
    End Function


    Public Function isImported(surfacename As String) As Boolean
        Dim surfaceNo = findSurface(surfacename)
        If surfaceNo <= 0 Then Return False
        Return SurfaceList(surfaceNo).isImported
    End Function

    ''' <summary>
    ''' Results are an index of 1 or more into SurfaceList, 0 when nothing matches or the name is
    ''' blank, or a negative number for a MegaSurface hit. "GR-" names are first turned into a GUID
    ''' through roadBridge. When the test name is a GUID, any record whose name contains it matches.
    ''' </summary>
    Public Function findSurface(ByRef name As String) As Integer
        Dim testName As String
        Dim i As Integer
        Dim nameIsGUID As Boolean
        Dim megaIndex As Integer

        If Trim(name) = "" Then Return 0
        If UBound(SurfaceList) = 0 Then makeSUrfaceList()
        testName = Trim(UCase(name))
        If Mid(testName, 1, 3) = "GR-" Then testName = roadBridge.GUIDForGradingName(testName)
        nameIsGUID = isGUID(testName)
        For i = 1 To UBound(SurfaceList)
            If Not SurfaceList(i).deleted Then
                ' deleteSUrface renames removed records to this marker and flags them as deleted.
                ' Both checks keep such slots from being matched.
                If SurfaceList(i).name <> "aza_qzazq" Then
                    If testName = UCase(Trim(SurfaceList(i).name)) Then Return i
                    If nameIsGUID Then
                        If InStr(SurfaceList(i).name, testName) > 0 Then Return i
                    End If
                End If
            End If
        Next

        If roadBridge IsNot Nothing Then
            Dim megaList As New List(Of String)
            roadBridge.getmagalist("ztbyusd", megaList)
            If zdat.MegaSurface IsNot Nothing Then
                ' The MegaSurface index is shifted by one and negated. An index of 2 comes back as
                ' -3, so an index of 0 still gives a nonzero result that cannot be confused with a
                ' SurfaceList index. nameExists receives the untrimmed original name.
                If zdat.MegaSurface.nameExists(name, megaIndex) Then
                    megaIndex = megaIndex + 1
                    Return 0 - megaIndex
                End If
            End If
        End If
        Return 0
    End Function

    Public Function findSurface(ByRef name As String, ignoreImported As Boolean, avaluetomakedifferent As Integer) As Integer
        If UBound(SurfaceList) = 0 Then makeSUrfaceList()
        Dim testName As String = Trim(UCase(name))
        If Mid(testName, 1, 3) = "GR-" Then testName = roadBridge.GUIDForGradingName(testName)
        Dim i As Integer
        Dim nameIsGUID As Boolean = isGUID(testName)
        For i = 1 To UBound(SurfaceList)
            ' This lookup works like the one above but skips records flagged isImported. It has no
            ' blank-name shortcut.
            If Not SurfaceList(i).isImported Then
                If Not SurfaceList(i).deleted Then
                    If SurfaceList(i).name <> "aza_qzazq" Then
                        If testName = UCase(Trim(SurfaceList(i).name)) Then Return i
                        If nameIsGUID Then
                            If InStr(SurfaceList(i).name, testName) > 0 Then Return i
                        End If
                    End If
                End If
            End If
        Next

        Dim megaIndex As Integer
        If roadBridge IsNot Nothing Then
            Dim megaList As New List(Of String)
            roadBridge.getmagalist("ztbyusd", megaList)
            If zdat.MegaSurface IsNot Nothing Then
                If zdat.MegaSurface.nameExists(name, megaIndex) Then
                    megaIndex = megaIndex + 1
                    Return 0 - megaIndex
                End If
            End If
        End If
        Return 0
    End Function

    Public Sub setupc3d()
    End Sub

    Public Sub redrawImportedLabels()
        Dim up As Integer = UBound(SurfaceList)
        For i = 1 To up
            If SurfaceList(i).isImported Then
                ' Errors are swallowed per surface, so one failing label redraw does not stop the
                ' rest.
                Try
                    revisedContourLabelDrawing(SurfaceList(i).name, False, False)
                Catch ex As Exception

                End Try
            End If

        Next
    End Sub

    Public Sub redrawLabels()
        Dim up As Integer = UBound(SurfaceList)
        ' Every slot is visited, including deleted ones that carry the marker name.
        For i = 1 To up
            Try
                revisedContourLabelDrawing(SurfaceList(i).name, False, False)
            Catch ex As Exception

            End Try
        Next
    End Sub

    Public Sub deleteSUrface(ByRef Name As String)

        Dim i As Integer
        Dim x As String
        ' findSurface is used only to confirm that the name exists. The loop below then finds the
        ' slot again by exact upper-cased name after the same "GR-" to GUID mapping.
        i = findSurface(Name)
        If invalidSurfaceNo(i) = True Then Exit Sub
        Dim j As Integer

        x = Trim(UCase(Name))
        If Mid$(x, 1, 3) = "GR-" Then
            x = roadBridge.GUIDForGradingName(x)
        End If
        Dim filespec As String
        For j = 1 To UBound(SurfaceList)
            If x = Trim(UCase(SurfaceList(j).name)) Then
                'aren't we breaking links to tins when resaving here?  for example the model edit pane... it reloads the surface points but keeps the link to the surface
                zdat.mysurface.updateTriangles(j, False) 'tis deletes the triangles and then builds the contours.
                If zdat.mysurface.updateContourSettings(j, False, -1, -1) Then
                    'contours were found and deleted
                    zdat.mysurface.displayFastContours(j) 'clear the contour lines on screen.  Contour deletion was already done I think by the above call
                    zdat.mysurface.revisedContourLabelDrawing(x, False, False) 'delete the labels
                End If

                ' The slot stays in the array, marked deleted and renamed to the marker, so the
                ' indexes of all other surfaces stay valid.
                SurfaceList(j).deleted = True 'VB6 record
                SurfaceList(j).dataRead = False 'VB6 record
                SurfaceList(j).name = "aza_qzazq" 'VB6 record

                SurfaceList(j).surface = Nothing
                'delete data file
                'aren't we deleting just the points and not the contours here?
                filespec = pbFixed(dataLocation) & x
                ' Both the surface's data folder and its mod- definition file are removed. A
                ' failure in either only prints to the debug output.
                Try
                    My.Computer.FileSystem.DeleteDirectory(filespec, FileIO.DeleteDirectoryOption.DeleteAllContents)
                Catch ex As Exception
                    Debug.Print("error?")
                End Try

                filespec = dataLocation & "mod-" & x & ".sdf"
                Try
                    My.Computer.FileSystem.DeleteFile(filespec)
                Catch ex As Exception
                    Debug.Print("error?")
                End Try

                clsACW.SetUpdateFlag()
                clsACW.updateDrawing()

                ' Only the first matching slot is deleted.
                Exit For

            End If

        Next

    End Sub


    Public Sub addPoint(ByRef surfaceNo As Integer, ByRef xyz As clsXyzPoint, ByRef name As String)

        ' No index check is made here. surfaceNo must be a valid positive index whose surface
        ' object exists.
        Call SurfaceList(surfaceNo).surface.addOnePoint(xyz.x, xyz.y, xyz.z, name)
    End Sub
    Public Sub addPoint(ByRef surfaceNo As Integer, ByRef xyz() As Double, ByRef name As String)

        Call SurfaceList(surfaceNo).surface.addOnePoint(xyz(0), xyz(1), xyz(2), name)
    End Sub

    Public Sub addBreakLine(ByRef surfaceNo As Integer, ByRef xyz As List(Of sectionTYPEQZ), ByRef name As String, ByRef roadName As String, ByRef featureName As String, ByRef ID As String)

        ' Breaklines with fewer than two points are ignored.
        If xyz.Count < 2 Then Exit Sub
        Call SurfaceList(surfaceNo).surface.addPoly(xyz, name)

    End Sub

    Public Sub addBreakLine(ByRef surfaceNo As Integer, ByRef xyz As List(Of sectionTYPEQZ))

        If xyz.Count < 2 Then Exit Sub
        Call SurfaceList(surfaceNo).surface.addPoly(xyz)
    End Sub

    Public Sub addBreakLine(ByRef surfaceNo As Integer, xyz As Teigha.Geometry.Point3dCollection, ByRef Name As String, ByRef roadName As String, ByRef featureName As String, ByRef ID As String)

        If xyz.Count < 2 Then Exit Sub
        Call SurfaceList(surfaceNo).surface.addPoly(xyz, Name)

    End Sub

    Public Sub addBreakLine(ByRef surfaceNo As Integer, ByRef xyz() As Double, ByRef Name As String, ByRef roadName As String, ByRef featureName As String, ByRef ID As String)

        ' The flat array holds x, y, z triples, so two points need six values, which is UBound 5.
        ' Anything shorter cannot form a line and is skipped.
        If UBound(xyz) < 5 Then Exit Sub

        Call setupsurface(surfaceNo)
        Call SurfaceList(surfaceNo).surface.addPoly(xyz, Name)


    End Sub
    Public Sub buildSurface(surfaceNo As Integer, bdy As clsDTMBOundary1)

    End Sub


    'This is the main function for triangulating a surface and doing the labelling and breakline addition to the surface
    '
    Public Function buildSurface(ByRef surfaceNo As Integer, dtmlabelling As clsDTMLabelling) As Boolean
        ' Only entries of boundaryCollection with a nonzero number are used in the boundary steps
        ' below.
        Dim boundary As New clsDTMBOundary1 'grab the existing ones
        'This is a huge part of the response time
        Dim z = GetTickCount
        ' A triangulation needs at least three points. The message is shown only when built from
        ' the DTM form, or for TOTALMODEL when roads exist, but False is returned in every case.
        If SurfaceList(surfaceNo).surface.returnPointCount < 3 Then

            If dtmlabelling.builtFrom = "DTMFORM" Then MsgBox("Insufficient points to build a terrain model for " & SurfaceList(surfaceNo).name)
            If UCase(SurfaceList(surfaceNo).name) = "TOTALMODEL" Then
                If zdat.TMRoadCount > 0 Then
                    MsgBox("Insufficient points to build a terrain model for " & SurfaceList(surfaceNo).name)
                End If
            End If
            Return False
        End If
        Dim z1 As Integer
        Dim z2 As Integer
        'First setup the triangles.  We used to just import to a 3D face and then figure out the triangle from there.
        'we have to make sure that the triangle sides are material
        z1 = GetTickCount

        Try
            ' Any exception from triangulation ends the build with a message and a False result.
            SurfaceList(surfaceNo).surface.MakeTri(True)

        Catch ex As Exception
            MsgBox("Unable to form triangles for " & SurfaceList(surfaceNo).name, , "Civil Site Design")
            debugPrintException(ex)
            Return False
        End Try
        z1 = GetTickCount - z1
        z1 = GetTickCount
        'Now do material and process break lines.
        'That means figure out which triangle and triangle side matches up with it and edit the triangles to indicate that breaklines are
        'attached to it

        'Only one thing is different here from the DBX 2.84s version -  checked the side length and when side length >MAX side length,
        'then that side of a triangle gets a line value of 0.
        z2 = GetTickCount
        z2 = GetTickCount - z2
        Dim maxSideLength As Double

        ' When the text does not parse, the limit is set to 1.0E+30, which in effect removes the
        ' side-length limit.
        If Not valueSet(dtmlabelling.txtMaxSideLength, maxSideLength) Then maxSideLength = 1.0E+30
        SurfaceList(surfaceNo).surface.checkIsBreakLineTriangleSide()
        'Actually the very few excess polylines occur when two linear breaklines exist end to end.  Otherwise if two linear breaklines cross the tri gets skipped on delete.  I have not delt with that condition.  It is very rare.

        'Write data
        Dim folder = checkdtm(dataLocation)
        ' The surface's data folder is checkdtm(dataLocation) followed by the surface name and a
        ' backslash. It is set before breakpoints are processed and written.
        Dim nn = folder & SurfaceList(surfaceNo).name & "\"
        SurfaceList(surfaceNo).surface.setDataPath(nn)

        z2 = GetTickCount
        Try
            SurfaceList(surfaceNo).surface.processBreakPoints
        Catch ex As Exception
            debugPrintException(ex)

        End Try
        z2 = GetTickCount - z2


        ' The limit is passed in before deleteTrianglesbylength runs, which needs it.
        passInMaxSideLength(surfaceNo, maxSideLength)
        'Now delete any triangles that have a 3 material sides
        If dtmlabelling.builtFrom = "DTMROAD" Or dtmlabelling.builtFrom = "DTMAutoModel" Then
            SurfaceList(surfaceNo).surface.deleteBatterTriangles
        End If

        SurfaceList(surfaceNo).surface.deleteTrianglesbylength
        SurfaceList(surfaceNo).surface.processKerbCl
        'Process The first and last xsections before labels
        SurfaceList(surfaceNo).surface.processFirstLastSections

        SurfaceList(surfaceNo).surface.createBreakLineListForXsects
        'Do boundaries----and draw the polygons
        z2 = GetTickCount
        ' All boundaries are inserted and the list is dimensioned before any triangle visibility
        ' is set. Then each boundary sets visibility in turn, the startVisible setting switches
        ' boundaries on or off, and the triangles are drawn.
        For Each boundary1 In boundary.boundaryCollection
            'Put the boundary object in the surface object
            If boundary1.number <> 0 Then
                SurfaceList(surfaceNo).surface.insertBoundary(boundary1)
            End If
        Next
        SurfaceList(surfaceNo).surface.dimensionBoundaryList()
        'Now loop through the triangles checking each one to see
        'if it occurs in a boundary.
        For Each theboundary In boundary.boundaryCollection
            If theboundary.number <> 0 Then
                SurfaceList(surfaceNo).surface.setVisibilityOfTriangleByBoundary(theboundary)
            End If
        Next

        SurfaceList(surfaceNo).surface.turnOnOffBoundaries(SurfaceList(surfaceNo).dtmLabels.startVisible, boundary)

        SurfaceList(surfaceNo).surface.drawTriangleByBoundary


        z2 = GetTickCount - z2

        Return True
    End Function

    Public Function extents(name As String, ByRef x1 As Double, ByRef y1 As Double, ByRef z1 As Double, ByRef x2 As Double, ByRef y21 As Double, ByRef z2 As Double) As Boolean

        ' Zero means not found, and negative values point into MegaSurface, so both return False.
        Dim theNo = findSurface(name)
        ' Only a positive index into SurfaceList is used here.
        If theNo <= 0 Then Return False
        Call setupsurface(theNo)
        ' Triangle min and max values are recomputed before the extents are read, so the values
        ' returned reflect the current triangles.
        SurfaceList(theNo).surface.computeTriangleMaxMin(False)

        If SurfaceList(theNo).surface.returnExtents(x1, y1, z1, x2, y21, z2) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub saveSUrface(Name As String)
        Dim i = findSurface(Name)
        ' Any index is passed on, including 0 or a negative value. The Integer overload's
        ' invalidSurfaceNo check decides whether anything is saved.
        saveSUrface(i)
    End Sub

    Public Sub adjustHeights(surfNo As Integer, adjustBy As Double)  '13 7.1: DTM-Edit
        If invalidSurfaceNo(surfNo) Then Exit Sub
        Dim surf = SurfaceList(surfNo).surface

        surf.adjustHeights(adjustBy)
    End Sub

    Public Sub saveSUrface(surfaceNo As Integer)
        If invalidSurfaceNo(surfaceNo) Then Exit Sub

        Dim z = GetTickCount

        ' Unlike buildSurface, the path comes from the record's own baseFilePath. An imported
        ' surface is therefore written under its source folder.
        Dim nn = pbFixed(checkdtm(SurfaceList(surfaceNo).baseFilePath)) & SurfaceList(surfaceNo).name & "\"

        Try
            Dim builtFrom = SurfaceList(surfaceNo).dtmLabels.builtFrom
            SurfaceList(surfaceNo).surface.setDataPath(nn)
            ' builtFrom is passed to writeData. Any exception during writing is reported with the
            ' "Out of RAM" message.
            SurfaceList(surfaceNo).surface.writeData(builtFrom)
        Catch ex As Exception
            MsgBox("Out of RAM", , "Civil Site Design")
        End Try

        z = GetTickCount - z
    End Sub


End Class

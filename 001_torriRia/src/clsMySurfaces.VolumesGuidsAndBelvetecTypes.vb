Option Compare Text

Imports BricscadApp
Imports BricscadDb
Imports Bricscad.EditorInput
Imports Teigha.Geometry
Imports BricscadGeometry
Imports System.Drawing


Partial Public Class clsMySurfaces

    Public Sub calculateVolumes(ByVal command As IDTMVolumes, ByVal errorList As List(Of String), ByVal calcDesc As String, ByVal volumesOutput As List(Of clsVolumeSummary))
        Dim topSurfaceNo As Integer
        Dim showPoly As New List(Of clsDTMBDYPoly0)
        Dim cnt As Integer
        Dim bottomSurfaceNo As Integer
        Dim bottomSur As clsDelaunay
        Dim makeupsurface As clsDelaunay = Nothing
        Dim firstPass As Boolean = True
        Dim processlist As List(Of Integer)
        Dim bottomProcessList As List(Of Integer)

        Dim volumeData As clsVolumeSummary

        'DEFAULT THE GUI AND ASSOCIATED VARIABLES HANDLE THE SURFACES IN BOUNDARY SEARCHES VERY INEFFICIENTLY - 
        'the selection of dtms is not pushed down to the smaller block of algorithmic structures -
        'when other functions involving the dtms are called  which require all DTMs to be in 
        'in memory (delaunay) . So in this version of volume calculation I avoid loading all dtm algorithmic structures
        'into memory.  For a large number of DTMs that is a checking of all the file paths and adjust heights followed
        'by loading delaunays into memory

        'HOWEVER.  The triangle routines for delaunay use built in arrays setup in their start and end
        'bahaviour.  This was primarily implemented in  Qbasic and then VB3.  When this was converted to VB6
        'the arrays became a source of memory allocation/ deallocation errors.  This was overcome by adding
        'a cleanup routine that tidied up unsed memory in functions after finish (zeroEverything)
        'unfortunately this also had to be implemented on the deconstructor for the class but VB6 doesn't
        'allow a deconstructor so if you don't call zeroEverything you get memory leakage - AND CRASHES
        'its been a while since this was handled.  It can't be that hard to convert this over to proper memory
        'managed VB - No need for a deconstructor - anything better than this.

        'So a later version of this routine at implement the structures as we require them and then never load the delaunay triangulation
        'structures but keep adjust heights statements
        ' and for each combination

        'To store volume data we need to know  in addition to the top of soil - bottom of soil calcons for a surface
        'the object height (as a group)
        'the string (first item in group - object height)
        'the label style, font height unit factor,level label and differential label  - if the string is being shown
        'alignment name, start chainage, end chainage, easting and northing of start and end point
        'beginPk and endPk if they exist
        'alignment name, start chainage, end chainage, easting and northing of start and end point
        'else the start and end chainage are the entire length of the alignment

        'SHOW ALIGNMENT EVERY 10 m is not handled by this routine

        'If there is a boundary and its selected (selecting the boundary is not so significant) - for the top surface only
        'Or if there is a limiting boundary given by the user, test all the boundaries locally using the chosen top surface
        'triangluation.

        'so ... current set up

        'If there is a surface boundary for the top surface
        '  If the usetoptopsurfaceboundary is set, select that boundary
        '   if the boundaries are being imported (always this option) add those boundaries to the list
        '   produce the boundary list if any boundaries are to be selected
        '   if none is to be selected or none are selected
        '      show the whole of the image
        'loop through the list of boundaries

        'Volumes requires -
        'boundaries  - pre selected or selected outside the routine OR none are chosen - and the entire image is shown
        'top surface
        'bottom surface
        'top label file
        'bottom label file

        'SO, select a combination of top and bottom surface, bottom surface boundary type and boundaries to be used by the program
        'The calcualtions should include the strings and chainages associated with the calcualted volume
        '*********************  locate the top and bottom surfaces
        topSurfaceNo = findSurface(command.topSUrfaceName)

        If topSurfaceNo = 0 Then
            errorList.Add(("Error.  Surface name missing  " & command.topSUrfaceName))
            Return
        End If

        setupsurface(topSurfaceNo)

        If command.useTopSurfaceBoundary = True Then
            Dim dtmLabels As clsDTMLabelling
            dtmLabels = Me.SurfaceList(topSurfaceNo).dtmLabels
            For Each bdy In dtmLabels.INPUTbdyPoly.bdyList
                ' Option Compare Text makes this test, and the Select Case on the bottom name,
                ' ignore case.
                If bdy.bdyType = "Show" Then
                    showPoly.Add(bdy)
                End If
            Next
        End If
        command.addToBoundaryList(showPoly)
        ' One blank boundary is added when none were found. This makes the loop below run at least
        ' once, so a summary is still produced.
        If showPoly.Count = 0 Then
            Dim x As New clsDTMBDYPoly0
            showPoly.Add(x) 'allows all locations to be used
        End If


        'once we have surfaces and boundaries sorted we have to 'top triangluate' the surface 
        'if the bottom surface is a boundary and is selected, build this triangluation and save it to the
        'list of surfaces. 


        Dim dtmLabelsTop As New clsDTMLabelling

        ' Each boundary gives its own clsVolumeSummary, numbered from 1 in the order of showPoly.
        For Each boundary In showPoly
            ' A new topSur is made and refilled from the stored surface for each boundary. The top
            ' adjustment is then applied to this copy once per pass.
            Dim topSur As New clsDelaunay
            cnt = cnt + 1
            volumeData = New clsVolumeSummary
            volumeData.boundaryNumber = cnt
            volumeData.calculationDesc = calcDesc

            SurfaceList(topSurfaceNo).surface.deepClone(topSur)

            'top level bdy is stored in the function 

            'bottom 
            Dim bottomName As String = command.bottomSUrfaceName
            Select Case bottomName
                Case "@#$BOUNDARY"
                    Dim bot As New clsDTMVolsOneSurface
                    ' This assignment converts the IDTMVolumes argument to clsDTMVolsOneSurface at
                    ' run time, so a command that names "@#$BOUNDARY" as its bottom surface must
                    ' be that class or the cast throws.
                    bot = command
                    ' The base mesh is built only on the first boundary and then kept in
                    ' makeupsurface. Every later boundary copies the same mesh and applies the
                    ' same adjustment.
                    If firstPass Then
                        firstPass = False
                        makeupsurface = New clsDelaunay
                        makeupsurface.initialise(3278103, 7843023, 3628905)
                        Dim showPolyb As New List(Of clsDTMBDYPoly0)
                        ' Case 1 uses the top surface edge. Case 2 uses the top surface "Show"
                        ' boundaries. Case 3 uses only the boundaries supplied by the command.
                        ' Case 4 uses both. Any other value adds no outline before MakeTri.
                        Select Case bot.optBoundary
                            Case 1
                                Dim bdyList As New List(Of sectionTYPEQZ)
                                'all give coordinate list from nettolopogy suite
                                topSur.zeroEdgeList(bdyList)

                                makeupsurface.addPoly(bdyList, "BDY")
                            Case 2
                                Dim dtmLabels As clsDTMLabelling
                                dtmLabels = Me.SurfaceList(topSurfaceNo).dtmLabels
                                For Each bdy In dtmLabels.INPUTbdyPoly.bdyList
                                    If bdy.bdyType = "Show" Then
                                        showPolyb.Add(bdy)
                                    End If
                                Next
                                addPolyBdyAsBreakLines(topSur, showPolyb, makeupsurface)

                            Case 3
                                ' showPolyb is empty at this point, so only what
                                ' command.addToBoundaryList puts in it is turned into break lines.
                                command.addToBoundaryList(showPolyb)
                                addPolyBdyAsBreakLines(topSur, showPolyb, makeupsurface)

                            Case 4
                                Dim dtmLabels As clsDTMLabelling
                                dtmLabels = Me.SurfaceList(topSurfaceNo).dtmLabels
                                For Each bdy In dtmLabels.INPUTbdyPoly.bdyList
                                    If bdy.bdyType = "Show" Then
                                        showPolyb.Add(bdy)
                                    End If
                                Next
                                command.addToBoundaryList(showPolyb)
                                addPolyBdyAsBreakLines(topSur, showPolyb, makeupsurface)
                        End Select
                        With makeupsurface
                            ' Any failure in the three mesh steps leaves the whole routine. Since
                            ' this only runs on the first boundary, volumesOutput gets no summary
                            ' from this call.
                            Try
                                Call .MakeTri(True)  'make the triangulation
                                Call .checkIsBreakLineTriangleSide()
                                Call .processBreakPoints()
                            Catch ex As Exception
                                debugPrintException(ex)
                                errorList.Add("Unable to form base mesh")
                                Exit Sub
                            End Try
                        End With
                        'go through boundaries and make par
                        'put them in a delaunay
                        'build delaunay
                    End If

                    bottomSur = New clsDelaunay
                    makeupsurface.deepClone(bottomSur)
                    bottomSur.adjustHeights(bot.txtDSurface2Adjustment)
                    'will return a surface boundary

                Case "@#$FLAT"

                    'need the routine to test whether each triangulated boundary is in the boudary or not

                    Dim planeVolString As New clsDTMVolsFlat2ndSurface0
                    ' This assignment needs the command to be a clsDTMVolsFlat2ndSurface0 at run
                    ' time. The plane coefficients a, b, c, d and the boundary value go into
                    ' volumeData, and bottomSur is never set on this path.
                    planeVolString = command
                    Dim aBtm As Double, bBtm As Double, cBtm As Double, dBtm As Double, tempBoundary As Double
                    planeVolString.returnPlane(aBtm, bBtm, cBtm, dBtm, tempBoundary)

                    With volumeData
                        .bottomIsFlat = True
                        .computeFlatPlaneValuesABCD(aBtm, bBtm, cBtm, dBtm, tempBoundary)
                    End With


                Case Else

                    bottomSurfaceNo = findSurface(bottomName)

                    If bottomSurfaceNo = 0 Then
                        errorList.Add(("Error.  Surface name missing  " & bottomName))
                        Exit Sub
                    End If
                    ' The bottom adjustment is always applied on this path. The top adjustment is
                    ' skipped when it is within 0.0001 of zero.
                    setupsurface(bottomSurfaceNo)

                    bottomSur = New clsDelaunay
                    SurfaceList(bottomSurfaceNo).surface.deepClone(bottomSur)
                    bottomSur.adjustHeights(command.bottomSurfaceHeightAdjustment)

                    'adjustheights of bottom dtm
            End Select

            'adjust heights of top dtm
            If Math.Abs(command.topsurfaceHeightAdjustment) > 0.0001 Then topSur.adjustHeights(command.topsurfaceHeightAdjustment)

            'we have to test the boundaries and set up the list of triangles
            'if required.  If not we can just use all the triangles
            processlist = New List(Of Integer)
            'if the bottom surface is planar we test only the top triangulation otherwise the two triangulations



            If boundary.elementID <> "" Then
                Dim justOuter As New clsDTMLabelling
                Dim keepBdyType = boundary.bdyType
                'here we set up the boundary from the test for the volumes
                boundary.bdyType = "Outer"
                justOuter.INPUTbdyPoly.bdyList.Add(boundary)
                ' Treating this one boundary as an outer boundary makes testBoundary fill
                ' processlist with only the top triangles inside it.
                testBoundary(topSur, justOuter, False, True, processlist, False, False)
                boundary.bdyType = keepBdyType
            Else
                topSur.returnTriangleList(processlist)
            End If

            Dim badtringle As Boolean = False
            For Each tri In processlist
                If tri = 73 Then
                    badtringle = True
                End If

                ' The top triangle's plane coefficients are written into volumeData and
                ' overwritten for every triangle. computeVolumes for this triangle must use them
                ' before the loop moves on.
                topSur.computeABCDForPlane(tri, volumeData.aTop, volumeData.bTop, volumeData.cTop, volumeData.dTop)

                ' The list is replaced for every triangle, so the bottom surface is only tested
                ' against the outline of the current top triangle.
                dtmLabelsTop.INPUTbdyPoly.bdyList = New List(Of clsDTMBDYPoly0)
                topSur.addTriangleBdy(tri, dtmLabelsTop.INPUTbdyPoly.bdyList)

                If volumeData.bottomIsFlat Then
                Else
                    testBoundary(bottomSur, dtmLabelsTop, False, True, bottomProcessList, True, False)
                End If
                If badtringle Then

                End If

                If volumeData.bottomIsFlat Then
                    topSur.computeVolumes(Nothing, 0, tri, volumeData)
                Else
                    ' Each bottom triangle found under the current top triangle adds its share
                    ' into the same volumeData. The totals therefore build up across all triangle
                    ' pairs for this boundary.
                    For Each triangleb In bottomProcessList
                        bottomSur.computeVolumes(topSur, tri, triangleb, volumeData)
                    Next
                End If

            Next
            ' The summary is added only after every triangle inside this boundary has been
            ' processed.
            volumesOutput.Add(volumeData)
        Next
    End Sub

    Public Sub addPolyBdyAsBreakLines(ByVal topSurface As clsDelaunay, ByVal showPoly As List(Of clsDTMBDYPoly0), ByVal makeupsurfacefromboundary As clsDelaunay)
        Dim x As clsDelaunaySection1
        Dim bdylist As New List(Of sectionTYPEQZ)
        ' At 0.003 m spacing, a 30 m boundary side is read as about 10000 samples.
        Dim spacer As Double = 0.003  'm for sampling dtm level to ensure boundary goes to the same level as dtm
        Dim mysection As sectionTYPEQZ

        For Each boundary In showPoly
            'need to add sampling form dtm, ensure xy nodes on boundary dtmand convert to break lines
            bdylist = New List(Of sectionTYPEQZ)

            boundary.readPolyLine(spacer)
            ' Boundary coordinates are read from index 1, and each step samples the segment from
            ' vertex pppp to pppp+1.
            For pppp = 1 To UBound(boundary.bdycoords) - 1
                If topSurface.sampleElevations(boundary.bdycoords(pppp).x, boundary.bdycoords(pppp).y, boundary.bdycoords(pppp + 1).x, boundary.bdycoords(pppp + 1).y, x, False) Then
                    ' Only the start point of each sampled piece is kept, and the last piece of
                    ' each segment is left out. The next segment starts again at the shared
                    ' vertex. Segments where sampling returns False add nothing.
                    For n = 0 To x.sects.Count - 2
                        mysection = New sectionTYPEQZ
                        mysection.xQZ = x.sects(n).x1
                        mysection.yQZ = x.sects(n).y1
                        mysection.levelQZ = x.sects(n).z1
                        bdylist.Add(mysection)
                    Next n
                End If
            Next
            ' Each boundary is sent in its own addPoly call, so separate boundaries are not joined.
            makeupsurfacefromboundary.addPoly(bdylist, "BDY")
        Next

    End Sub

    Public Sub makeContourList(ByRef values As List(Of clscontourValueAndSetting), ByVal dtmLabelSettings As clsDTMLabelling, ByVal surf As clsDelaunay)
        Dim conthold As clscontourValueAndSetting
        Dim interval As Double
        Dim startcontour As Double
        Dim lowcontourValue As Double
        Dim highContourValue As Double
        Dim blnSkipIfMajor As Boolean
        Dim chkblnSkipIfMajor As Boolean

        ' Item 0 holds the major contours, item 1 the minor contours, and items from 2 on hold
        ' single user levels.
        If dtmLabelSettings.contourSpecification.Item(0).chkDraw = "1" Then
            chkblnSkipIfMajor = True
        Else
            chkblnSkipIfMajor = False
        End If

        values = New List(Of clscontourValueAndSetting)

        'entering here, we know that the tick box to draw contours has been ticked
        surf.returnLevelRange(lowcontourValue, highContourValue)
        ' A low level below -1e29 is treated as unset, and contours then start 100 below the high
        ' level.
        If lowcontourValue < -1.0E+29 Then lowcontourValue = highContourValue - 100

        'make contour list
        If dtmLabelSettings.contourSpecification.Item(1).chkDraw = "1" Then
            interval = dtmLabelSettings.contourSpecification(1).value
            startcontour = computeStartContour(interval, lowcontourValue)
            ' The 0.0001 tolerance lets a contour that falls exactly on the high level, give or
            ' take rounding, still be drawn.
            While startcontour <= highContourValue + 0.0001
                blnSkipIfMajor = False
                ' When majors are drawn, a minor that falls on a major level is left out so the
                ' same level is not listed twice.
                If chkblnSkipIfMajor Then
                    If contourisMajor(startcontour, dtmLabelSettings.contourSpecification.Item(0).value) Then blnSkipIfMajor = True
                End If

                If blnSkipIfMajor = False Then
                    conthold = New clscontourValueAndSetting
                    conthold.setting = contourType.minor
                    conthold.value = startcontour
                    values.Add(conthold)
                End If
                startcontour = startcontour + interval
            End While
        End If

        ' Majors are added after all minors, and user levels after both, so values is not sorted
        ' by level.
        If chkblnSkipIfMajor Then
            interval = dtmLabelSettings.contourSpecification.Item(0).value
            startcontour = computeStartContour(interval, lowcontourValue)
            While startcontour <= highContourValue + 0.0001
                conthold = New clscontourValueAndSetting
                conthold.setting = contourType.major
                conthold.value = startcontour
                values.Add(conthold)

                startcontour = startcontour + interval
            End While
        End If

        For x As Integer = 2 To dtmLabelSettings.contourSpecification.Count - 1
            If dtmLabelSettings.contourSpecification.Item(x).chkDraw = "1" Then
                ' A user level outside the surface's level range gets no contour.
                If inBetweenWithTolerance(dtmLabelSettings.contourSpecification.Item(x).value, lowcontourValue, highContourValue, 0.0001) Then
                    conthold = New clscontourValueAndSetting
                    conthold.setting = contourType.user
                    conthold.value = dtmLabelSettings.contourSpecification.Item(x).value
                    values.Add(conthold)
                End If
            End If
        Next
    End Sub

    Public Function computeStartContour(ByVal contourInt As Double, ByVal lowvalue As Double) As Double
        Dim startcontour As Double
        ' For example, interval 0.5 and low 12.37 give 0.5 × Floor(24.74) = 12.0. Interval 1 and
        ' low -3.2 give -4. An interval of 0 gives NaN, so the calling loops add nothing.
        startcontour = contourInt * Math.Floor((lowvalue / contourInt))
        ' Rounding to 5 decimals removes floating point drift from the multiply.
        Return Math.Round(startcontour, 5)

    End Function
    Public Sub setSurfaceToNew(ByVal surfno As Integer, ByVal newSurface As clsDelaunay)
        Me.SurfaceList(surfno).surface = newSurface
    End Sub

    Public Sub twoDExtents(ByVal coords() As Double, ByRef xMin As Double, ByRef xmax As Double, ByRef ymin As Double, ByRef yMax As Double, ByRef zmin As Double, ByRef zmax As Double)
        xMin = 1.0E+30
        ymin = 1.0E+30

        xmax = -1.0E+30
        yMax = -1.0E+30

        ' The z range is set to span -1e29 to 1e29 instead of being measured, so a 2D extent used
        ' as the set range in inRange accepts any z.
        zmin = -1.0E+29
        zmax = 1.0E+29

        ' coords holds x,y pairs. With an empty array the loop does not run, and the min values
        ' stay above the max values.
        For i As Integer = 0 To UBound(coords) - 1 Step 2
            xMin = Math.Min(xMin, coords(i))           'xmin, ymin is the offset from which all other 'picks'
            xmax = Math.Max(xmax, coords(i))           'are determined
            ymin = Math.Min(ymin, coords(i + 1))
            yMax = Math.Max(yMax, coords(i + 1))
        Next
    End Sub
    Public Sub threeDExtents(ByVal coords() As Double, ByRef xMin As Double, ByRef xmax As Double, ByRef ymin As Double, ByRef yMax As Double, ByRef zMin As Double, ByRef zmax As Double)
        xMin = 1.0E+30
        ymin = 1.0E+30
        zMin = 1.0E+30

        xmax = -1.0E+30
        yMax = -1.0E+30
        zmax = -1.0E+30

        ' coords holds x,y,z triples, read three at a time.
        For i As Integer = 0 To UBound(coords) - 1 Step 3
            xMin = Math.Min(xMin, coords(i))           'xmin, ymin is the offset from which all other 'picks'
            xmax = Math.Max(xmax, coords(i))           'are determined
            ymin = Math.Min(ymin, coords(i + 1))
            yMax = Math.Max(yMax, coords(i + 1))
            zMin = Math.Min(zMin, coords(i + 2))
            zmax = Math.Max(zmax, coords(i + 2))
        Next
    End Sub

    Public Function inRange(ByVal setxmin As Double, ByVal setxmax As Double, ByVal setymin As Double, ByVal setymax As Double, ByVal setZmin As Double, ByVal setZMax As Double,
                              ByVal xmin As Double, ByVal xmax As Double, ByVal ymin As Double, ByVal ymax As Double, ByVal zmin As Double, ByVal zmax As Double) As Boolean
        ' Both ends of the tested box must lie inside the set range on all three axes. The first
        ' axis that fails returns False.
        If inBetweenWithTolerance(xmin, setxmin, setxmax, 0.0001) And inBetweenWithTolerance(xmax, setxmin, setxmax, 0.0001) Then
        Else
            Return False
        End If
        If inBetweenWithTolerance(ymin, setymin, setymax, 0.0001) And inBetweenWithTolerance(ymax, setymin, setymax, 0.0001) Then
        Else
            Return False
        End If
        If inBetweenWithTolerance(zmin, setZmin, setZMax, 0.0001) And inBetweenWithTolerance(zmax, setZmin, setZMax, 0.0001) Then
        Else
            Return False
        End If
        Return True

    End Function

    Public Function returnARDDTMList() As List(Of String)
        Dim ans As New List(Of String)

        ' Only C3D entries are skipped here. Deleted entries are listed, unlike in
        ' returnlastSurface and createGUIDLookUp.
        For n = 1 To UBound(SurfaceList)
            If SurfaceList(n).isC3d = False Then
                If isGUID(SurfaceList(n).name) Then
                    ans.Add(roadBridge.nameForGradingGUID(SurfaceList(n).name))
                Else
                    ans.Add(SurfaceList(n).name)
                End If
            End If
        Next n
        Return ans
    End Function
    'the basic design surface is imported as a dtm with data points carrying code information.
    'create a pointlist with a new code to identify each triangle.
    'ensure at the start of each code block there is a start of file statement (S) and a code identifier
    Public Sub writeFLTFile(ByVal surfacename As String, ByVal pointlist As List(Of clsSAPoints))
        Dim fullfilepath As String
        Dim lines As New List(Of String)
        Dim filen As String
        filen = pbFixed(zdat.filePaths.tempDirectory) & surfacename & ".flt"
        fullfilepath = filen
        Dim pointContainer As New List(Of clsSAContainer)

        Dim SaPointContainer As New clsSAContainer
        ' Reading starts at index 1, so pointlist(0) is never written and fewer than two points
        ' throws.
        Dim storeCode As String = pointlist(1).code
        SaPointContainer.pts.Add(pointlist(1))
        SaPointContainer.code = storeCode
        pointContainer.Add(SaPointContainer)

        'create the set of collection of points as objects in the List(of ClsSAcontainer)
        For ic As Integer = 2 To pointlist.Count - 1
            ' Only runs of the same code next to each other are grouped. A code that comes back
            ' later starts a new block with its own "S" line.
            If pointlist(ic).code = storeCode Then
                SaPointContainer.pts.Add(pointlist(ic))
            Else
                SaPointContainer = New clsSAContainer
                pointContainer.Add(SaPointContainer)
                SaPointContainer.pts.Add(pointlist(ic))
                SaPointContainer.code = pointlist(ic).code
                storeCode = pointlist(ic).code
            End If
        Next

        're-create a succesful flt file
        For Each sets In pointContainer
            If sets.pts.Count > 0 Then
                Dim sflag As Boolean = True
                For Each item In sets.pts
                    If sflag Then
                        ' The first point of each block is written as "S <point> <code>". The rest
                        ' of the block's points are written without a code.
                        lines.Add("S " & item.makestring & " " & item.code)
                        sflag = False
                    Else
                        lines.Add(item.makestring)
                    End If
                Next
            End If
        Next


        ' Any earlier .flt file of the same name in the temp directory is overwritten.
        Call IO.File.WriteAllLines(filen, lines.ToArray)
        Dim text As String = "C3D-" & surfacename

    End Sub
    'add to the points at the start of a new triangle list a start of survey and an identifier
    'keep a list of all points in each triangle and put them in with the appropriate code

    Public Sub writeFLTFile(ByVal surfacename As String, ByVal excludeBats As Boolean, ByVal threeDList As cls3DCoordinateList, ByVal makeBoundary As Boolean, ByVal makeHideBoundary As Boolean)

        Dim fullfilepath As String
        Dim lines As New List(Of String)
        Dim surfaceno As Integer
        Dim filen As String

        surfaceno = zdat.mysurface.findSurface(surfacename)

        ' When the surface cannot be found, a message is shown and no file is written.
        If surfaceno <= 0 Then
            MsgBox("Error. The CSD surface " & surfacename & " does not exist", MsgBoxStyle.OkOnly, "Civil Site Design")
            Exit Sub
        End If
        setupsurface(surfaceno)  'make sure it exists in the overall delaunay triangulation algorithm.
        ' The surface writes its lines first, and the 3D coordinate list is added after them.
        Me.SurfaceList(surfaceno).surface.writeFLTFile(surfacename, fullfilepath, excludeBats, lines)

        If threeDList IsNot Nothing Then
            If threeDList.coordList.Count > 0 Then threeDList.writeFltFile(lines)
        End If

        filen = pbFixed(zdat.filePaths.tempDirectory) & surfacename & ".flt"
        fullfilepath = filen
        Call IO.File.WriteAllLines(filen, lines.ToArray)
        Dim text As String = "C3D-" & surfacename
    End Sub

    Public Sub returnTriangle(ByVal surfNo As Integer, ByVal triNum As Integer)
        If surfNo = 0 Then Exit Sub
        Me.SurfaceList(surfNo).surface.lookattriangle(triNum)
    End Sub

    Public Sub writeTriangles(ByVal surfNo As Integer)
        If surfNo = 0 Then Exit Sub
        If Me.SurfaceList(surfNo).isC3d = True Then Exit Sub
        setupsurface(surfNo)
        Me.SurfaceList(surfNo).surface.writetriangles(Me.SurfaceList(surfNo).name)
    End Sub

    Public Sub writeAllTriangles(ByVal surfNo As Integer)
        If surfNo = 0 Then Exit Sub
        If Me.SurfaceList(surfNo).isC3d = True Then Exit Sub
        setupsurface(surfNo)
        Me.SurfaceList(surfNo).surface.writeAlltriangles(Me.SurfaceList(surfNo).name)

    End Sub
    Public Sub zoompts(ByVal surfNo As Integer, ByVal p1 As Integer, ByVal p2 As Integer)
        zdat.mysurface.SurfaceList(surfNo).surface.zoompts(p1, p2)
    End Sub

    Public Sub Zoomtriangle(ByVal surfNo As Integer, ByVal t1 As Integer)
        setupsurface(surfNo)
        zdat.mysurface.SurfaceList(surfNo).surface.zoomTriangle(t1)
    End Sub
    Public Sub renameSUrface(ByVal surfaceName As String)

    End Sub

    Public Function returnlastSurface() As String
        ' Searching from the end returns the last live, non-C3D surface, passing over "aza_qzazq".
        ' It returns "" when there is none.
        For n = UBound(SurfaceList) To 1 Step -1
            If SurfaceList(n).isC3d = False Then
                If SurfaceList(n).deleted = False Then
                    If SurfaceList(n).name <> "aza_qzazq" Then
                        Return SurfaceList(n).name
                    End If
                End If
            End If
        Next n
        Return ""
    End Function

    Public Sub createDummySUrface(ByVal surfacename As String)
        ' An existing surface of this name is left as it is, so no duplicate dummy is made.
        If findSurface(surfacename) > 0 Then Exit Sub

        Dim errMess As String = "Warning.  Dummy surface added for"
        errMess = errMess & "  " & surfacename
        Dim dummyReport As New clsErrorReport(errMess, errorlevel.iswarning)
        dummyReport.surfacetofix = surfacename
        dummyReport.fixlist.Add(routinetofix.createsurface)
        addglobalerror(dummyReport)
        Dim dummydtm As New clsDelaunay
        dummydtm.createdummy()
        Dim cnt As Integer = UBound(SurfaceList) + 1
        ' The dummy goes into a new slot at the end. This needs SurfaceList to have been allocated
        ' already.
        ReDim Preserve SurfaceList(cnt)
        SurfaceList(cnt) = New clsSurfaceType
        With SurfaceList(cnt)
            ' The dummy is marked read-only, imported and already read, with contours and triangle
            ' import off, so nothing tries to load or draw it as real data.
            .isReadOnly = True
            .isImported = True
            .name = surfacename
            .surface = dummydtm
            .isC3d = False
            .baseFilePath = ""
            .dataRead = True
            .dtmLabels = New clsDTMLabelling
            .dtmLabels.chkDrawContours = "0"
            .dtmLabels.chkImportTriangles = "0"
            .isDummy = True
        End With
    End Sub


    Public Sub createGUIDLookUp(ByVal forceUpdate As Boolean)
        If Me.guidlookup Is Nothing Or forceUpdate = True Then
            guidlookup = New Dictionary(Of String, clsMatchedStrings)
            Dim newMatch As clsMatchedStrings
            For I As Integer = 1 To UBound(SurfaceList)
                If Me.SurfaceList(I).deleted Then Continue For
                If Me.SurfaceList(I).isC3d Then Continue For
                If isGUID(Me.SurfaceList(I).name) Then
                    Dim alName As String = roadBridge.nameForGradingGUID(Me.SurfaceList(I).name)
                    newMatch = New clsMatchedStrings(Me.SurfaceList(I).name, alName)
                    ' Dictionary.Add throws if two live surfaces have names that differ only by
                    ' case.
                    Me.guidlookup.Add(UCase(newMatch.oldName), newMatch)
                Else
                    ' Names that are not GUIDs map to themselves, so lookups still find them.
                    newMatch = New clsMatchedStrings(Me.SurfaceList(I).name, Me.SurfaceList(I).name)
                    Me.guidlookup.Add(UCase(newMatch.oldName), newMatch)
                End If
            Next
        End If
    End Sub

    Private Function guidFromAlName(ByVal alName As String) As String
        Me.createGUIDLookUp(False)
        ' When no display name matches, the trimmed upper-cased input is returned, not the
        ' caller's original text.
        alName = Trim(UCase(alName))
        For Each pair As KeyValuePair(Of String, clsMatchedStrings) In Me.guidlookup
            If Trim(UCase(pair.Value.newName)) = alName Then
                Return pair.Value.oldName
            End If
        Next pair
        Return alName
    End Function
    'takes a data string from INI file and strips guid or handles guids and
    'names in reading TIN files.

    Public Function guidstuffSUrface(ByVal strData As String, ByVal mode As GUIDSTuff) As String
        ' read maps a display name to the stored name. write and output map the other way.
        ' removeGUID changes only GUID strings. Any other mode returns Nothing.
        If mode = GUIDSTuff.read Then
            Return guidFromAlName(strData)
        ElseIf mode = GUIDSTuff.write Then
            Return alNameFromGUID(strData)
        ElseIf mode = GUIDSTuff.output Then
            Return alNameFromGUID(strData)
        ElseIf mode = GUIDSTuff.removeGUID Then
            If isGUID(strData) Then
                Return alNameFromGUID(strData)
            Else
                Return strData
            End If
        End If

    End Function

    Private Function alNameFromGUID(ByVal guid As String) As String
        Me.createGUIDLookUp(False)
        Dim Data As String = UCase(guid)
        If Me.guidlookup.ContainsKey(Data) Then
            Dim newMatch As clsMatchedStrings = Me.guidlookup(Data)
            Return newMatch.newName
        Else
            ' An unknown key returns the input unchanged, with its original case.
            Return guid
        End If

    End Function

    Private Class clsFuzzList
        Public triNum As Integer
        Public sideList(3) As Integer
    End Class

    Private Structure bdyTYPE
        Dim bdyLine As Acad3DPolyline
        Dim bType As Integer
        Dim desc As String
        Dim flag As Boolean
    End Structure

    Public Delegate Sub surfaceBuiltEventHandler(ByVal name As String)

    Private Structure triToLayerTYPE
        Dim code1 As String
        Dim colour As myColourRec
        Dim layName As String
        Dim layer As AcadLayer
    End Structure

End Class

Public Class MVC3DSurfaceBoundaries

    Public _Name As String
    Public _BDYPoints As List(Of BELVETECGeom.point)
    Public _BDYPoints2d As List(Of BELVETECGeom.point)
    Public _HideBoundary As Boolean = False

    Public Sub New(ByVal Name As String, ByVal BDYPoints As List(Of BELVETECGeom.point), ByVal BDYPoints2d As List(Of BELVETECGeom.point), ByVal HideBoundary As Boolean)

        _Name = Name
        _BDYPoints = BDYPoints
        _BDYPoints2d = BDYPoints2d
        _HideBoundary = HideBoundary

    End Sub

    ''' <summary>
    ''' The signed shoelace area is positive when the points run anticlockwise with x to the right
    ''' and y up. The square (0,0),(1,0),(1,1),(0,1),(0,0) gives 0.5 × (2 − 0) = 1, so True.
    ''' </summary>
    Public Shared Function SentidoPoli(ByVal pto3DPoli As Point3dCollection) As Boolean
        Dim nFilas As Integer = pto3DPoli.Count
        Dim matrizPolilinea(nFilas, 2) As Double
        Dim ListaUnoPositivo As New ArrayList
        Dim ListaDosPositivo As New ArrayList
        Dim PrimerSumatorioPositivo As Double = 0.0
        Dim SegundoSumatorioPositivo As Double = 0.0
        Dim CalculoAreaSigno As Double = 0

        'Cargar matriz polilinea
        For fil As Integer = 0 To nFilas - 1
            matrizPolilinea(fil, 0) = pto3DPoli(fil).X
            matrizPolilinea(fil, 1) = pto3DPoli(fil).Y
            matrizPolilinea(fil, 2) = pto3DPoli(fil).Z
        Next

        'Cargar listas con los productos cruzados de las coordenadas
        For i As Integer = 0 To nFilas - 2
            ListaUnoPositivo.Add(matrizPolilinea(i, 0) * matrizPolilinea(i + 1, 1))
            ListaDosPositivo.Add(matrizPolilinea(i + 1, 0) * matrizPolilinea(i, 1))
        Next

        'Calcular sumatorios
        For ii As Integer = 0 To ListaUnoPositivo.Count - 1
            PrimerSumatorioPositivo += ListaUnoPositivo(ii)
            SegundoSumatorioPositivo += ListaDosPositivo(ii)
        Next

        'Calcular areas
        CalculoAreaSigno = 0.5 * (PrimerSumatorioPositivo - SegundoSumatorioPositivo)
        ' Zero area, including an empty collection, returns False.
        If CalculoAreaSigno > 0 Then
            Return True
        Else : Return False
        End If
    End Function

End Class

Public Class BELVETECUpdatePipeNetworks

    Public Shared Sub update()
        Dim cdData As clsALLData
        cdData = returnCurrentDrawing()

        cdData.checkpitoffsets()
        cdData.pitRoadOffsets.createClone()
        Dim def As clsDefaultValues = zdat.myDefaults
        Dim storeValDrain As Double
        storeValDrain = def.defaultDub(1000.0#, 1000.0#)
        roadBridge.getOldPipeData("", "")
        ' ToString formats the value using the current culture.
        roadBridge.getOldPipeData("ROADPIPES", storeValDrain.ToString)

    End Sub
End Class

Public Class BELVETECDesignContraintRibbon
    Public Shared currentIndex As Integer = -1

End Class

Public Class BELVETECDesignDataEnums

    Public Enum BELVETECAndOr
        noSecondPoint
        _And
        _Or
    End Enum

    Public Enum BELVETECCodeSetOrIncrement
        setValue
        incrementValue
    End Enum

    Public Enum BELVETECInsertCodeMethod
        relativeToCode
        fixedDistance
        useAlignment
    End Enum

    Public Enum BELVETECCodeBeforeOrAfter
        before
        after
    End Enum

    Public Enum BELVETECWidenMethod
        changeOffsetandLevel
        changeOffsetKeepLevel
    End Enum

    Public Enum BELVETECCodeLeftOrRight
        left
        right
        both
    End Enum

    Public Enum BELVETECCodeSlopeOrVertical
        slope
        vertical
    End Enum

    Public Enum BELVETECCopyCodeMethod
        fullPosition
        justLevel
    End Enum

    Public Enum BELVETECStringReferenceMethod
        holdOffsetandLevel
        changeOffsetandLevel
        holdLevelChangeOffset
        holdSlopeChangeOffset
        holdOffsetChangeLevel
    End Enum

    Public Enum BELVETECAlignmentSlopeandOffset
        atEndOfSection
        atStartOfSection
        betweenSectionStartEnd
        betweenClandSectionEnd
        midWayBetweenSectionStartEnd
    End Enum

    Public Enum BELVETECDeleteCondition
        cutGreaterThan
        cutLessThan
        fillGreaterThan
        fillLessThan
        always
    End Enum

    Public Enum BELVETECDesignData
        template
        varDeleteSection
        varInsertSection
        varInsertwithInterpolatedLevels
        varLinearlyVary
        varSetCodeToMatchSurface
        varSetCodeToAlignment
        varSetAlignmentSlopeOffset
        varSetCodeToString
        varInsertCodeAndMatchToSurface
        varDeleteAllSectionsOutside
        varCopyCodes
        varSetCodeFromOtherCodes
        varConditionalDelete
        varComment
        ''' <summary>
        ''' This has the same value, 14, as varComment, and the members after it run from 15 to 22.
        ''' Reordering or inserting members changes these values.
        ''' </summary>
        desConFromAlignmentDesign = 14
        desConFromCodeDesign
        desConFromAlignmentExisting
        desConFromString
        desConFromStringAlignment
        desConFromCode
        batSlope
        batFixedWidth
        tableDrain

    End Enum

    Public Enum BELVETECYesNo
        yes
        no
    End Enum

    Public Enum desConType
        ProjectDesignAlignment
        ProjectDesignCode
        ProjectSurfaceAlignment
        ShowStringProfile
        ShowSurfaceAlignment
        ShowSurfaceCode

    End Enum


End Class

Public Class BELVETECDesignDataLabel
    Public LabelIndex As Integer
    Public DesignDataIndex As Integer
    Public DesignData As New List(Of String)
    Public Chainage As String
    Public RoadName As String
    Public AlignmentIndex As Integer
    Public RoadIndex As Integer

End Class

' Holds one drainage network's settings, pits and pipes, and finds where its pipes cross or run
' close to pipes of every network in drawingData.pipenetworks. buildPipeIndex must run first to
' fill two R-tree indexes, one wide and one tight. computeOverlapsAllNetworksWithThisNetwork then
' searches those indexes with each foreign pipe. intersectPipes or projectPipes turn each hit into
' a short stub pipe, and mergepipelists attaches it to the matching pipe of this network through
' otherpipes. reportOverlapsAndClashes drives that pass, draws the hits and writes a text report,
' while createInList uses nodeIncomingPipeList to place side pipes along a pipe run by chainage.
' Option Compare Text makes every string comparison here case-insensitive, including the network
' GUID checks.
Option Compare Text

Imports Teigha.Geometry
Imports Dijkstra.NET
Imports System.Math
Imports System.IO
Imports System.Windows.Forms


Partial Public Class clsDrainNetwork1
    Implements IGenericDraw
    Public networkDesignData As clsnetworkSettings
    Public formSettings As List(Of clsDataStorage)

    Public txtsNetworkName As clsDataStorage
        Public cboNetworkType As clsDataStorage
        Public cboDefaultClass As clsDataStorage

        Public cboDefaultSize As clsDataStorage
    Public cboDesignSurface As clsDataStorage
    Public cboExistingSUrface As clsDataStorage
    Public cboLocation As clsDataStorage
    Public cboReturnPeriodMajor As clsDataStorage
    Public cboReturnPeriodMinor As clsDataStorage
    Public chkUseClass As clsDataStorage
    Public chkUseName As clsDataStorage
    Public chkDrawSimple As clsDataStorage
    Public networkNumber As clsDataStorage
    Public networkGUID As clsDataStorage
    Public txtdMinimumSlopePercen As clsDataStorage
    Public txtdMinDropm As clsDataStorage
    Public txtdSumpm As clsDataStorage
    Public chkNumberNodes As clsDataStorage
    Public chkPipes As clsDataStorage
    Public cboDrawingLayer As clsDataStorage
    Public txtdNodeSize As clsDataStorage
    Public cboNodeStyle As clsDataStorage
    Public txtdPipeSize As clsDataStorage
    Public cboPipeStyle As clsDataStorage
    Public cbo_CATCH_Layer As clsDataStorage
    Public cbo_CATCH_Marker As clsDataStorage

    Public chkpipeclass As clsDataStorage
    Public chknetworkname As clsDataStorage
    Public chkLoopPermitted As clsDataStorage

    Public dsPitNum As clsDataStorage

    Public layer As String

    Public counters As New clsNetworkCOunters
    Public hasLoop As clsDataStorage

    Public pits As New List(Of clsDrainPits)
    Public pipes As New List(Of clsDrainPipes)
    Private loops As List(Of clsDrainPipes)
    Public profilePipes As List(Of clsDrainPipes)
    Private networkUP As List(Of clsDrainPipes)

    Public pitListByNumber As New Dictionary(Of Integer, clsDrainPits)
    Public pipeListByNumber As Dictionary(Of Integer, clsDrainPipes)
    Public pipeListByUSPit As Dictionary(Of Integer, clsDrainPipes)
    Public pipeDict As Dictionary(Of String, clsDrainPipes)
    Public rationalCatchments As New List(Of clsDrainRationalData)
    Public swmmCatchments As List(Of clsDrainCatchmentSWMM)
    Public exportInformation As clsexporttoswmm
    Public catchmentFlows As New Dictionary(Of String, clsDrainRational1)
    ''' <summary>
    ''' Keyed by a pit's globalPitID and read by createInList and canBeDS; each entry holds the
    ''' pipes entering that node and its outgoing pipe, which may be Nothing.
    ''' </summary>
    Public nodeIncomingPipeList As New Dictionary(Of Integer, clsDrainNodePipes)
    Private tempPitNumbers As Integer
    Public specifiedFlows As New clsPitSpecifiedFlow2
    Public exportToEPANET As clsWaterexporttoepanet
    Public epaNETtables As clsepanetJobTable1

    Private curveNumbers As List(Of Integer)

    Private reservoirList As List(Of clsDrainPits)
    Private tankList As List(Of clsDrainPits)
    Private epaPumps As List(Of clsDrainPipes)

    Public profiles As clsWaterNetworkProfiles1

    ''' <summary>
    ''' Builds one row per pipe, in the order of the pipes list, with one cell per report column
    ''' that returns from returnActualItems.
    ''' </summary>
    Public Function createItems(report As clsDrainReportLists1) As List(Of modStructures.stringHolder)
        Dim actual = report.returnActualItems
        Dim holder As modStructures.stringHolder
        Dim out As New List(Of modStructures.stringHolder)
        For Each pip In pipes
            holder = New modStructures.stringHolder
            ' VB array bounds are inclusive, so this holds actual.Count + 1 strings; cell 0 stays
            ' Nothing and column i goes to cell i + 1.
            holder.text = New String(actual.Count) {}
            out.Add(holder)
            For index = 0 To actual.Count - 1
                holder.text(index + 1) = ""
                ' Only report code 5 fills a value; a column of any other code stays an empty
                ' string. The decimal count comes from CInt on the combo text, so that text must
                ' be numeric.
                Select Case actual(index).fID
                    Case 5
                        Dim dat As torriRia.clsDrainReportCode5 = CType(actual(index), torriRia.clsDrainReportCode5)
                        holder.text(index + 1) = pip.stringValue(dat.cboItem.text, CInt(dat.cboNumDec.text))
                End Select
            Next
        Next
        Return out
    End Function

    Public modified As Boolean
    Public pitFit As Dictionary(Of String, clsPitList)
    Public VGESettings As clsDynamicVGESettings
    Public vgeDepths As clsVGEDpeths1
    Public vgeSUrfaces As clsVGESurface1
    ''' <summary>
    ''' Both indexes stay Nothing until buildPipeIndex runs, and internalSearch then returns empty
    ''' lists, so no clashes are found.
    ''' </summary>
    Private pipeIndex As myBoundingBox.RTree(Of clsDrainPipes)
    Private tightIndex As myBoundingBox.RTree(Of clsDrainPipes)
    Public pitsbycoords As New Dictionary(Of String, clsDrainPits)
    Private bigTrans As clsTranslate1
    ''' <summary>
    ''' Leaves every pipe with an empty, non-null otherpipes list, so the clash pass can add to it
    ''' and the report can test Count.
    ''' </summary>
    Public Sub clearOtherPipesList()
        For Each pip In pipes

            If pip.otherpipes Is Nothing Then
                pip.otherpipes = New List(Of clsDrainPipes)
            Else
                pip.otherpipes.Clear()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds both spatial indexes from the current pipes list and must be called again after
    ''' pipes move or change. Width and extend size the wide boxes; the tight boxes use 0.55 of each
    ''' pipe's total width and an extend of 0.1.
    ''' </summary>
    Public Sub buildPipeIndex(width As Double, extend As Double)
        Dim test As clsMaxMinXY
        pipeIndex = New torriRia.myBoundingBox.RTree(Of clsDrainPipes)(10, 5)
        For Each pip In pipes
            test = pip.createBoundingBox(width, extend)
            ' Bounding box coordinates are stored as Single in the R-tree.
            Dim rect = New myBoundingBox.Rectangle(CSng(test.xMin), CSng(test.yMin), CSng(test.xMax), CSng(test.yMax), 0, 0)
            pipeIndex.Add(rect, pip)
        Next
        tightIndex = New myBoundingBox.RTree(Of clsDrainPipes)(10, 5)
        For Each pip In pipes
            ' The tight index is the one used for crossings, so only pipes whose own width
            ' footprint meets the search rectangle are returned.
            test = pip.createBoundingBox(pip.actualPipe.totalWIdth * 0.55, 0.1)
            Dim rect = New myBoundingBox.Rectangle(CSng(test.xMin), CSng(test.yMin), CSng(test.xMax), CSng(test.yMax), 0, 0)
            tightIndex.Add(rect, pip)
        Next
    End Sub
    ''' <summary>
    ''' Searches with the rectangle spanned by the two pits' coordinates. usetightIndex chooses the
    ''' tight index for crossings or the wide one for near-parallel runs.
    ''' </summary>
    Public Function pipeSearch(pit1 As clsDrainPits, pit2 As clsDrainPits, usetightIndex As Boolean) As List(Of clsDrainPipes)
        If usetightIndex = True Then
            Return internalSearch(pit1.x, pit1.y, pit2.x, pit2.y, tightIndex)
        Else
            Return internalSearch(pit1.x, pit1.y, pit2.x, pit2.y, pipeIndex)
        End If
    End Function
    Public Function pipeSearch(x1 As Double, y1 As Double, x2 As Double, y2 As Double, usetightIndex As Boolean) As List(Of clsDrainPipes)
        If usetightIndex = True Then
            Return internalSearch(x1, y1, x2, y2, tightIndex)
        Else
            Return internalSearch(x1, y1, x2, y2, pipeIndex)
        End If
    End Function

    ''' <summary>
    ''' Returns the pipes whose stored boxes intersect the rectangle with corners (x1, y1) and (x2,
    ''' y2).
    ''' </summary>
    Private Function internalSearch(x1 As Double, y1 As Double, x2 As Double, y2 As Double, index As myBoundingBox.RTree(Of clsDrainPipes)) As List(Of clsDrainPipes)
        ' The index is Nothing before buildPipeIndex runs, so an empty list is returned in that
        ' case.
        If index Is Nothing Then Return New List(Of clsDrainPipes)
        Dim checkrect As New myBoundingBox.Rectangle(CSng(x1), CSng(y1), CSng(x2), CSng(y2), 0, 0)
        Dim pipeList = index.Intersects(checkrect)
        Return pipeList

    End Function
    ''' <summary>
    ''' Runs the full clash pass, then shows the results three ways: red polylines in the drawing, a
    ''' Clashes.txt report in the temp directory, and a display of that file.
    ''' </summary>
    Public Sub reportOverlapsAndClashes()


        ' This step must come first because it fills each pipe's otherpipes; the elevation update
        ' then works on those entries.
        computeOverlapsAllNetworksWithThisNetwork()
        updateforeighElevations()
        Dim dsPit As clsDrainPipes

        Dim txt As New List(Of String)
        Dim mypolyLine As clsAutocadPolyLine
        Dim layercrossing As String = "Red"
        Dim mypolylineList As New clsMyObjectCollection()
        mypolylineList.updatePolyLines = True

        ' Only pipes that picked up at least one foreign stub appear in the report.
        For Each pip In pipes
            If pip.otherpipes Is Nothing Then Continue For
            If pip.otherpipes.Count = 0 Then Continue For

            ' Each entry in otherpipes is a stub built by intersectPipes or projectPipes, and
            ' projections.foreignPipe points back to the real pipe of the other network.
            txt.Add("Checking (Network " & txtsNetworkName.text & ") Pipe " & pip.globalPipeID & "  Length " & myUtility.fPbFormat(pip.ch.length, 10, 3))
            For Each p In pip.otherpipes
                dsPit = p.projections.foreignPipe
                mypolyLine = p.makepolyline
                mypolyLine.polyLineLayer = layercrossing
                mypolylineList.polylines.Add(mypolyLine)
                txt.Add(" ")
                txt.Add("Crossing [Network " & dsPit.network.txtsNetworkName.text & "] Pipe " & dsPit.globalPipeID)

                txt.Add(" ")
                ' For an intersection stub, DS1Pit is the crossing point itself, so one point is
                ' enough to place it on both pipes.
                If p.projections.projectionsType = pipeClash.intersect Then
                    txt.Add("Intersects x=" & myUtility.fPbFormat(p.DS1Pit.x, 10, 3) & " Y= " & myUtility.fPbFormat(p.DS1Pit.y, 10, 3))
                    txt.Add(" ")
                    Dim d1Main As Double = pip.distancefromds(p.DS1Pit)
                    ' The remaining distance gives the offset from the upstream end; for example,
                    ' a 20 m pipe crossed 7.5 m from DS is 12.5 m from US.
                    Dim d2Main = (pip.ch.length - d1Main)
                    txt.Add("Distance Checking from DS " & myUtility.fPbFormat(d1Main, 10, 3) & "  from US " & myUtility.fPbFormat(d2Main, 10, 3))


                    Dim d1Foreign As Double = dsPit.distancefromds(p.DS1Pit)
                    Dim d2Foreign = (dsPit.ch.length - d1Foreign)
                    txt.Add("         Crossing from DS " & myUtility.fPbFormat(d1Foreign, 10, 3) & "  from US " & myUtility.fPbFormat(d2Foreign, 10, 3))


                    ' The scratch pipes take the levels of the real pipes, and the invert is then
                    ' replaced with the value interpolated at the crossing. This lets top and
                    ' bottom be shown at that point and not at the pit.
                    Dim checkPipeData As New clsDrainPipes
                    checkPipeData.copyForeignStuff(pip)



                    checkPipeData.ds1PipeLevels.InvertLevel = pip.interpolateInvertLevelFromDS(d1Main)

                    txt.Add("Elevations         Invert      Top    Bottom  ")
                    txt.Add("Check         " & myUtility.fPbFormat(checkPipeData.ds1PipeLevels.InvertLevel, 10, 3) & myUtility.fPbFormat(checkPipeData.ds1PipeLevels.TopLevel, 10, 3) & myUtility.fPbFormat(checkPipeData.ds1PipeLevels.BottomLevel, 10, 3))
                    Dim crossPipeData As New clsDrainPipes
                    crossPipeData.copyForeignStuff(dsPit)
                    ' The foreign pipe uses its own distance from its own DS end, so each invert
                    ' is read along the correct pipe.
                    crossPipeData.ds1PipeLevels.InvertLevel = dsPit.interpolateInvertLevelFromDS(d1Foreign)
                    txt.Add("Crossing      " & myUtility.fPbFormat(crossPipeData.ds1PipeLevels.InvertLevel, 10, 3) & myUtility.fPbFormat(crossPipeData.ds1PipeLevels.TopLevel, 10, 3) & myUtility.fPbFormat(crossPipeData.ds1PipeLevels.BottomLevel, 10, 3))

                Else
                    ' display projections as ends of overlaps
                    txt.Add("Endpts of proj " & myUtility.fPbFormat(p.DS1Pit.x, 10, 3) & " Y= " & myUtility.fPbFormat(p.DS1Pit.y, 10, 3))
                    txt.Add("Endpts of proj " & myUtility.fPbFormat(p.US2Pit.x, 10, 3) & " Y= " & myUtility.fPbFormat(p.US2Pit.y, 10, 3))
                    txt.Add(" ")
                    ' For a projection stub, DS1Pit and US2Pit are the clipped ends of the foreign
                    ' pipe, and both are measured along this network's pipe from its DS end.
                    Dim d1Main As Double = pip.distancefromds(p.DS1Pit)
                    Dim d2Main = pip.distancefromds(p.US2Pit)
                    txt.Add("Distance Checking from DS 1 " & myUtility.fPbFormat(d1Main, 10, 3))
                    txt.Add("Distance Checking from DS 2 " & myUtility.fPbFormat(d2Main, 10, 3))
                    txt.Add("Elevations         Invert      Top    Bottom  ")
                    txt.Add("DS            " & myUtility.fPbFormat(p.DS1PipeLevels.InvertLevel, 10, 3) & myUtility.fPbFormat(p.DS1PipeLevels.TopLevel, 10, 3) & myUtility.fPbFormat(p.DS1PipeLevels.BottomLevel, 10, 3))
                    txt.Add("US            " & myUtility.fPbFormat(p.US2PipeLevels.InvertLevel, 10, 3) & myUtility.fPbFormat(p.US2PipeLevels.TopLevel, 10, 3) & myUtility.fPbFormat(p.US2PipeLevels.BottomLevel, 10, 3))

                    ' This is a Projection
                End If

            Next
        Next
        ' All crossing polylines go into the cache in one call, and then the drawing is flagged
        ' and refreshed so they appear.
        zdat.myCache.addEntities("TROTP", False, Teigha.DatabaseServices.LineWeight.LineWeight000, mypolylineList)
        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()
        ' The report file is overwritten on each run.
        Dim myFile = pbFixed(zdat.filePaths.tempDirectory) & "Clashes.txt"
        File.WriteAllLines(myFile, txt.ToArray)
        displayFile(myFile)
    End Sub
    ''' <summary>
    ''' Asks each pipe of this network to work out elevations for its attached foreign stubs, so it
    ''' only has an effect after the clash pass has filled otherpipes.
    ''' </summary>
    Public Sub updateforeighElevations()
        For Each pip In pipes
            pip.computeForeignElevations()
        Next
    End Sub

    ''' <summary>
    ''' Each found item is attached to a pipe of this network, because the searches run against this
    ''' network's indexes. Every network, this one included, is checked for crossings, but only
    ''' other networks are checked for near-parallel projections.
    ''' </summary>
    Public Sub computeOverlapsAllNetworksWithThisNetwork()

        Dim lists As List(Of clsDrainPipes), projections As List(Of clsDrainPipes)

        ' Clears earlier results so that repeated runs do not pile up duplicate stubs.
        clearOtherPipesList()

        ' This value is passed to projectPipes as the side offset of the clipping box, not as an
        ' angle.
        Dim incBearing As Double = 5
        Dim skip As Boolean
        ' Foreign pipes are searched between their own end pits. Crossings use the tight index,
        ' and intersectPipes skips pipes that share a pit when both pipes are in the same network.
        For Each netw In drawingData.pipenetworks.networks
            ' first lets look for overlaps and clashing on the same
            For Each pip In netw.pipes
                ' Lets look for clashes and crossing
                lists = pipeSearch(pip.ds1Pit, pip.us2Pit, True)
                ' The list may be empty when no index box meets the rectangle; intersectPipes
                ' returns an empty list in that case and the merge then adds nothing.
                projections = intersectPipes(pip, lists)
                mergepipelists(projections)
            Next


            ' Now to look for projections
            skip = False
            ' A network compares equal to itself by GUID text, so it is not projected against its
            ' own pipes.
            If netw.networkGUID.text = networkGUID.text Then skip = True
            If skip = False Then
                For Each pip In netw.pipes
                    ' Projections use the wide index, so pipes that run alongside without crossing
                    ' are also candidates.
                    lists = pipeSearch(pip.ds1Pit, pip.us2Pit, False)
                    projections = projectPipes(pip, lists, incBearing)
                    mergepipelists(projections)


                Next
            End If

        Next

    End Sub

    ''' <summary>
    ''' For each candidate pipe of this network, clips the foreign pipe to a box around the
    ''' candidate and returns one stub per candidate it passes through. Returns an empty list when
    ''' the candidates belong to the foreign pipe's own network; only the first candidate's network
    ''' is checked.
    ''' </summary>
    Public Function projectPipes(foreignPipe As clsDrainPipes, testList As List(Of clsDrainPipes), specifiedoffset As Double) As List(Of clsDrainPipes)
        Dim pipeOut As New List(Of clsDrainPipes)
        If testList Is Nothing Then Return pipeOut
        If testList.Count = 0 Then Return pipeOut
        ' All candidates come from one network's index, so checking the first one stands for the
        ' whole list.
        If foreignPipe.network.networkGUID.text = testList(0).network.networkGUID.text Then Return pipeOut
        Dim newPipe As clsDrainPipes
        Dim fBearing = foreignPipe.pipeBearingDStoUS
        Dim mBearing As Double
        Dim clash As Boolean
        Dim tempTransform As Matrix2d
        Dim mainTransform As Matrix2d
        Dim tempRotation As Matrix2d

        Dim masterRotationInverse As Matrix2d
        Dim vector2 As Vector2d
        Dim tempOrigin As Point2d
        Dim tempEnd As Point2d

        Dim pt1 As Point2d
        Dim pt2 As Point2d


        Dim epsvalue As Double = 0.001
        For Each pip In testList
            If clash And pip.pitMatch(foreignPipe) Then Continue For 'in case both ends of pipe are in the list
            Dim otherPipe As Boolean = False
            mBearing = pip.pipeBearingDStoUS

            ' The stub starts as a copy of the foreign pipe's data and pit coordinates, and its
            ' ends are then moved to the clipped points.
            newPipe = New clsDrainPipes
            newPipe.projections = New clsPipeClash
            newPipe.network = New clsDrainNetwork1
            newPipe.projections.foreignPipe = foreignPipe
            newPipe.projections.mainPipe = pip
            newPipe.copyForeignStuff(foreignPipe)
            newPipe.copyPitXY(foreignPipe)


            ' Rotation by -(π/2 − main bearing) about the origin; combined with the displacement
            ' below, the main pipe is placed in a local frame centred on its midpoint.
            tempRotation = Matrix2d.Rotation(-(PI / 2 - mBearing), Point2d.Origin)
            tempOrigin = New Point2d((pip.ds1Pit.x + pip.us2Pit.x) * 0.5, (pip.ds1Pit.y + pip.us2Pit.y) * 0.5)
            vector2 = New Vector2d(-tempOrigin.X, -tempOrigin.Y)
            tempTransform = Matrix2d.Displacement(vector2)
            tempEnd = New Point2d((pip.ds1Pit.x + pip.us2Pit.x) * 0.5, (pip.ds1Pit.y + pip.us2Pit.y) * 0.5)
            tempEnd = tempEnd.TransformBy(tempTransform)

            ' PreMultiplyBy applies the displacement first and the rotation second, so the main
            ' midpoint goes to the origin before the rotation.
            mainTransform = tempTransform.PreMultiplyBy(tempRotation)

            tempEnd = tempEnd.TransformBy(tempRotation)
            tempEnd = tempEnd.TransformBy(tempTransform)
            ' The clip region is sized from half the main pipe length and the given offset, so for
            ' a 30 m pipe with offset 5 the half sizes are 15 and 5.
            Dim clippt As New clsClip(pip.ch.length * 0.5, specifiedoffset)
            tempEnd = New Point2d(pip.ds1Pit.x, pip.ds1Pit.y)
            tempEnd = tempEnd.TransformBy(mainTransform)

            tempEnd = New Point2d(pip.us2Pit.x, pip.us2Pit.y)
            tempEnd = tempEnd.TransformBy(mainTransform)


            ' The foreign pipe's ends are moved into the main pipe's local frame before clipping.
            Dim x0 As Double = foreignPipe.ds1Pit.x, y0 As Double = foreignPipe.ds1Pit.y, x1 As Double = foreignPipe.us2Pit.x, y1 As Double = foreignPipe.us2Pit.y
            pt1 = New Point2d(x0, y0)
            pt2 = New Point2d(x1, y1)
            pt1 = pt1.TransformBy(mainTransform)
            pt2 = pt2.TransformBy(mainTransform)
            ' When clip returns True, x0, y0, x1 and y1 hold the clipped ends in the local frame
            ' and replace the foreign end coordinates.
            If clippt.clip(pt1, pt2, x0, y0, x1, y1) Then
                otherPipe = True
                ' The inverse transform takes the clipped ends back to drawing coordinates for the
                ' stub.
                masterRotationInverse = mainTransform.Inverse
                pt1 = New Point2d(x0, y0)
                pt1 = pt1.TransformBy(masterRotationInverse)
                newPipe.ds1Pit.x = pt1.X
                newPipe.ds1Pit.y = pt1.Y

                pt2 = New Point2d(x1, y1)
                pt2 = pt2.TransformBy(masterRotationInverse)
                newPipe.us2Pit.x = pt2.X
                newPipe.us2Pit.y = pt2.Y
                newPipe.autocadData.entitytype = pipesEnumNewEntities.line
                newPipe.createalignment()
            End If
            If otherPipe = True Then
                ' An ID of -999 marks the stub ends as points that are not real pits.
                newPipe.ds1Pit.globalPitID = -999
                newPipe.us2Pit.globalPitID = -999
                newPipe.projections.projectionsType = pipeClash.projection
                ' Projected widths at each clipped end use half the foreign pipe's total width
                ' together with both bearings.
                newPipe.projections.projectedWidthOnMainDS6 = newPipe.projectedwidth(newPipe.ds1Pit.x, newPipe.ds1Pit.y, mBearing, fBearing, foreignPipe.actualPipe.totalWIdth * 0.5)
                newPipe.projections.projectedWidthOnMainUS7 = newPipe.projectedwidth(newPipe.us2Pit.x, newPipe.us2Pit.y, mBearing, fBearing, foreignPipe.actualPipe.totalWIdth * 0.5)

                ' Positions of the clipped ends along the main pipe, measured from its DS end; the
                ' report reads these again for its distance lines.
                newPipe.projections.projDist1OnMain8 = pip.distancefromds(newPipe.ds1Pit)
                newPipe.projections.projDist2OnMain9 = pip.distancefromds(newPipe.us2Pit)
                ' Both ends are measured in a straight line from the foreign pipe's DS pit.
                newPipe.projections.projDist1OnForeign10 = myUtility.distance(newPipe.ds1Pit.x, newPipe.ds1Pit.y, foreignPipe.ds1Pit.x, foreignPipe.ds1Pit.y)
                newPipe.projections.projDist2OnForeign11 = myUtility.distance(newPipe.us2Pit.x, newPipe.us2Pit.y, foreignPipe.ds1Pit.x, foreignPipe.ds1Pit.y)
                pipeOut.Add(newPipe)
            End If

        Next

        Return pipeOut
    End Function
    ''' <summary>
    ''' Hands each stub to the main pipe recorded in its projections, through addForeignPipe; an
    ''' empty list does nothing.
    ''' </summary>
    Public Sub mergepipelists(foreignList As List(Of clsDrainPipes))
        Dim mainPipe As clsDrainPipes
        For Each fPip In foreignList
            mainPipe = fPip.projections.mainPipe
            mainPipe.addForeignPipe(fPip)
        Next
    End Sub
    ''' <summary>
    ''' Builds a crossing stub for each candidate pipe that the foreign pipe crosses or touches at
    ''' an end. In the same network, candidates that share a pit with the foreign pipe are skipped.
    ''' </summary>
    Public Function intersectPipes(foreignPipe As clsDrainPipes, testList As List(Of clsDrainPipes)) As List(Of clsDrainPipes)
        Dim pipeOut As New List(Of clsDrainPipes)
        Dim newPipe As clsDrainPipes
        Dim fBearing = foreignPipe.pipeBearingDStoUS
        Dim mBearing As Double
        Dim x As Double, y As Double
        Dim onDistance As Double

        Dim epsvalue As Double = 0.001
        If testList Is Nothing Then Return pipeOut
        If testList.Count = 0 Then Return pipeOut
        Dim spacer As Boolean
        ' spacer is set only when foreign and candidate share a network, as in a network checked
        ' against itself.
        If foreignPipe.network.networkGUID.text = testList(0).network.networkGUID.text Then spacer = True Else spacer = False
        For Each pip In testList
            If spacer And pip.pitMatch(foreignPipe) Then Continue For 'in case both ends of pipe are in the list
            Dim otherPipe As Boolean = False
            mBearing = pip.pipeBearingDStoUS


            ' Lets see if line intersects this pipe
            If myUtility.LineIntersectPts(foreignPipe, pip, x, y, False, 0) Then otherPipe = True ' true if crosses  on line between end point of each other
            ' Lets see if either end of the foreign pipe is on this line
            If otherPipe = False Then If pip.isOnPipe(foreignPipe.ds1Pit.x, foreignPipe.ds1Pit.y, mBearing, epsvalue, onDistance) = True Then x = foreignPipe.ds1Pit.x : y = foreignPipe.ds1Pit.y : otherPipe = True
            ' The checks run in order: a true crossing first, then the foreign DS end lying within
            ' 0.001 of the candidate, then the foreign US end. The first match sets x and y.
            If otherPipe = False Then If pip.isOnPipe(foreignPipe.us2Pit.x, foreignPipe.us2Pit.y, mBearing, epsvalue, onDistance) = True Then x = foreignPipe.us2Pit.x : y = foreignPipe.us2Pit.y : otherPipe = True

            If otherPipe = True Then
                newPipe = New clsDrainPipes
                newPipe.projections = New clsPipeClash
                newPipe.network = New clsDrainNetwork1
                newPipe.projections.foreignPipe = foreignPipe
                newPipe.projections.mainPipe = pip
                newPipe.projections.projectionsType = pipeClash.intersect
                newPipe.copyForeignStuff(foreignPipe)


                ' An ID of -999 marks the stub ends as points that are not real pits.
                newPipe.ds1Pit.globalPitID = -999
                newPipe.us2Pit.globalPitID = -999
                newPipe.ds1Pit.x = x
                newPipe.ds1Pit.y = y
                Dim x1 As Double, y1 As Double
                ' The stub runs from the hit point for 0.1 along the foreign pipe's bearing, which
                ' gives it a direction for createalignment.
                myUtility.sPBBandD(x, y, fBearing, 0.1, x1, y1)
                newPipe.us2Pit.x = x1
                newPipe.us2Pit.y = y1
                newPipe.autocadData.entitytype = pipesEnumNewEntities.line
                newPipe.createalignment()
                ' The hit point is measured straight from the main pipe's DS pit; the report uses
                ' distancefromds for its own output.
                newPipe.projections.distanceMAIN4 = myUtility.distance(x, y, pip.ds1Pit.x, pip.ds1Pit.y)

                newPipe.projections.projectedWidthOnMain5 = newPipe.projectedwidth(x, y, mBearing, fBearing, foreignPipe.actualPipe.totalWIdth * 0.5)

                ' Distances from the hit point to both foreign pits let the foreign pipe's level
                ' be placed at the crossing.
                newPipe.projections.dsPitDistanceForeignPipe2 = myUtility.distance(x, y, foreignPipe.ds1Pit.x, foreignPipe.ds1Pit.y)
                newPipe.projections.usPitDistanceForeignPipe3 = myUtility.distance(x, y, foreignPipe.us2Pit.x, foreignPipe.us2Pit.y)
                pipeOut.Add(newPipe)
            End If
        Next

        Return pipeOut
    End Function

    ''' <summary>
    ''' Lists the pipes that join the run at its pits, other than the run's own pipes, each with a
    ''' chainage offset by half its width. Overlapping entries are then pushed along.
    ''' </summary>
    Public Function createInList(piperun As clsPipeRun) As List(Of clsVGEIncPipe)
        Dim output As New List(Of clsVGEIncPipe)
        Dim dat As clsVGEIncPipe
        Dim startpipe As clsPipe

        Dim pitNum As Integer
        Dim test As Boolean
        For index = 0 To piperun.pipes.Count - 1
            startpipe = piperun.pipes(index)
            ' Only the first pipe adds its DS pit; every pipe then adds its US pit, so each pit of
            ' the run is visited once.
            If index = 0 Then
                pitNum = startpipe.pitNumber(pipelevellocations.dsInvert)
                Dim pitnumList As New List(Of Integer)
                pitnumList.Add(startpipe.pitNumber(pipelevellocations.usInvert))
                pitnumList.Add(startpipe.pitNumber(pipelevellocations.dsInvert))
                If nodeIncomingPipeList.ContainsKey(pitNum) Then
                    Dim nodeinfo = nodeIncomingPipeList(pitNum)
                    Dim pipeList As New List(Of clsDrainPipes)
                    pipeList.AddRange(nodeinfo.incomingPipes)
                    ' The outgoing pipe is checked along with the incoming ones, so a pipe leaving
                    ' the node also counts when it is not part of the run.
                    If Not nodeinfo.outpipe Is Nothing Then pipeList.Add(nodeinfo.outpipe)
                    For Each pip In pipeList
                        test = False
                        ' A pipe is kept unless both of its pits belong to the current run pipe;
                        ' otherwise it is a branch.
                        If Not pitnumList.Contains(pip.ds1Pit.globalPitID) Then
                            test = True
                        ElseIf Not pitnumList.Contains(pip.us2Pit.globalPitID) Then
                            test = True
                        End If
                        If test Then
                            dat = New clsVGEIncPipe
                            ' For example, a DS chainage of 0 and a pipe 0.45 wide give a chainage
                            ' of 0.225.
                            dat.chainage = startpipe.dsChainage + pip.actualPipe.totalWIdth() * 0.5
                            dat.pitNum = pitNum
                            dat.pipe = pip
                            output.Add(dat)
                        End If
                    Next
                End If
            End If
            ' At an upstream pit the next run pipe's pits are also excluded, so the run's own
            ' continuation is not listed as a branch. The last pipe has no next pipe.
            pitNum = startpipe.pitNumber(pipelevellocations.usInvert)
            Dim pitNumList1 As New List(Of Integer)
            pitNumList1.Add(startpipe.pitNumber(pipelevellocations.usInvert))
            pitNumList1.Add(startpipe.pitNumber(pipelevellocations.dsInvert))
            If Not index = piperun.pipes.Count - 1 Then
                pitNumList1.Add(piperun.pipes(index + 1).pitNumber(pipelevellocations.usInvert))
                pitNumList1.Add(piperun.pipes(index + 1).pitNumber(pipelevellocations.dsInvert))
            End If
            If nodeIncomingPipeList.ContainsKey(pitNum) Then
                Dim nodeinfo = nodeIncomingPipeList(pitNum)
                Dim pipeList As New List(Of clsDrainPipes)
                pipeList.AddRange(nodeinfo.incomingPipes)
                If Not nodeinfo.outpipe Is Nothing Then pipeList.Add(nodeinfo.outpipe)

                For Each pip In pipeList
                    test = False
                    If Not pitNumList1.Contains(pip.ds1Pit.globalPitID) Then
                        test = True
                    ElseIf Not pitNumList1.Contains(pip.us2Pit.globalPitID) Then
                        test = True
                    End If
                    If test Then
                        dat = New clsVGEIncPipe
                        ' Upstream branches are measured from the current pipe's US chainage.
                        dat.chainage = startpipe.usChainage + pip.actualPipe.totalWIdth() * 0.5
                        dat.pitNum = pitNum
                        dat.pipe = pip
                        output.Add(dat)
                    End If
                Next

            End If
        Next
        ' Sorting uses the order defined by clsVGEIncPipe; the overlap pass below relies on
        ' neighbouring entries being next to each other.
        output.Sort()
        'lets test for overlaps based on distance
        Dim c1, c2 As Double
        ' Each entry is compared with the already adjusted previous one, so shifts carry forward.
        ' For example, 10.0 with width 0.6 ends at 10.3; 10.2 with width 0.4 starts at 10.0, so it
        ' moves to 10.5.
        For index = 1 To output.Count - 1
            c1 = output(index - 1).chainage + output(index - 1).pipe.actualPipe.totalWIdth() * 0.5
            c2 = output(index).chainage - output(index).pipe.actualPipe.totalWIdth() * 0.5
            If c2 < c1 Then
                output(index).chainage = c1 + output(index).pipe.actualPipe.totalWIdth() * 0.5
            End If
        Next
        Return output
    End Function

    ''' <summary>
    ''' A pit qualifies as downstream only when no more than one pipe enters it.
    ''' </summary>
    Public Function canBeDS(testpit As clsDrainPits) As Boolean
        ' The pit's globalPitID must be a key in nodeIncomingPipeList, because the indexer throws
        ' on a missing key.
        Dim nodeData As clsDrainNodePipes = nodeIncomingPipeList(testpit.globalPitID)
        If nodeData.incomingPipes.Count > 1 Then Return False
        Return True


    End Function



#Region "Events for network changes"

    ''' <summary>
    ''' Raised to tell listeners that the network has changed; its handler signature comes from
    ''' networkModifiedEventHandler.
    ''' </summary>
    Public Event networkModified As networkModifiedEventHandler

#End Region

End Class

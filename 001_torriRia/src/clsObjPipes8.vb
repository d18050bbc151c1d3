' Builds the pipe layer of a road long-section plot: drainage pipes chosen for plotting are
' located along a road alignment, clipped to the plotted chainage window, and drawn as level
' polylines, pit rectangles and styled labels. computePipechainages fills plotpipes with each
' pipe's chainage and offset at both pits. plotPipesSub, reached through drawTheDataNow, and
' returnMaxMinVals read plotpipes from dataENtryObject, not from this instance, so that object's
' chainages must be computed first. All drawing depends on parent for the insert point, chainage
' range, datum elevation and scales. Form settings live in formvar, whose order fixes the
' positional strings read by breakString and written by makeString.
Option Compare Text
Imports Microsoft.VisualBasic.CompilerServices
Imports System.Text
Imports RoadsDrainsCommunicator.clsLabelAndStyles18
''' <summary>
''' Only some IMultiPlotting members do work here; the empty ones return the default of their type
''' (False, 0 or Nothing) and ignore their arguments.
''' </summary>
Public Class clsObjPipes8
    Implements IMultiPlotting
    ''' <summary>
    ''' The constructor forces this to 0 when the band is plotted as a line only.
    ''' </summary>
    Private _bandHeight As Double
    ''' <summary>
    ''' Shared backing value for bottomYValue and RowPositionBottom, so setting either one moves the
    ''' other.
    ''' </summary>
    Private _bottomYValue As Double
    ''' <summary>
    ''' Set once by the constructor and exposed read-only through noband.
    ''' </summary>
    Private _noBand As Boolean
    Public Property bandLocation() As Integer Implements IMultiPlotting.bandLocation
    Public ReadOnly Property topYValue() As Double
        Get
            ' The top is derived and never stored; for example, a bottom of 40 and a band height
            ' of 15 give 55.
            Return bottomYValue + bandHeight
        End Get
    End Property
    ''' <summary>
    ''' Locates each pipe in profilepipes along the named road by projecting its downstream and
    ''' upstream pits onto the alignment, and rebuilds plotpipes from the pipes that resolve.
    ''' </summary>
    Public Sub computePipechainages(ByVal roadname As String)
        ' The list is replaced before the alignment check, so an unknown road leaves plotpipes
        ' empty instead of holding pipes from an earlier road.
        plotpipes = New List(Of clsPipeForRoadProfile)
        Dim aaa As Integer
        aaa = myalign.findAlignment(roadname)
        ' An index of zero or below from findAlignment is treated as "road not found".
        If aaa <= 0 Then Exit Sub

        ' Guards against a cleared source list; with a fresh empty list the loop simply adds
        ' nothing.
        If profilepipes Is Nothing Then profilepipes = New clsPipeForPlotting1


        Dim network As clsDrainNetwork1
        Dim pipe As clsDrainPipes
        Dim chain1, offset1, slopeAngle1 As Double
        Dim onepipedata As clsPipeForRoadProfile
        For Each onepipe1 As clsPipeForPlotting0 In profilepipes.list

            ' A pipe whose network number or pipe number no longer resolves is skipped without any
            ' message.
            network = drawingData.pipenetworks.findNetworkByNumnber(onepipe1.networkID)
            If network Is Nothing Then
                Continue For
            End If
            pipe = network.findPipeByNumber(onepipe1.pipeID)
            If pipe Is Nothing Then
                Continue For
            End If


            onepipedata = New clsPipeForRoadProfile
            onepipedata.pipeID = onepipe1.pipeID
            onepipedata.networkID = onepipe1.networkID
            onepipedata.thepipe = pipe
            onepipedata.thenetwork = network

            Try
                ' stationOffset returns its results through chain1, offset1 and slopeAngle1; if it
                ' raises, checkStartEndOffsets gets a second try, and if that also fails the whole
                ' pipe is dropped.
                myalign.stationOffset(aaa, pipe.ds1Pit.x, pipe.ds1Pit.y, chain1, offset1, slopeAngle1)
                onepipedata.dschain = chain1
                onepipedata.dsOffset = offset1
            Catch ex As Exception
                If (myalign.checkStartEndOffsets(aaa, pipe.ds1Pit.x, pipe.ds1Pit.y, chain1, offset1, slopeAngle1, 200)) Then
                    onepipedata.dschain = chain1
                    onepipedata.dsOffset = offset1
                Else
                    Continue For
                End If



            End Try
            Try
                ' chain1 and offset1 are reused for the upstream pit. If this end fails, the
                ' downstream values already set are discarded as well, because onepipedata has not
                ' yet been added.
                myalign.stationOffset(aaa, pipe.us2Pit.x, pipe.us2Pit.y, chain1, offset1, slopeAngle1)
                onepipedata.uschain = chain1
                onepipedata.usOffset = offset1
            Catch ex As Exception
                If (myalign.checkStartEndOffsets(aaa, pipe.us2Pit.x, pipe.us2Pit.y, chain1, offset1, slopeAngle1, 200)) Then
                    onepipedata.uschain = chain1
                    onepipedata.usOffset = offset1
                Else
                    Continue For
                End If


            End Try


            ' Only pipes with both ends located reach plotpipes.
            plotpipes.Add(onepipedata)

        Next
    End Sub
    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Set(ByVal Value As Double)
            _bandHeight = Value
        End Set
        Get
            Return _bandHeight

        End Get
    End Property
    Public Property bottomYValue() As Double
        Set(ByVal Value As Double)
            _bottomYValue = Value
        End Set
        Get
            Return _bottomYValue

        End Get
    End Property
    Public ReadOnly Property noband() As Boolean
        Get
            Return _noBand
        End Get
    End Property
    ''' <summary>
    ''' bandsetting is stored as noband; when True the band height is zeroed so the band takes no
    ''' vertical space.
    ''' </summary>
    Public Sub New(ByVal bandsetting As Boolean, ByVal setID As Integer)
        _noBand = bandsetting '' == false means a normal band, else, just plot it as a line.
        If noband Then
            _bandHeight = 0
        End If

        '' the defaults; this also forces t hem to be loaded up.
        _PlotTypeID = 34
        ' Raw points for computePlottedDataZeroLocation and their converted results.
        plotList = New List(Of clsXYPoint)
        actualPlottedData = New List(Of sectionTYPEQZ)


        cboPipeGroup = New clsDataStorage("cboPipeGroup", "", modEnums.controltype.combo) '' as we are reading pipenames as text but then 
        '' trying to use it as a list index number, which is not ideal
        cboDownStreamStyle = New clsDataStorage("cboDownStreamStyle", "", modEnums.controltype.combo)
        cboUpstreamStyle = New clsDataStorage("cboUpstreamStyle", "", modEnums.controltype.combo)
        cboPipeTextLocation = New clsDataStorage("cboPipeTextLocation", "", modEnums.controltype.combo)
        cboPipeTextStyle = New clsDataStorage("cboPipeTextStyle", "", modEnums.controltype.combo)
        chkShowOutside = New clsDataStorage("chkShowOutside", "", modEnums.controltype.check)
        chkSHowInside = New clsDataStorage("chkSHowInside", "", modEnums.controltype.check)
        cboPipeLayer = New clsDataStorage("cboPipeLayer", "", modEnums.controltype.combo)
        cboStructureLayer = New clsDataStorage("cboStructureLayer", "", modEnums.controltype.combo)
        chkOmitPoly = New clsDataStorage("chkOmitPoly", "", modEnums.controltype.check)
        chkOmitLABELs = New clsDataStorage("chkOmitLABELs", "", modEnums.controltype.check)
        chkInActive = New clsDataStorage("chkInActive", "", modEnums.controltype.check)
        ' bandID is not a form control; its text holds the drawing ID exposed through the
        ' drawingID property.
        bandID = New clsDataStorage("", "", modEnums.controltype.nonformItem)

        ' bandID must stay first. breakString and makeString both address these items by position,
        ' so inserting or reordering entries changes how every stored settings string is read.
        formvar = New List(Of clsDataStorage)
        formvar.Add(bandID)
        formvar.Add(cboPipeGroup)
        formvar.Add(cboDownStreamStyle)
        formvar.Add(cboUpstreamStyle)
        formvar.Add(cboPipeTextLocation)
        formvar.Add(cboPipeTextStyle)
        formvar.Add(chkShowOutside)
        formvar.Add(chkSHowInside)
        formvar.Add(cboPipeLayer)
        formvar.Add(cboStructureLayer)
        formvar.Add(chkOmitPoly)
        formvar.Add(chkOmitLABELs)
        formvar.Add(chkInActive)
        ' Starts with an empty pipe selection; computePipechainages adds nothing until this list
        ' is filled.
        profilepipes = New clsPipeForPlotting1
    End Sub

    ''' <summary>
    ''' Rebuilds actualPlottedData from plotList, converting each raw offset and level to plot
    ''' millimetres.
    ''' </summary>
    Public Sub computePlottedDataZeroLocation()
        actualPlottedData.Clear() '' remove existing data and recompute.

        Dim testx, testy As Double
        Dim pt1 As sectionTYPEQZ

        For Each onePt As clsXYPoint In plotList

            ' x is scaled from the data's minimum chainage and y from the datum elevation plus the
            ' top band offset. Unlike the pipe plotting, no insert-point offset is added, so these
            ' values are relative to the plot origin.
            testx = plotmm(onePt.x, 0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)
            testy = plotmm(onePt.y, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)


            pt1 = New sectionTYPEQZ
            sectCheck(158) = 1
            ' Each entry keeps both the raw offset and level and the converted coordinates.
            pt1.offsetQZ = onePt.x
            pt1.levelQZ = onePt.y
            pt1.xQZ = testx
            pt1.yQZ = testy

            actualPlottedData.Add(pt1)
        Next
    End Sub


    ''' <summary>
    ''' Draws every pipe in dataENtryObject.plotpipes that falls at least partly inside the chainage
    ''' window. Each drawn pipe adds one collection holding its four level lines and any pits,
    ''' followed by its label collections.
    ''' </summary>
    Public Sub plotPipesSub(ByVal plotting As List(Of clsMyObjectCollection))

        Dim testx, testy As Double

        Dim onepolyline As clsAutocadPolyLine


        ' The insert point is added to every converted coordinate below, placing chainage zero and
        ' datum level zero at that drawing position.
        Dim datumchainage As Double = parent.locals3.insertPoint.x '' gives chainage = 0.
        Dim datumLevel As Double = parent.locals3.insertPoint.y '' zero elevation in drawing


        onepolyline = New clsAutocadPolyLine

        Dim startchainage As Double = parent.locals3.startchainage
        Dim endChainage As Double = parent.locals3.endChainage
        ' The clipping window is the plotted chainage range; the same window is used in
        ' returnMaxMinVals so the extents match what is drawn.
        Dim limits As New clsClip(startchainage, endChainage, True)
        Dim pt1 As clsXYPoint
        Dim pt2 As clsXYPoint
        pt1 = New clsXYPoint
        pt2 = New clsXYPoint

        Dim pointdsxclip, pointusxclip, pointdsclip, pointusclip As Double
        Dim thenewpipe As clsDrainPipes

        Dim testx1 As Double
        Dim testy1 As Double

        ' Each drawn pipe gets its own collection, so the flags are set here and set again each
        ' time a new collection is created after one is added.
        Dim thecollection As New clsMyObjectCollection
        thecollection.updatePolyLines = True
        thecollection.updateText = True
        thecollection.updateBlock = True

        Dim usPipeStyle As clsPlotDrawAllItems = Nothing
        Dim dsPIPESTyle As clsPlotDrawAllItems = Nothing
        Dim chainageStyle As clsPlotDrawAllItems = Nothing

        ' A blank style name leaves that style as Nothing, and plotlabels then skips that label.
        If Trim(cboDownStreamStyle.text) <> vbNullString Then
            dsPIPESTyle = zdat.localPlotItems.getstyle(cboDownStreamStyle.text)
        End If
        If Trim(cboUpstreamStyle.text) <> vbNullString Then
            usPipeStyle = zdat.localPlotItems.getstyle(cboUpstreamStyle.text)
        End If
        If Trim(cboPipeTextStyle.text) <> vbNullString Then
            chainageStyle = zdat.localPlotItems.getstyle(cboPipeTextStyle.text)
        End If
        Dim thedsSurface, theusSurface As Integer

        ' Holds the globalPitIDs already drawn during this call, so a pit shared by two pipes is
        ' drawn only once.
        Dim pitlist As New List(Of Integer)
        For Each pipe1 As clsPipeForRoadProfile In dataENtryObject.plotpipes
            pt1.x = pipe1.dschain
            pt1.y = pipe1.thepipe.ds1PipeLevels.BottomLevel

            pt2.x = pipe1.uschain

            pt2.y = pipe1.thepipe.us2PipeLevels.BottomLevel
            ' The flags are reset for every pipe so values from an earlier run cannot hide pits or
            ' labels.
            pipe1.dsClipped = False
            pipe1.usClipped = False

            ' Clips the segment from (downstream chainage, bottom level) to (upstream chainage,
            ' bottom level). A pipe lying wholly outside the window gets no lines, pits or labels.
            If limits.clip(pt1, pt2, pointdsxclip, pointdsclip, pointusxclip, pointusclip) = True Then '' if the returned values are true at each end....
                thenewpipe = New clsDrainPipes
                ' The clipped pipe is a separate clsDrainPipes built from the same actualPipe;
                ' only its bottom levels are forced to the clipped values below.
                thenewpipe.actualPipe = pipe1.thepipe.actualPipe '' means duplicating all levels.
                ' The clipper may return the two ends in either order. d1 and d2 measure each
                ' returned x from the downstream chainage, so the nearer one is treated as the
                ' downstream end.
                Dim d1 As Double = Math.Abs(pointdsxclip - pt1.x)
                Dim d2 As Double = Math.Abs(pointusxclip - pt1.x)
                ' Example: downstream at 120 and upstream at 80 with a window of 100 to 200. If
                ' the clipper returns 120 then 100, d1 = 0 and d2 = 20, so this branch sets
                ' dsplotChain 120 and usPlotChain 100, leaves dsClipped False, and sets usClipped
                ' True because |100 - 80| = 20.
                If d1 < d2 Then

                    thenewpipe.ds1PipeLevels.forceBottomLevel = pointdsclip

                    thenewpipe.us2PipeLevels.forceBottomLevel = pointusclip


                    pipe1.dsplotChain = pointdsxclip
                    pipe1.usPlotChain = pointusxclip


                    ' An end is considered unclipped when it moved less than 0.001 chainage units.
                    If d1 < 0.001 Then
                        pipe1.dsClipped = False
                    Else
                        pipe1.dsClipped = True

                    End If
                    d1 = Math.Abs(pointusxclip - pipe1.uschain)
                    If d1 < 0.001 Then
                        pipe1.usClipped = False
                    Else
                        pipe1.usClipped = True

                    End If

                Else
                    ' The returned ends are swapped here, so the second clipped point belongs to
                    ' the downstream end and the first to the upstream end.
                    thenewpipe.ds1PipeLevels.forceBottomLevel = pointusclip

                    thenewpipe.us2PipeLevels.forceBottomLevel = pointdsclip

                    pipe1.dsplotChain = pointusxclip
                    pipe1.usPlotChain = pointdsxclip

                    If d2 < 0.001 Then
                        pipe1.dsClipped = False
                    Else
                        pipe1.dsClipped = True

                    End If
                    ' In the swapped case the first returned x is the upstream end, so it is the
                    ' one compared with uschain.
                    d2 = Math.Abs(pointdsxclip - pipe1.uschain)
                    If d2 < 0.001 Then
                        pipe1.usClipped = False
                    Else
                        pipe1.usClipped = True

                    End If
                End If


                ' Despite the names, testx and testy are the downstream and upstream x positions,
                ' and testx1 and testy1 are the matching y positions for each level line.
                testx = datumchainage + plotmm(pipe1.dsplotChain, 0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)

                testy = datumchainage + plotmm(pipe1.usPlotChain, 0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)

                ' First of four two-point lines, all on the pipe layer and drawn in this order:
                ' bottom, invert, obvert and top level. Each runs from the clipped downstream end
                ' to the clipped upstream end.
                testx1 = datumLevel + plotmm(thenewpipe.ds1PipeLevels.BottomLevel, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)

                testy1 = datumLevel + plotmm(thenewpipe.us2PipeLevels.BottomLevel, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)
                onepolyline = New clsAutocadPolyLine
                onepolyline.addNextPoint(testx, testx1)
                onepolyline.addNextPoint(testy, testy1)
                onepolyline.polyLineLayer = cboPipeLayer.text
                thecollection.polylines.Add(onepolyline)

                ' The invert line uses the levels held by the clipped copy, not those of the
                ' original pipe.
                testx1 = datumLevel + plotmm(thenewpipe.ds1PipeLevels.InvertLevel, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)

                testy1 = datumLevel + plotmm(thenewpipe.us2PipeLevels.InvertLevel, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)

                onepolyline = New clsAutocadPolyLine
                onepolyline.addNextPoint(testx, testx1)
                onepolyline.addNextPoint(testy, testy1)
                onepolyline.polyLineLayer = cboPipeLayer.text
                thecollection.polylines.Add(onepolyline)

                ' The obvert line is built the same way.
                testx1 = datumLevel + plotmm(thenewpipe.ds1PipeLevels.ObvertLevel, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)

                testy1 = datumLevel + plotmm(thenewpipe.us2PipeLevels.ObvertLevel, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)

                onepolyline = New clsAutocadPolyLine
                onepolyline.addNextPoint(testx, testx1)
                onepolyline.addNextPoint(testy, testy1)
                onepolyline.polyLineLayer = cboPipeLayer.text
                thecollection.polylines.Add(onepolyline)


                ' The top line is built the same way.
                testx1 = datumLevel + plotmm(thenewpipe.ds1PipeLevels.TopLevel, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)

                testy1 = datumLevel + plotmm(thenewpipe.us2PipeLevels.TopLevel, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)

                onepolyline = New clsAutocadPolyLine
                onepolyline.addNextPoint(testx, testx1)
                onepolyline.addNextPoint(testy, testy1)
                onepolyline.polyLineLayer = cboPipeLayer.text
                thecollection.polylines.Add(onepolyline)

                ' Pits are drawn only at ends that were not clipped, so no pit rectangle appears
                ' at the window edge.
                If pipe1.dsClipped = False Then
                    If pitlist.Contains(pipe1.thepipe.ds1Pit.globalPitID) = False Then
                        plotStructure(pipe1, pipe1.thepipe.ds1Pit, thecollection, True)

                        pitlist.Add(pipe1.thepipe.ds1Pit.globalPitID)
                    End If
                End If
                If pipe1.usClipped = False Then
                    If pitlist.Contains(pipe1.thepipe.us2Pit.globalPitID) = False Then
                        plotStructure(pipe1, pipe1.thepipe.us2Pit, thecollection, False)
                        pitlist.Add(pipe1.thepipe.us2Pit.globalPitID)
                    End If
                End If
                ' Element code 11 tags this pipe's geometry collection. The collection is then
                ' handed over and replaced, so the next pipe cannot append to one already in the
                ' plotting list.
                thecollection.dictionaryData = adddictionary(modEnums.DictionaryDraw.roadProfile4, pipe1.networkID, pipe1.pipeID, 0, 11)
                plotting.Add(thecollection)
                thecollection = New clsMyObjectCollection
                thecollection.updatePolyLines = True
                thecollection.updateText = True
                thecollection.updateBlock = True

                ' Surface numbers come from the surfaces named on the pipe's own network; the
                ' existing surface is passed as existSurfNo and the design surface as desSurfNo.
                thedsSurface = zdat.mysurface.findSurface(pipe1.thenetwork.cboExistingSUrface.text)
                theusSurface = zdat.mysurface.findSurface(pipe1.thenetwork.cboDesignSurface.text)
                ' Labels are added straight to plotting as their own collections, after this
                ' pipe's geometry collection.
                plotlabels(pipe1, thenewpipe, usPipeStyle, dsPIPESTyle, chainageStyle, thedsSurface, theusSurface, plotting)
            End If

        Next
    End Sub
    ''' <summary>
    ''' Draws a pit as a closed rectangle from its rim elevation down to its sump elevation, centred
    ''' on the pipe's plot chainage at the chosen end.
    ''' </summary>
    Public Sub plotStructure(ByVal onePipe As clsPipeForRoadProfile, ByVal pit As clsDrainPits, ByVal plotting As clsMyObjectCollection, ByVal isDS As Boolean)
        Dim testx, testy1, testy2, xchain As Double
        Dim datumchainage As Double = parent.locals3.insertPoint.x '' gives chainage = 0.
        Dim datumLevel As Double = parent.locals3.insertPoint.y '' zero elevation in drawing
        ' The half width is in drawing units and is not scaled, so every pit is 1 unit wide
        ' whatever the horizontal scale.
        Dim halfstrucwidth As Double = 0.5
        ' Pits are only drawn at unclipped ends, so the plot chainage here equals the true
        ' chainage to within 0.001.
        If isDS = True Then
            xchain = onePipe.dsplotChain ' dschain
        Else
            xchain = onePipe.usPlotChain 'uschain

        End If
        testx = datumchainage + plotmm(xchain, 0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)
        testy1 = datumLevel + plotmm(pit.rimElevation, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)
        testy2 = datumLevel + plotmm(pit.sumpeLEVATION, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)
        Dim onepolyline As New clsAutocadPolyLine
        onepolyline.polyLineLayer = cboStructureLayer.text


        ' Five points close the outline. For example, x = 100, rim 20 and sump 12 give (99.5,20),
        ' (99.5,12), (100.5,12), (100.5,20), then back to (99.5,20).
        onepolyline.addNextPoint(testx - halfstrucwidth, testy1)
        onepolyline.addNextPoint(testx - halfstrucwidth, testy2)
        onepolyline.addNextPoint(testx + halfstrucwidth, testy2)

        onepolyline.addNextPoint(testx + halfstrucwidth, testy1)
        onepolyline.addNextPoint(testx - halfstrucwidth, testy1)
        plotting.polylines.Add(onepolyline)
    End Sub
    ''' <summary>
    ''' Adds up to three labels for one pipe: downstream pit, upstream pit and pipe. Each is built
    ''' by a style object into its own list, which is then appended to plotting.
    ''' </summary>
    Public Sub plotlabels(ByVal onePipe As clsPipeForRoadProfile, ByVal plotpipe As clsDrainPipes, ByVal usstyle As clsPlotDrawAllItems, ByVal dsstyle As clsPlotDrawAllItems, ByVal pipestyle As clsPlotDrawAllItems, ByVal existSurfNo As Integer, ByVal desSurfNo As Integer, ByVal plotting As List(Of clsMyObjectCollection))
        Dim dict1 As clsDictionaryDraw
        Dim setups As New clsPlotDrawAllItems
        ' setups is filled from the pipe with the two surface numbers; its plotVar is then copied
        ' into each style before the style computes surface values, so the styles carry this
        ' pipe's data when they label.
        onePipe.setUpLabels(setups, existSurfNo, desSurfNo) '' now in correct location in onepipe class..

        ' The current cache from parent is passed to every addLabel call.
        Dim oldAutocad As clsAutocadEntities = parent.globals2.mycurrentCache
        Dim thesettings20 As New RoadsDrainsCommunicator.clsPlotSettings99
        Dim listitems As List(Of clsMyObjectCollection)

        Dim datumchainage As Double = parent.locals3.insertPoint.x '' gives chainage = 0.
        Dim datumLevel As Double = parent.locals3.insertPoint.y '' zero elevation in drawing
        Dim testx, testy, level As Double

        ' A pit label needs both an unclipped end and a chosen style.
        If onePipe.dsClipped = False Then
            If Not dsstyle Is Nothing Then
                dsstyle.plotVar = setups.plotVar
                dsstyle.setsurfacevalues()
                ' Element code 14 tags downstream pit labels and 15 upstream ones; the pit's
                ' global ID goes into the identifier slot that holds the pipe number for geometry.
                dict1 = adddictionary(modEnums.DictionaryDraw.roadProfile4, onePipe.networkID, onePipe.thepipe.ds1Pit.globalPitID, dsstyle.internalID, 14)

                listitems = New List(Of clsMyObjectCollection)

                ' Placed at the original downstream chainage and the original pipe's obvert, not
                ' at the clipped copy's levels.
                testx = datumchainage + plotmm(onePipe.dschain, 0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)
                testy = datumLevel + plotmm(onePipe.thepipe.ds1PipeLevels.ObvertLevel, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)

                dsstyle.addLabel(listitems, testx, testy, 0, 1, dict1, oldAutocad, thesettings20)
                plotting.AddRange(listitems)
            End If
        End If
        If onePipe.usClipped = False Then
            If Not usstyle Is Nothing Then
                usstyle.plotVar = setups.plotVar

                usstyle.setsurfacevalues()
                dict1 = adddictionary(modEnums.DictionaryDraw.roadProfile4, onePipe.networkID, onePipe.thepipe.us2Pit.globalPitID, usstyle.internalID, 15)
                listitems = New List(Of clsMyObjectCollection)
                testx = datumchainage + plotmm(onePipe.uschain, 0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)
                testy = datumLevel + plotmm(onePipe.thepipe.us2PipeLevels.ObvertLevel, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)
                usstyle.addLabel(listitems, testx, testy, 0, 1, dict1, oldAutocad, thesettings20)
                plotting.AddRange(listitems)
            End If
        End If

        ' The pipe label is drawn whenever its style is set, even if both ends were clipped.
        If Not pipestyle Is Nothing Then
            pipestyle.plotVar = setups.plotVar
            pipestyle.setsurfacevalues()
            ' Element code 12 tags the pipe label, identified by globalPipeID rather than the
            ' pipeID used for the geometry.
            dict1 = adddictionary(modEnums.DictionaryDraw.roadProfile4, onePipe.networkID, onePipe.thepipe.globalPipeID, pipestyle.internalID, 12)
            listitems = New List(Of clsMyObjectCollection)
            ' The label sits halfway between the clipped ends; for example, plot chainages 100 and
            ' 120 give 110.
            Dim midchain As Double = (onePipe.dsplotChain + onePipe.usPlotChain) * 0.5
            testx = datumchainage + plotmm(midchain, 0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)

            ' A non-empty stored text must hold an integer; CInt raises on a non-numeric value.
            ' An empty or unassigned value falls back to the top position.
            Dim textLocation As modEnums.pipesEnumNew = modEnums.pipesEnumNew.unassigned
            If Trim(cboPipeTextLocation.text) <> vbNullString Then textLocation = CType(CInt(cboPipeTextLocation.text), modEnums.pipesEnumNew)
            If textLocation = modEnums.pipesEnumNew.unassigned Then textLocation = modEnums.pipesEnumNew.pipeposTop
            ' Levels are read from the clipped copy. A location value matching none of these cases
            ' leaves level at its default of 0, so the label is placed at elevation zero.
            Select Case textLocation
                Case modEnums.pipesEnumNew.pipeposTop
                    level = (plotpipe.ds1PipeLevels.TopLevel + plotpipe.us2PipeLevels.TopLevel) * 0.5
                Case modEnums.pipesEnumNew.pipeposMiddle
                    ' The middle position averages all four end levels; for example, tops of 12
                    ' and 11 with bottoms of 10 and 9 give (23 + 19) × 0.25 = 10.5.
                    level = plotpipe.ds1PipeLevels.TopLevel + plotpipe.us2PipeLevels.TopLevel
                    level = level + (plotpipe.ds1PipeLevels.BottomLevel + plotpipe.us2PipeLevels.BottomLevel)
                    level = level * 0.25
                Case modEnums.pipesEnumNew.pipeposBottom
                    level = (plotpipe.ds1PipeLevels.BottomLevel + plotpipe.us2PipeLevels.BottomLevel) * 0.5
                Case modEnums.pipesEnumNew.pipeposFlowLine
                    level = (plotpipe.ds1PipeLevels.InvertLevel + plotpipe.us2PipeLevels.InvertLevel) * 0.5
            End Select
            testy = datumLevel + plotmm(level, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)
            pipestyle.addLabel(listitems, testx, testy, 0, 1, dict1, oldAutocad, thesettings20)
            plotting.AddRange(listitems)

        End If
    End Sub
    ''' <summary>
    ''' Builds the tag attached to each drawn collection, so drawing entities can be traced back to
    ''' network, pipe or pit, road, profile, band, plot type and label style. The pipeID argument
    ''' also receives pit IDs and global pipe IDs, depending on the caller.
    ''' </summary>
    Public Function adddictionary(ByVal atype As modEnums.DictionaryDraw, ByVal networkID As Integer, ByVal pipeID As Integer, ByVal labelStyleID As Integer, ByVal element As Integer) As clsDictionaryDraw
        Dim dict As New clsDictionaryDraw(atype)
        dict._planObjectType4.text = pipeID

        dict._networkID5.text = networkID

        dict._RoadID7.text = parent.locals3.roadDictID '' keep the same as roads.
        dict._profileID6.text = parent.locals3.profileNumber
        dict._drawingElement9.text = element
        ' The band is identified by drawingID, which is parsed from bandID's text.
        dict._bandItem10.text = drawingID

        ' FID adds the plot type code set in the constructor.
        dict._randomLabelItemNumber21.text = FID

        dict.labelStyleID12 = labelStyleID
        Return dict


    End Function


    Public Function addAlignmentToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function

    Public Function addLayerToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function

    Public Function addSUrfaceToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function


    Public Function addXsectData(ByVal thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

    End Function

    Public Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function

    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight

    End Function


    ''' <summary>
    ''' Loads settings from a "|"-separated string. Piece i goes to formvar(i), blank pieces leave
    ''' the current value unchanged, and pieces beyond the end of formvar are ignored.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString


        ' Split always yields at least one element, so an empty param gives one blank piece, which
        ' is then skipped.
        Dim str() As String = Split(param, "|")

        Dim checkagainst As Integer = UBound(str)
        Dim ctr As Integer
        For ctr = 0 To checkagainst


            If Trim(str(ctr)) <> vbNullString Then
                ' For example, "7|Group A" sets bandID to 7 and cboPipeGroup to "Group A" and
                ' leaves every other item untouched.
                If ctr < formvar.Count Then
                    formvar(ctr).setTextAndCompute(str(ctr), 0)
                End If

            End If
        Next
    End Sub

    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth

    End Sub


    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

    End Sub


    Public Function computeVCGradeAndLengPositions(ByVal lastDistanceFromDatum As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions

    End Function


    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

    End Sub


    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage


    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit


    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum


    ''' <summary>
    ''' Stored as text in bandID, so the value is written into and read back from the same
    ''' positional settings string.
    ''' </summary>
    Public Property drawingID() As Integer Implements IMultiPlotting.drawingID
        Get
            ' Val reads the leading number, so text that is empty or non-numeric gives 0.
            Return Val(bandID.text)
        End Get
        Set(ByVal value As Integer)
            bandID.text = value
        End Set
    End Property


    ''' <summary>
    ''' Every argument except plotting is ignored; the whole band is drawn by plotPipesSub.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawtitleblock As Boolean, ByVal cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

        Me.plotPipesSub(plotting)
    End Sub


    Public Property drawTopDownLeaders() As Boolean Implements IMultiPlotting.drawTopDownLeaders


    ''' <summary>
    ''' Converts the integer plot type set in the constructor to text; makeString and adddictionary
    ''' both use it.
    ''' </summary>
    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return _PlotTypeID '' pipeProfiles
        End Get
    End Property


    Public Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted


    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub


    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue


    Public Function imultiFunction11() As Integer Implements IMultiPlotting.imultiFunction11

    End Function

    Public Function imultiFunction12() As Integer Implements IMultiPlotting.imultiFunction12

    End Function

    Public Function imultiFunction13() As Integer Implements IMultiPlotting.imultiFunction13

    End Function

    Public Function imultiFunction14() As Integer Implements IMultiPlotting.imultiFunction14

    End Function

    Public Function imultiFunction15() As Integer Implements IMultiPlotting.imultiFunction15

    End Function

    Public Function imultiFunction16() As Integer Implements IMultiPlotting.imultiFunction16

    End Function

    Public Function imultiFunction17() As Integer Implements IMultiPlotting.imultiFunction17

    End Function

    Public Function imultiFunction18() As Integer Implements IMultiPlotting.imultiFunction18

    End Function

    Public Function imultiFunction19() As Integer Implements IMultiPlotting.imultiFunction19

    End Function

    ''' <summary>
    ''' Only the exact text "1" in chkInActive marks the band inactive (result 0); any other text,
    ''' including empty, gives 1.
    ''' </summary>
    Public Function isActive() As Integer Implements IMultiPlotting.isActive
        If chkInActive.text = "1" Then
            Return 0
        Else
            Return 1
        End If

    End Function

    Public Function imultiFunction3() As Integer Implements IMultiPlotting.imultiFunction3

    End Function

    Public Function imultiFunction4() As Integer Implements IMultiPlotting.imultiFunction4

    End Function

    Public Function imultiFunction5() As Integer Implements IMultiPlotting.imultiFunction5

    End Function

    Public Function imultiFunction6() As Integer Implements IMultiPlotting.imultiFunction6

    End Function

    Public Function imultiFunction7() As Integer Implements IMultiPlotting.imultiFunction7

    End Function

    Public Function imultiFunction8() As Integer Implements IMultiPlotting.imultiFunction8

    End Function

    Public Function imultiFunction9() As Integer Implements IMultiPlotting.imultiFunction9

    End Function


    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted


    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function

    ''' <summary>
    ''' A fixed display name; no settings are included.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim thestr As String = "Pipe Profiles"
        Return thestr
    End Function

    ''' <summary>
    ''' FID is placed immediately before the string.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString

        Dim text1 As New System.Text.StringBuilder
        text1.Append(FID)
        text1.Append(("/*\"))
        For Each item1 As clsDataStorage In formvar
            modStandardRoutines.appendItem(text1, item1.text)
        Next
        Return text1.ToString
    End Function
    Public Sub maximumYatChainagePositions(ByVal position As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub
    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses

    End Sub
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

    End Sub


    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub


    Public Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub


    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub


    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub


    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get

        End Get
    End Property


    Public Sub plotTopBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub


    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText

    End Sub


    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub


    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum
        Dim gotit As Boolean = False


    End Function


    Public Function returnLayers() As System.Collections.Generic.List(Of String) Implements IMultiPlotting.returnLayers

    End Function

    ''' <summary>
    ''' The extents are returned through the ByRef arguments, each only narrowed or widened with
    ''' Math.Min and Math.Max, so callers must seed them. For example, minx should start large and
    ''' maxx small.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals

        Dim startchainage As Double = parent.locals3.startchainage
        Dim endChainage As Double = parent.locals3.endChainage
        Dim limits As New clsClip(startchainage, endChainage, True)
        Dim pt1 As clsXYPoint
        Dim pt2 As clsXYPoint
        pt1 = New clsXYPoint
        pt2 = New clsXYPoint

        Dim pointdsxclip, pointusxclip, pointdsclip, pointusclip As Double
        ' Reads dataENtryObject.plotpipes, the same list plotPipesSub draws.
        For Each pipe1 As clsPipeForRoadProfile In dataENtryObject.plotpipes
            pt1.x = pipe1.dschain
            pt1.y = pipe1.thepipe.ds1PipeLevels.BottomLevel

            pt2.x = pipe1.uschain

            pt2.y = pipe1.thepipe.us2PipeLevels.BottomLevel
            ' Uses the same clip as plotPipesSub. The y extents cover only the clipped bottom
            ' levels, so invert, obvert, top and pit levels do not widen them.
            If limits.clip(pt1, pt2, pointdsxclip, pointdsclip, pointusxclip, pointusclip) = True Then '' if the returned values are true at each end....
                minx = Math.Min(minx, pointdsxclip)
                minx = Math.Min(minx, pointusxclip)
                maxx = Math.Max(maxx, pointdsxclip)
                maxx = Math.Max(maxx, pointusxclip)
                miny = Math.Min(miny, pointdsclip)
                miny = Math.Min(miny, pointusclip)
                maxy = Math.Max(maxy, pointdsclip)
                maxy = Math.Max(maxy, pointusclip)

            End If
        Next
    End Function


    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function


    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub


    Public Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub


    ''' <summary>
    ''' Shares _bottomYValue with bottomYValue.
    ''' </summary>
    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomYValue
        End Get
        Set(ByVal value As Double)
            _bottomYValue = value

        End Set
    End Property


    ''' <summary>
    ''' Always derived from bottom plus band height; the setter does nothing, so assigning a top has
    ''' no effect.
    ''' </summary>
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topYValue
        End Get
        Set(ByVal value As Double)

        End Set
    End Property
    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings

    End Sub
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight

    End Sub
    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub


    Public Function surfaceUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function

    ''' <summary>
    ''' First entry of formvar; its text is the drawing ID.
    ''' </summary>
    Public bandID As clsDataStorage

    Public cboPipeLayer As clsDataStorage

    Public cboPipeGroup As clsDataStorage

    Public cboDownStreamStyle As clsDataStorage

    Public cboUpstreamStyle As clsDataStorage

    ''' <summary>
    ''' Holds the integer value of a pipesEnumNew location, read in plotlabels.
    ''' </summary>
    Public cboPipeTextLocation As clsDataStorage

    Public cboPipeTextStyle As clsDataStorage

    Public chkShowOutside As clsDataStorage

    Public chkSHowInside As clsDataStorage

    Public cboStructureLayer As clsDataStorage

    ''' <summary>
    ''' Positional list of settings shared by breakString and makeString; the constructor defines
    ''' its order.
    ''' </summary>
    Public formvar As List(Of clsDataStorage)

    Public savedString As String

    Public chkOmitPoly As clsDataStorage

    Public chkOmitLABELs As clsDataStorage

    ''' <summary>
    ''' Text "1" marks the band as inactive in isActive.
    ''' </summary>
    Public chkInActive As clsDataStorage
    ''' <summary>
    ''' even if we are using bands for the pipes, everything is done by labels, 
    ''' not by messing about with a grid of text items.  in this case, 
    ''' we want to keep a record of the pipes actually plotted so they can be run again
    ''' if we are fine tuning the plots
    ''' </summary>
    ''' <remarks></remarks>
    Public parent As clsObjPlotItems1


    Public Sub setUpClone(ByVal dataEntryObjectPassedIn As IMultiPlotting, ByVal parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    ''' <summary>
    ''' The instance whose plotpipes are drawn and measured by plotPipesSub and returnMaxMinVals.
    ''' </summary>
    Public dataENtryObject As torriRia.clsObjPipes8
    Public Sub createPlotLists(ByVal Globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
    ''' <summary>
    ''' these two varibles work together to form a simpler model 
    ''' for the pipe end plots and the running of the top and bottom
    ''' band, so that the plot is clipped at the ends of the pipes;
    ''' </summary>
    ''' <remarks></remarks>
    Public plotpipes As List(Of clsPipeForRoadProfile)
    ''' <summary>
    ''' Source selection of network and pipe numbers that computePipechainages resolves into
    ''' plotpipes.
    ''' </summary>
    Public profilepipes As clsPipeForPlotting1
    ''' <summary>
    ''' Raw offset and level points that computePlottedDataZeroLocation converts.
    ''' </summary>
    Public plotList As List(Of clsXYPoint)
    ''' <summary>
    ''' Cleared and refilled by each call to computePlottedDataZeroLocation.
    ''' </summary>
    Public actualPlottedData As List(Of sectionTYPEQZ)

    ''' <summary>
    ''' Set in the constructor and exposed as text through FID.
    ''' </summary>
    Private _PlotTypeID As Integer
End Class

Option Compare Text
Imports TD.AutoCADConstants
Imports BrUtils.BrUtilsSelectionSet
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports ardAssemblyOne
Imports system.io
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.ApplicationServices
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.DatabaseServices
Imports devDept.LinearAlgebra


''' <summary>
''' Plot state for one cross-section at one chainage. It holds the bands to draw
''' (plotItems.plotProfiles), the shared and per-section settings, and an optional viewport.
''' </summary>
Public Class clsxsectplotNewSection0
    Public roadname As String
    Public roadnum As Integer
    Public chainage As Double
    Public section As clsSection2
    Public profileEndChainage As Double
    Public basicSetting As clsfrmProfBasics
    Public plotItems As clsMultiPlottingInputData
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2
    Private lastOffsetToVerticalGradesAndLengths As Double
    Public uniqueDrivewayID As Integer
    Public column As clsXsectColumn3
    Public viewport As clsARDViewport


    ''' <summary>
    ''' Only a viewport whose location is "BOTTOM" moves, after trimming, in any letter case. The
    ''' old yoffset is read first and the new one taken away from it, so the corner ends up at minus
    ''' (height + gap). For example, with yoffset 100, height 50 and a gap of 4, yoffset becomes 154
    ''' and the corner x becomes -54.
    ''' </summary>
    Public Sub moveviewport()

        If Me.viewport Is Nothing Then Exit Sub

        If Trim(UCase(viewport.location)) = "BOTTOM" Then
            With Me.viewport
                .USERmultiOffsetCornerx = Localsettings.yoffset
                localsettings.yoffset = localsettings.yoffset + .HeightDrawingUnits + zdat.myU.Value(10, 0.4)
                .USERmultiOffsetCornerx = .USERmultiOffsetCornerx - localsettings.yoffset
            End With
        End If
    End Sub


    ''' <summary>
    ''' Stacks the viewport one gap above onTopHighValue, then raises onTopHighValue to the
    ''' viewport's top, so the next call stacks above this one. For example, with onTopHighValue
    ''' 200, a gap of 4 and height 60, the corner Y is 204 and onTopHighValue becomes 264.
    ''' </summary>
    Public Sub setUpViewport()

        If Me.viewport Is Nothing Then Exit Sub
        With Me.viewport
            .USERmultiOffsetCornerx = Localsettings.xleftDrawText.plotted

            .USERmultiOffsetCornerY = Localsettings.onTopHighValue + zdat.myU.Value(10, 0.4)
            ' Must follow the corner Y assignment because it builds on that value.
            localsettings.onTopHighValue = .USERmultiOffsetCornerY + .HeightDrawingUnits

        End With
    End Sub


    ''' <summary>
    ''' Plots only bands whose FID is "sectionPlotHatching4". Other bands are ignored here.
    ''' </summary>
    Public Sub plotHatching(plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments, BandID As Integer, layoutname As String)

        'what is the linkto band.
        'get the data for the linkto band from the localsetting database.

        'draw the data.

        For Each thing In Me.plotItems.plotProfiles
            If thing.FID = "sectionPlotHatching4" Then
                Dim item As clsXsectPlotHatching4

                ' The cast relies on the FID matching the type. A band with this FID but another
                ' class throws here.
                item = thing
                ' Set before the call so the band's own settings already carry the layout name
                ' when it plots.
                item.localSettings.layoutname = layoutname
                item.plotHatching(Me.uniqueDrivewayID, Localsettings.xoffset, Localsettings.yoffset, plotting, drawTitleBlock, cornerAdjust)
            End If

        Next

    End Sub

    ''' <summary>
    ''' A negative BandID draws every band. Otherwise only bands whose drawingID equals BandID are
    ''' drawn. Title-block xdata is gathered only from clsfrmProfBasics bands that have text. For
    ''' road profiles a ProfileInsert block is queued after the bands. Last, every offset group on
    ''' the crank list is cranked.
    ''' </summary>
    Public Sub plotToCurrentDrawing(plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments, BandID As Integer, plotengine As plotEngineType, titleBlockXdata As List(Of String))

        If BandID < 0 Then
            'e.g. - 11 is the road profile band which is plotted at a separate time to the others.
            '       if it is called with - 11 then plot everything
            For Each thing In plotItems.plotProfiles
                thing.drawTheDataNow(Me.uniqueDrivewayID, Localsettings.xoffset, Localsettings.yoffset, plotting, drawTitleBlock, cornerAdjust)

                'add the title block xdata for the basic setting to the titleBlockXdata to be plotted here.
                'basically Xdata has to be added to the viewport.

                'if the object is a clsfrmProfBasics then
                If TypeOf (thing) Is clsfrmProfBasics Then
                    Dim test As clsfrmProfBasics
                    test = thing
                    ' VB Trim turns Nothing into an empty string, so missing text is skipped the
                    ' same way as blank text. The caller may pass Nothing for titleBlockXdata to
                    ' skip gathering.
                    If Trim(test.titleBlockXData) <> "" Then
                        If titleBlockXdata IsNot Nothing Then
                            titleBlockXdata.Add(test.titleBlockXData)
                        End If
                    End If
                End If
            Next
        Else
            For Each thing In plotItems.plotProfiles
                If thing.drawingID = BandID Then
                    thing.drawTheDataNow(Me.uniqueDrivewayID, Localsettings.xoffset, Localsettings.yoffset, plotting, drawTitleBlock, cornerAdjust)

                    If TypeOf (thing) Is clsfrmProfBasics Then
                        Dim test As clsfrmProfBasics
                        test = thing
                        If Trim(test.titleBlockXData) <> "" Then
                            If titleBlockXdata IsNot Nothing Then
                                titleBlockXdata.Add(test.titleBlockXData)
                            End If
                        End If
                    End If
                End If
            Next

        End If
        If plotengine = plotEngineType.roadprofile Then
            'add profileinsert xdata
            Dim block As New clsAutocadBlock
            block.name = "ProfileInsert"
            ' The insert point is the section offset plus the lower-left corner of the sheet.
            block.x = localsettings.xoffset + localsettings.sheetforxy.xleft
            block.y = localsettings.yoffset + localsettings.sheetforxy.yleft

            Dim blockColln As New clsMyObjectCollection
            blockColln.blocks.Add(block)
            blockColln.updateBlock = True
            Dim profileInsert As New clsProfileInsert
            profileInsert.roadID = localsettings.roadPlotID
            profileInsert.profileID = localsettings.profileNumber
            profileInsert.pageNumber = localsettings.pageNum
            blockColln.setOutXData = profileInsert.makeString

            ' Queued after the band draw data, so it comes later in the plotting list.
            plotting.Add(blockColln)

        End If

        'cranking
        'for the offset cranking
        'get the cranking object
        'insert the left and right extremities
        'crank it.

        Dim list As List(Of String)
        list = localsettings.returnCrankLists()

        For Each thing In list
            'get the object
            Dim item As clsOffsetGroup
            item = localsettings.plotOffsetsSearchSortedDict(thing, 1)
            'set the left and write margin
            item.cranking.leftLimit = localsettings.xleftDrawText.plotted
            item.cranking.rightlimit = localsettings.xrightDrawText.plotted
            item.cranking.clearance = basicSetting.data.txtDTextAboveBelowOffset

            crankTheStuff(item.cranking, False)

        Next

    End Sub

    ''' <summary>
    ''' Returns the first entry within 0.001 of testoffset and hands it back through duplicateEntry.
    ''' When nothing matches, duplicateEntry is left as passed in. For example, 12.3456 matches
    ''' 12.3460, but 12.3480 does not match 12.3460.
    ''' </summary>
    Public Function OffsetExists(testoffset As Double, offsetlist As List(Of clsfrmprofilePlotChainagePosition), ByRef duplicateEntry As clsfrmprofilePlotChainagePosition) As Boolean
        For Each item In offsetlist

            If Math.Abs(item.actualChainage - testoffset) < 0.001 Then
                duplicateEntry = item
                Return True
            End If

        Next
        Return False
    End Function

    ''' <summary>
    ''' An empty cranking object is left untouched. Otherwise leftMostLinesUp is set before crankit,
    ''' and plotted positions are adjusted only after cranking has run.
    ''' </summary>
    Public Sub crankTheStuff(cranking As clsGeneralCranky5, adjuststart As Boolean)
        If cranking.Items.Count = 0 Then Exit Sub
        cranking.leftMostLinesUp = True
        cranking.crankit()
        cranking.addjustplottedpositions(adjuststart)
    End Sub

    ''' <summary>
    ''' Rebuilds offsetListPlot and the sorted dictionary from scratch on each call. The first pass
    ''' decides whether cranking applies. It does when any offsets band covering this chainage
    ''' (within 0.001) has offsets or codes active and chkIgnoreOffsets set to "1".
    ''' </summary>
    Public Sub computeOffsets()
        'this is now called by the offsets objects
        localsettings.offsetListPlot = New List(Of clsfrmprofilePlotChainagePosition)
        localsettings.plotOffsetsSearchSortedDictClear()

        Dim applyTheCrankingForOffsets As Boolean

        applyTheCrankingForOffsets = False
        For Each thing In plotItems.plotProfiles
            If TypeOf thing Is clsfrmXsectplotOffsets14 Then
                Dim ttemp As clsfrmXsectplotOffsets14

                ttemp = thing
                'care about this
                If inBetweenWithTolerance(chainage, ttemp.data.txtDStartChainage, ttemp.data.txtDEndChainage, 0.001) Then
                    If ttemp.data.chkOffsetsActive = "1" Or ttemp.data.chkCodesactive = "1" Then
                        If ttemp.data.chkIgnoreOffsets = "1" Then
                            applyTheCrankingForOffsets = True
                        End If
                    End If
                End If

            End If
        Next

        ' With cranking, offsets bands covering this chainage pass True, offsets bands outside it
        ' add nothing, and all other bands pass False. Without cranking, every band passes True.
        For Each thing In plotItems.plotProfiles
            If applyTheCrankingForOffsets Then
                If TypeOf thing Is clsfrmXsectplotOffsets14 Then
                    Dim ttemp As clsfrmXsectplotOffsets14

                    ttemp = thing
                    'care about this
                    If inBetweenWithTolerance(chainage, ttemp.data.txtDStartChainage, ttemp.data.txtDEndChainage, 0.001) Then
                        ttemp.returnOffsets(localsettings, True)
                    End If
                Else
                    'need to chop out those that do not plot and the headings that do not plot.
                    thing.returnOffsets(localsettings, False)
                    'do not plot these
                End If
            Else
                'ignore cranking so the start chainage is the same as the true start chainage
                'section so that we can incorperate the start chainage text in without special knolwedge of the zero datum
                thing.returnOffsets(localsettings, True)
            End If

        Next

        Dim list2 As New List(Of clsfrmprofilePlotChainagePosition)

        ' Keeps only offsets inside the left and right draw-text world extents, with a tolerance
        ' of 0.001.
        For Each thing In localsettings.offsetListPlot
            If inBetweenWithTolerance(thing.actualChainage, localsettings.xleftDrawText.world, localsettings.xrightDrawText.world, 0.001) Then
                list2.Add(thing)
            End If
        Next
        localsettings.offsetListPlot = list2


        'just insure that the first is the same as 
        Dim defaultItem = New clsfrmprofilePlotChainagePosition(-9)
        defaultItem.actualChainage = localsettings.xleftDrawText.world
        defaultItem.priority = 0
        localsettings.offsetListPlot.Add(defaultItem)

        defaultItem = New clsfrmprofilePlotChainagePosition(-9)
        defaultItem.actualChainage = localsettings.xrightDrawText.world
        defaultItem.priority = 0
        localsettings.offsetListPlot.Add(defaultItem)


        Dim bandHeight As Double = 0
        'here at the end the the scanning of the bands they will be cranking.
        'after the millimmeters have been calculated
        For Each thing In plotItems.plotProfiles
            bandHeight = Math.Max(bandHeight, thing.bandVerticalTextHeight)
        Next


        Dim tempKey As String

        ' Priority 10 entries go in before priority 0 entries, and a key already present is never
        ' replaced. A priority 10 entry therefore wins over a priority 0 entry with the same key,
        ' and within one priority the first entry wins. Entries with any other priority never
        ' reach the dictionary.
        For Each thing In localsettings.offsetListPlot
            'here we add the. priority = highest priority first so that they bottom will overwrite the lower priority ones.
            If thing.priority = 10 Then
                tempKey = thing.makeKey
                If Not localsettings.plotOffsetsSearchSortedDict.ContainsKey(tempKey) Then
                    localsettings.plotOffsetsSearchSortedDict.Add(tempKey, thing)
                End If
            End If

        Next

        For Each thing In localsettings.offsetListPlot
            'here we add the highest priority first so that they bottom will overwrite the lower priority ones.
            If thing.priority = 0 Then
                tempKey = thing.makeKey
                If Not localsettings.plotOffsetsSearchSortedDict.ContainsKey(tempKey) Then
                    localsettings.plotOffsetsSearchSortedDict.Add(tempKey, thing)
                End If

            End If
        Next

        'find the left X value that and make that the base.
        Dim baseX As Double
        ' Starts from a 10^30 sentinel. The dictionary always holds the extent entries, so baseX
        ' ends up as the smallest chainage present.
        baseX = 10 ^ 30

        For Each item In localsettings.plotOffsetsSearchSortedDict
            baseX = Math.Min(item.Value.actualChainage, baseX)

        Next

        For Each item In localsettings.plotOffsetsSearchSortedDict

            ' Positions are scaled relative to baseX. The cranked position is reset to the
            ' original, which drops any cranking from a previous call.
            item.Value.originalScaledPosition = plotmm(item.Value.actualChainage, 0, baseX, globalSettings.scalex)
            item.Value.crankedScalePosition = item.Value.originalScaledPosition
            For Each thing In plotItems.plotProfiles
                thing.maximumYatChainagePositions(item.Value, Nothing)
            Next
        Next

    End Sub
    ''' <summary>
    ''' Order is headings and frame, then the section line, then the vertical frame and text.
    ''' </summary>
    Public Sub plot()
        'plot the frame and the text to the drawing
        plotHeadingsAndHorFrame()

        'now plot the section line.
        plotSectionLine()

        'now plot the vertical text and the frames for the those that butt it.
        plotVERTFrameAndText()

    End Sub

    Public Sub plotVERTFrameAndText()
        For Each thing In plotItems.plotProfiles
            thing.plotVerticalFrameAndTextSection()
        Next


    End Sub

    Public Sub plotSectionLine()
        For Each thing In plotItems.plotProfiles
            thing.plotSectionLine()
        Next
    End Sub

    ''' <summary>
    ''' An exception is logged and ends the heading loop, so later bands get no headings, but plot
    ''' still carries on to the section line.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame()
        Try
            For Each thing In plotItems.plotProfiles
                thing.plotHeadingsAndHorFrameSection()
            Next
        Catch ex As Exception
            debugPrintException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Works out the datum level, the world and plotted Y extents, the grid boxes when the grid is
    ''' on, and onTopHighValue. It then places the viewport above them.
    ''' </summary>
    Public Sub computeDatumPositionsAndHighestValue(topSet As clsfrmxsectplottopband31Data, enableGrid As String, specifiedMinValue As Double)
        Dim MaxMinVals As clsMaxMinVals

        Dim maxx As Double
        Dim minx As Double
        Dim maxy As Double
        Dim miny As Double
        Dim minimumDatumYWorld As Double
        Dim plotted As Double

        MaxMinVals = New clsMaxMinVals
        ' A blank datum position or "Lowest Value" is rewritten to "Lowest Point" in the shared
        ' basic settings, so the change persists after this call.
        If Me.basicSetting.data.cboDatumPosition = "Lowest Value" Or Trim(basicSetting.data.cboDatumPosition) = "" Then
            'we may need to run through everything at first to find the minimium ylevels
            'and the total heights required.
            'should be lowest data point

            Me.basicSetting.data.cboDatumPosition = "Lowest Point"

        End If

        'first we need to define the bands.
        'get the bottom datum y position
        Dim rounded As Double
        Dim MaxMinOffsets As clsMaxMinVals

        MaxMinOffsets = New clsMaxMinVals


        Dim bottomDataDatum As Double
        Dim bottomDataMinimium As Double
        Dim annoObject As clsFrmXsectPlotAnnotate19

        ' The annotation band is held back from the extents and merged in at the end. If there are
        ' several annotation bands, only the last one is kept.
        For Each thing In plotItems.plotProfiles
            If thing.FID = "sectionPlotAnnotation19" Then
                annoObject = thing
            ElseIf thing.returnMaxMinVals(maxx, minx, maxy, miny) Then
                'now we check to see whether it is the thing determining the lowest point
                'basically we will compute the datum and minimium for each object.
                'and put the lowestone of those objects we are interested in.
                MaxMinVals.maxMin(maxx, minx)
                MaxMinVals.maxMin(maxy, miny)

                ' Datum offsets are gathered only when the datum position is not "Lowest Point".
                If Me.basicSetting.data.cboDatumPosition <> "Lowest Point" Then
                    If thing.returnDatum(maxx, maxy, bottomDataDatum, basicSetting.data.cboDatumPosition) Then
                        MaxMinOffsets.maxMin(maxx, bottomDataDatum)
                    End If
                End If
            End If


        Next
        Dim offsetannoposition As Double
        Me.lastOffsetToVerticalGradesAndLengths = 0
        ' Each band starts from the offset returned by the band before it, so the order of
        ' plotProfiles sets these positions. The final gap is added once, after the last band.
        For Each thing In plotItems.plotProfiles
            offsetannoposition = thing.computeVCGradeAndLengPositions(Me.lastOffsetToVerticalGradesAndLengths)
            Me.lastOffsetToVerticalGradesAndLengths = offsetannoposition
        Next

        Me.lastOffsetToVerticalGradesAndLengths = Me.lastOffsetToVerticalGradesAndLengths + Me.basicSetting.data.txtDFinalGap


        'determine the clearance
        'relative to the bottomest data point whether that is the datum line or
        'the level clearance provided.
        'datum minimum clearance is in millimetres
        localsettings.midbandDatumClearance = Me.basicSetting.data.txtDDatumMinimumClearance

        'we use the largest clearance for computing datum level
        localsettings.midBandTotalClearance = localsettings.midbandDatumClearance

        localsettings.positionOfTopLine = Me.plotItems.topOfBottomDatumLinePosition

        'compute where the datum line goes to.


        localsettings.lowestXValueWorld = MaxMinVals.xmin
        localsettings.highestXValueWorld = MaxMinVals.xMax
        localsettings.lowestYValueWorld = MaxMinVals.ymin
        localsettings.highestYValueWorld = MaxMinVals.ymax

        If Me.basicSetting.data.chkUseFixedDatum = "1" Then
            'fixedDatumLevel
            MaxMinVals.ymin = Me.basicSetting.data.txtDFixedDatumLevel
        End If

        ' Any value at or below -10^29 means no minimum was specified. The specified value
        ' overrides even a fixed datum level.
        If specifiedMinValue > -1 * 10 ^ 29 Then
            MaxMinVals.ymin = specifiedMinValue
        End If
        'we only set up a grid if the highest and lowest values are within the region of the grid.
        Select Case enableGrid
            Case "1"
                'this code allows the grid to jump up and down so that the lowest value is always left
                'can only be on if grid is on
                localsettings.USGridUnpadded1.world.lowerleftY = MaxMinVals.ymin
                localsettings.USGridUnpadded1.world.upperRightY = MaxMinVals.ymax
                localsettings.USGridUnpadded1.world.lowerleftX = localsettings.xleftDrawText.world
                localsettings.USGridUnpadded1.world.upperRightX = localsettings.xrightDrawText.world
                'set up an unpadded grid
                If Me.globalSettings.plotType = plotEngineType.roadprofile Then
                    'round Left and right vertical grid lines to the nearest units of the horizontal increment
                Else
                    'round the left and right figures to the nearest horiztonal gridline
                    localsettings.USGridUnpadded1.roundworldX(0, 0, Me.basicSetting.data.gridHM.txtdInterval)
                End If
                localsettings.USGridUnpadded1.roundworldY(0, 0, Me.basicSetting.data.gridVM.txtdInterval)

                'now set up a row grid
                'set up the unrounded grid
                'the grid is padded and up to and beyond its requires borders
                localsettings.USGridBox2.world.lowerleftY = MaxMinVals.ymin
                localsettings.USGridBox2.world.upperRightY = MaxMinVals.ymax
                localsettings.USGridBox2.world.lowerleftX = localsettings.xleftDrawText.world
                localsettings.USGridBox2.world.upperRightX = localsettings.xrightDrawText.world
                'this grid A is padded
                'and the padded data is used to set the extents
                'and find the rows of the vertical gridlines by working back from the bottom of the grid to the top.
                localsettings.USGridBox2.roundworldY(Me.basicSetting.data.gridpad.txtDGridPadAboveHighest, basicSetting.data.gridpad.txtdGridPadBelowLowest, Me.basicSetting.data.gridVM.txtdInterval)

                If Me.globalSettings.plotType = plotEngineType.roadprofile Then
                Else
                    localsettings.USGridBox2.roundworldX(Me.basicSetting.data.gridpad.txtdGridPadLeft, Me.basicSetting.data.gridpad.txtdGridPadRight, Me.basicSetting.data.gridHM.txtdInterval)
                End If

                'the bordered grid is the third grid.
                'this grid gets bigger than the dataxtent if self adjusting is off
                ' methodology is to always add the padding before adjusting.
                localsettings.USBorderBox3.world.lowerleftY = localsettings.USGridBox2.world.lowerleftY - (basicSetting.data.gridpad.txtdGridBorderBelowLowest * Me.globalSettings.scaley)
                localsettings.USBorderBox3.world.upperRightY = localsettings.USGridBox2.world.upperRightY + (Me.basicSetting.data.gridpad.txtDGridBorderAboveHighest * Me.globalSettings.scaley)
                localsettings.USBorderBox3.world.lowerleftX = localsettings.USGridBox2.world.lowerleftX - (Me.basicSetting.data.gridpad.txtdGridBorderLeft * Me.globalSettings.scalex)
                localsettings.USBorderBox3.world.upperRightX = localsettings.USGridBox2.world.upperRightX + (Me.basicSetting.data.gridpad.txtDGridBorderRight * Me.globalSettings.scalex)

                ' The datum must be set before createPlottedYValues, since all three boxes measure
                ' from it.
                minimumDatumYWorld = localsettings.USBorderBox3.world.lowerleftY
                localsettings.datumlevelWorld = minimumDatumYWorld

                'IMPORTANT RULE WHEN THERE IS A GRID, BOTH HIGH AND LOWEST VALUES ARE REPLACED BY THE EXTENTS OF THE GRID
                localsettings.highestYValueWorld = localsettings.USBorderBox3.world.upperRightY

                'compute plottedpositions the left and bottom

                plotted = localsettings.positionOfTopLine
                localsettings.USGridUnpadded1.createPlottedYValues(plotted, localsettings.datumlevelWorld, globalSettings.scaley)
                localsettings.USGridUnpadded1.createPlottedXalues(globalSettings.scalex)

                localsettings.USGridBox2.createPlottedYValues(plotted, localsettings.datumlevelWorld, globalSettings.scaley)
                localsettings.USGridBox2.createPlottedXalues(globalSettings.scalex)

                localsettings.USBorderBox3.createPlottedYValues(plotted, localsettings.datumlevelWorld, globalSettings.scaley)
                localsettings.USBorderBox3.createPlottedXalues(globalSettings.scalex)


                localsettings.lowestXValueWorld = localsettings.USBorderBox3.world.lowerleftX
                localsettings.highestXValueWorld = localsettings.USBorderBox3.world.upperRightX
                localsettings.lowestYValueWorld = localsettings.USBorderBox3.world.lowerleftY
                localsettings.highestYValueWorld = localsettings.USBorderBox3.world.upperRightY


                ' from the top of the data box to the top of the space with no title block

                localsettings.lowestXValueWorld = localsettings.USBorderBox3.world.lowerleftX
                localsettings.highestXValueWorld = localsettings.USBorderBox3.world.upperRightX
                localsettings.lowestYValueWorld = localsettings.USBorderBox3.world.lowerleftY
                localsettings.highestYValueWorld = localsettings.USBorderBox3.world.upperRightY


                ' Replaces the draw-text extents with the border box. Later readers of
                ' xleftDrawText and xrightDrawText, including the cranking limits, see the grid
                ' edges.
                localsettings.xleftDrawText.world = localsettings.USBorderBox3.world.lowerleftX
                localsettings.xleftDrawText.plotted = localsettings.USBorderBox3.plotted.lowerleftX
                localsettings.xrightDrawText.world = localsettings.USBorderBox3.world.upperRightX
                localsettings.xrightDrawText.plotted = localsettings.USBorderBox3.plotted.upperRightX

            Case Else
                If UCase(Me.basicSetting.data.chkUseFixedDatum) = "1" Then  'fixed datum level
                    minimumDatumYWorld = basicSetting.data.txtDFixedDatumLevel
                Else
                    If Me.basicSetting.data.cboDatumPosition = "Lowest Point" Then 'lowestpoint
                        'the midband gap is measured up the page from the datum in world units

                        'datumlevel is the level because it is a world measurement we need to adjust for the scale
                        'in the y direction
                        bottomDataMinimium = MaxMinVals.ymin
                        ' The clearance is in millimetres, so it is scaled into world units. The
                        ' result is then rounded down to a multiple of txtDDatumRounding. For
                        ' example, ymin 103.7 with clearance 20 and scaley 0.1 gives 101.7, and
                        ' rounding to 5 gives 100. Int floors, so -3.2 rounds to -5.
                        minimumDatumYWorld = bottomDataMinimium - (localsettings.midBandTotalClearance * globalSettings.scaley)

                        If Me.basicSetting.data.txtDDatumRounding <> 0 Then
                            rounded = minimumDatumYWorld
                            minimumDatumYWorld = Int(minimumDatumYWorld / basicSetting.data.txtDDatumRounding) * Me.basicSetting.data.txtDDatumRounding
                            If minimumDatumYWorld > rounded Then
                                minimumDatumYWorld = minimumDatumYWorld - basicSetting.data.txtDDatumRounding
                            End If
                        End If
                    Else 'last offset
                        'the midband gap is measured up the page from the datum
                        bottomDataMinimium = MaxMinOffsets.ymin
                        minimumDatumYWorld = bottomDataMinimium - (localsettings.midBandTotalClearance * globalSettings.scaley)

                        If Me.basicSetting.data.txtDDatumRounding <> 0 Then
                            rounded = minimumDatumYWorld
                            minimumDatumYWorld = Int(minimumDatumYWorld / basicSetting.data.txtDDatumRounding) * Me.basicSetting.data.txtDDatumRounding
                            If minimumDatumYWorld > rounded Then
                                minimumDatumYWorld = minimumDatumYWorld - basicSetting.data.txtDDatumRounding
                            End If

                        End If

                    End If
                End If

                localsettings.datumlevelWorld = minimumDatumYWorld

        End Select
        If Not (annoObject Is Nothing) Then
            Dim annoMaxx, annoMinx, annoMaxy, annoMiny As Double
            annoObject.returnMaxMinVals(annoMaxx, annoMinx, annoMaxy, annoMiny)
            ' Raises ymax to the annotation band's reported minimum Y when that is higher.
            MaxMinVals.ymax = Math.Max(MaxMinVals.ymax, annoMiny)
            localsettings.highestYValueWorld = MaxMinVals.ymax
        End If

        ' This test reads chkEnableGrid from the basic settings, not the enableGrid argument.
        If Me.basicSetting.data.chkEnableGrid = "1" Then
            MaxMinVals.ymax = Me.localsettings.USBorderBox3.world.upperRightY
        End If

        'the heights are recorded from the top of the data - so as the values diminish the height increases.

        'variables to store the plottedvalue of the highest and lowest values in the world
        'they are relative to the datum line.

        ' With no band's levels (a height difference band alone) nothing stands above the bands' top line.
        If MaxMinVals.ymax < MaxMinVals.ymin Then MaxMinVals.ymin = localsettings.datumlevelWorld : MaxMinVals.ymax = MaxMinVals.ymin
        localsettings.highDrawy = plotmm(MaxMinVals.ymax, localsettings.positionOfTopLine, localsettings.datumlevelWorld, globalSettings.scaley)
        localsettings.lowYValuePlot = plotmm(MaxMinVals.ymin, localsettings.positionOfTopLine, localsettings.datumlevelWorld, globalSettings.scaley)
        ' The plotted low value is held at 0 or below.
        If localsettings.lowYValuePlot > 0 Then
            localsettings.lowYValuePlot = 0
        End If

        ' The checks run in this order: fixed row spacing uses the top line; no top band uses the
        ' highest plotted value; optFixed 0 adds the spacing to the top line; otherwise the
        ' spacing is added to the highest plotted value.
        If basicSetting.data.chkFixedRowSpacing = "1" Then
            localsettings.onTopHighValue = localsettings.positionOfTopLine
        ElseIf topSet Is Nothing Then
            localsettings.onTopHighValue = localsettings.highDrawy
        Else
            If topSet.optFixed = 0 Then
                localsettings.onTopHighValue = localsettings.positionOfTopLine + topSet.txtdSpacing
            Else
                'increasing along from the highest value

                localsettings.onTopHighValue = localsettings.highDrawy + topSet.txtdSpacing
            End If

        End If


        ' Must run last because it reads onTopHighValue and then raises it past the viewport.
        setUpViewport()
    End Sub

End Class

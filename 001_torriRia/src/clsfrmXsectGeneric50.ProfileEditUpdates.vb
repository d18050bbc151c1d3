' Redraws profile annotations and labels after one has been edited, moved or reset in the drawing,
' and keeps the form's plotting state and the stored edit records in step with what is drawn.
' updateProfilePlotting reloads the stored edits, then passes control to a handler chosen by the
' edited item's label ID. updateNewProfileStuff and updateProfileVCAnnotations find the plot style
' and profile range, prepare the style's plot variables, then plot either at a stored insert
' offset or from the moved entity. Most paths then draw the resulting set-out objects, add their
' xdata to zdat.storedEditStuff and save it. setUpForSinglePlot fills the instance fields
' roadName, newData, localSettings, globalSettings and labelscache that later plotting on this
' form reads. With Option Compare Text, every string test below, including the Select Case label
' IDs, ignores case.
Option Compare Text
Imports System.Drawing.Drawing2D
Imports NetTopologySuite
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Triangulate
Imports NetTopologySuite.Operation.Polygonize
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.GraphicsInterface
Imports Teigha.Runtime
Imports TD_AC_Wrappers
Imports System.Windows.Forms
Imports csdControls
Imports RoadsDrainsCommunicator

Partial Public Class clsfrmXsectGeneric50
    Implements IMultiPlotting
    Implements IXsectCollect


    ''' <summary>
    ''' Loads this instance's plotting state for one profile from the passed edit. moresettings is
    ''' ByRef and is replaced with a new object, so the caller's variable points to fresh settings
    ''' afterwards.
    ''' </summary>
    Public Sub setUpForSinglePlot(passthrclass As clsProfileEditingUS, ByRef moresettings As clsPlotSettings99)
        Dim plottingdataLC As clsPlottingInformation0 = passthrclass.plottingInformation
        Dim editxd As clsXDATAProfilePlot = passthrclass.editxd

        moresettings = New clsPlotSettings99
        moresettings.ignoreDelete = False

        ' Layout scales are reciprocals of the plot scales; for example, an xscale of 500 gives a
        ' layoutXScale of 0.002.
        moresettings.layoutXScale = 1 / plottingdataLC.scales.xscale
        moresettings.layoutYScale = 1 / plottingdataLC.scales.yscale
        moresettings.flipEditCommand = passthrclass.isFlipped
        moresettings.vcProfileEditprefix = passthrclass.editxd.source
        Dim labelString As String = editxd.makeLabelKeystring()

        Dim g As clsMultiPlottingInputData = passthrclass.plotItems

        ' y is the plotting item registered for the edit's group. The next line casts it to this
        ' form type, so newData is read from that registered form, which need not be Me.
        Dim y As IMultiPlotting = g.returnDrawingID(editxd.groupID2)


        'get local data
        Dim me2 As clsfrmXsectGeneric50 = y

        roadName = passthrclass.roadName

        newData = me2.newData
        localSettings = New clsXsectLocal2("")
        localSettings.roadName = passthrclass.roadName

        localSettings.xleftDrawLines = New clsPlottedPoint
        localSettings.xrightdrawlines = New clsPlottedPoint
        ' Converts the one-based profile number to a zero-based range index, so profile 1 reads
        ' ranges(0). Callers must pass a value from 1 to the range count, because the index is
        ' used here without a check.
        Dim j As Integer = passthrclass.editxd.profileNumber - 1
        localSettings.xleftDrawLines.world = passthrclass.plottingInformation.ranges.ranges(j).startCh
        ' profileChainageOffset holds the same start chainage as the left draw line.
        profileChainageOffset = passthrclass.plottingInformation.ranges.ranges(j).startCh

        localSettings.xrightdrawlines.world = passthrclass.plottingInformation.ranges.ranges(j).endCh
        localSettings.roadPlotID = passthrclass.editxd.roadID
        localSettings.profileNumber = passthrclass.editxd.profileNumber
        localSettings.pageNum = passthrclass.editxd.pageNumber
        localSettings.datumlevelWorld = passthrclass.plottingInformation.ranges.ranges(j).datumlevelWorld
        localSettings.positionOfTopLine = passthrclass.plottingInformation.ranges.ranges(j).positionOfTopLine

        globalSettings = New clsXsectGlobals1
        globalSettings.scalex = passthrclass.plottingInformation.scales.xscale
        globalSettings.scaley = passthrclass.plottingInformation.scales.yscale

        ' An existing label list is kept and only created when absent, so labels gathered earlier
        ' stay in it.
        If labelsPlotting Is Nothing Then
            labelsPlotting = New List(Of clsMyObjectCollection)
        End If

        ' labelscache refers to the same drawing-entity object that the edit carries.
        labelscache = passthrclass.acadEnt
    End Sub

    ''' <summary>
    ''' Handles "PN-1" edits. It picks a data source from the edit's source code and the style's
    ''' source type, then prepares the style's variables for that source. It then plots the label at
    ''' the stored insert or from the moved entity, draws it, and records its set-out xdata. Some VC
    ''' and layout cases finish early with their own draw-and-store steps.
    ''' </summary>
    Public Sub updateNewProfileStuff(passthrclass As clsProfileEditingUS)

        'Celerate plotting variables
        Dim plotItemstring As String = zdat.localPlotItems.styleByID(passthrclass.editxd.plotStyleID)

        ' The style name is looked up from the edit's style ID. If the name resolves to no style,
        ' the method ends without drawing anything.
        Dim plotItemLC As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(plotItemstring)
        If (plotItemLC Is Nothing) Then
            Exit Sub
        End If

        'Alignment data

        Dim plottingdataLC As clsPlottingInformation0 = passthrclass.plottingInformation
        Dim rangeLC As clsPlottingRanges0
        ' Only the upper bound is checked. With two ranges, profile 3 exits here, while profile 2
        ' reads ranges(1).
        If (passthrclass.editxd.profileNumber > plottingdataLC.ranges.ranges.Count) Then
            Exit Sub
        End If
        rangeLC = plottingdataLC.ranges.ranges(passthrclass.editxd.profileNumber - 1)
        'New code


        Dim editxd As clsXDATAProfilePlot = passthrclass.editxd
        Dim toolinsertX As Double = 0
        Dim toolinserty As Double = 0

        Dim moresettings As New clsPlotSettings99
        moresettings.ignoreDelete = False

        moresettings.layoutXScale = 1 / plottingdataLC.scales.xscale
        moresettings.layoutYScale = 1 / plottingdataLC.scales.yscale
        moresettings.flipEditCommand = passthrclass.isFlipped


        Dim labelString As String = editxd.makeLabelKeystring()

        Dim g As clsMultiPlottingInputData = passthrclass.plotItems

        ' The method ends when no plotting item is registered for the group, or when the
        ' registered item is a different form by FID. This keeps redrawing to the form that owns
        ' the group.
        Dim y As IMultiPlotting = g.returnDrawingID(editxd.groupID2)
        If (y Is Nothing) Then Exit Sub

        If y.FID <> Me.FID Then
            Exit Sub
        End If
        'get local data
        Dim me2 As clsfrmXsectGeneric50 = y
        Dim ipIP As New List(Of IMultiPlotting)
        ipIP.Add(me2)

        Dim currentCH As Double = passthrclass.editxd.chainage
        Dim tempdouble1000 As Double
        ' Reads the level at the edited chainage into tempdouble1000, which the layer-profile case
        ' passes on below.
        passthrclass.roaddata.vc.getLevel(currentCH, tempdouble1000)
        'special code to get level of road at currmentCH

        'look for alignment

        Dim aPosition As Integer = modPublics.myalign.findAlignment(passthrclass.roadName)

        'We need to clear the XdataStrings for this profile
        'This happens when a profile is read into the drawing
        '
        'Clear out the data
        'find out if the profileindexnumber is in the list

        If passthrclass.isReset = True Then
            ' On a reset, stored edits that match this road, profile and xdata are deleted before
            ' anything is replotted.
            modPublics.zdat.storedEditStuff.deleteKeysProfile(passthrclass.editxd.roadID, passthrclass.editxd.profileNumber, passthrclass.editxd.xdata)
        End If

        ' The order of these tests decides the case. Source codes VIP, AG and DG win over the
        ' style's source type, and "VC" wins over "LA". So a source of "LA" with a style of type
        ' "VC" is treated as "VC". Any unmatched source falls to the layer-profile case.
        Dim sourceSelect As String
        If passthrclass.editxd.source = "VIP" Then
            sourceSelect = "VIP"
        ElseIf passthrclass.editxd.source = "AG" Then
            sourceSelect = "GRADES"
        ElseIf passthrclass.editxd.source = "DG" Then
            sourceSelect = "GRADES"
        ElseIf plotItemLC.sourceType = "VC" Then
            sourceSelect = "VC"
        ElseIf passthrclass.editxd.source = "LA" Then
            sourceSelect = "PLOTLAYOUT"
        Else
            sourceSelect = "PLOTLAYERSPROFILE"
        End If

        '4/11/2021 new code starts
        '4/11/2021 new code starts
        '4/11/2021 new code starts

        Select Case sourceSelect
            ' This case acts only for vertical curves. Other curve types fall through to the
            ' shared plotting after the Select.
            Case "VC"
                If passthrclass.editxd.curveType = plottingCurveType.vertical Then
                    ' For a moved polyline ("P"), the displacement is recorded. The method then
                    ' continues to the annotation redraw further down.
                    If passthrclass.movedObjectType = "P" Then
                        Dim movedentity As clsProfileEditingUS = passthrclass
                        ' Each delta is relative to the first vertex. Vertices (10,5) and (12,8)
                        ' give deltas (0,0) and (2,3).
                        Dim lineDeltas As New List(Of clsXYPoint)
                        Dim firstpoint As New clsXYPoint
                        firstpoint.x = movedentity.entityXYFound.coords(0).X
                        firstpoint.y = movedentity.entityXYFound.coords(0).Y
                        For Each test In movedentity.entityXYFound.coords
                            Dim delta As New clsXYPoint
                            delta.x = test.X - firstpoint.x
                            delta.y = test.Y - firstpoint.y
                            lineDeltas.Add(delta)
                        Next

                        ' The moved position is stored only when not resetting. The existing
                        ' record for the entity's search key is loaded first, so the fields it
                        ' already holds are kept.
                        If passthrclass.isReset = False Then
                            'get item from stored edits

                            Dim temp1 As String = zdat.storedEditStuff.findProfiledata(movedentity.editxd.roadID, movedentity.editxd.profileNumber, movedentity.editxd.entitySearchKey)

                            Dim edititem As New clsPlotItemEdited

                            ' A blank stored record leaves edititem with its default values.
                            If Trim(temp1) <> "" Then
                                edititem.breakstring(temp1)
                            End If

                            ' The insert offset is the first vertex minus the insert symbol
                            ' position. A vertex at (110,50) with the symbol at (100,45) stores
                            ' (10,5).
                            edititem.insert.x = firstpoint.x - passthrclass.insertSymbolPos.x
                            edititem.insert.y = firstpoint.y - passthrclass.insertSymbolPos.y
                            edititem.insertEdit = 1
                            edititem.lineDeltas = lineDeltas

                            ' The record is the full key prefix, the "\G#@" separator, then the
                            ' edit string. updateProfileVCAnnotations splits xdata on the same
                            ' separator.
                            Dim template As String = movedentity.editxd.makeFullFirstPart & "\G#@" & edititem.makestring
                            zdat.storedEditStuff.addData(plotEngineType.roadprofile, template, movedentity.editxd.roadID, movedentity.editxd.profileNumber, 0)
                        End If
                        movedentity = Nothing

                    Else
                        ' For other moved objects, the label is replotted directly from the
                        ' curve's VC setup. This branch then exits, skipping the shared plotting
                        ' below.
                        Dim labelItems As New List(Of clsMyObjectCollection)

                        Dim tempStyleID As Integer = passthrclass.editxd.styleLineID4
                        Dim tempEntity As clsAutocadEntityReturn = passthrclass.entityXYFound


                        Call setupvc(passthrclass.editxd.curveNumber, passthrclass.roaddata.vc, plotItemLC, vcGrades.isIP)
                        moresettings.vcProfileEditprefix = passthrclass.editxd.source
                        If tempEntity Is Nothing Then
                            'This piece of code needs to be included otherwise the pont is taken as wherever it is on the screen and not the moved location

                            Dim temp1 As String = zdat.storedEditStuff.findProfiledata(passthrclass.editxd.roadID, passthrclass.editxd.profileNumber, passthrclass.editxd.entitySearchKey)

                            Dim edititem As New clsPlotItemEdited

                            If Trim(temp1) <> "" Then
                                edititem.breakstring(temp1)
                            End If

                            ' Plots at the stored insert offsets. These are zero when no record
                            ' exists, because edititem keeps its defaults.
                            plotItemLC.plot(passthrclass.editxd.labelID1, labelItems, False, editxd.groupID2, edititem.insert.x, edititem.insert.y, True, 0, labelString, 1, -1, Nothing, passthrclass.acadEnt, False, moresettings, Nothing)
                        Else
                            plotItemLC.plot(passthrclass.editxd.labelID1, labelItems, False, editxd.groupID2, 0, 0, False, 0, labelString, 1, tempStyleID, tempEntity, passthrclass.acadEnt, False, moresettings, Nothing)
                        End If
                        ' Drawn labels are added to the stored edits one at a time, and the store
                        ' is saved once after the loop.
                        If labelItems.Count > 0 Then
                            passthrclass.acadEnt.drawSetOutObjects(labelItems)
                            For Each test In labelItems

                                Call zdat.storedEditStuff.addData(plotEngineType.roadprofile, test.setOutXData, editxd.roadID, editxd.profileNumber, 0)
                            Next
                            zdat.storedEditStuff.saveData()
                        End If
                        Exit Sub

                    End If

                    'end of new code


                    'save the Data here

                    roadName = passthrclass.roadName

                    ' Repeats the state setup of setUpForSinglePlot, except that
                    ' profileChainageOffset is not set here.
                    newData = me2.newData
                    localSettings = New clsXsectLocal2("")
                    localSettings.roadName = passthrclass.roadName

                    localSettings.xleftDrawLines = New clsPlottedPoint
                    localSettings.xrightdrawlines = New clsPlottedPoint
                    Dim j As Integer = passthrclass.editxd.profileNumber - 1
                    localSettings.xleftDrawLines.world = passthrclass.plottingInformation.ranges.ranges(j).startCh

                    localSettings.xrightdrawlines.world = passthrclass.plottingInformation.ranges.ranges(j).endCh
                    localSettings.roadPlotID = passthrclass.editxd.roadID
                    localSettings.profileNumber = passthrclass.editxd.profileNumber
                    localSettings.pageNum = passthrclass.editxd.pageNumber
                    localSettings.datumlevelWorld = passthrclass.plottingInformation.ranges.ranges(j).datumlevelWorld
                    localSettings.positionOfTopLine = passthrclass.plottingInformation.ranges.ranges(j).positionOfTopLine

                    globalSettings = New clsXsectGlobals1
                    globalSettings.scalex = passthrclass.plottingInformation.scales.xscale
                    globalSettings.scaley = passthrclass.plottingInformation.scales.yscale

                    If labelsPlotting Is Nothing Then
                        labelsPlotting = New List(Of clsMyObjectCollection)
                    End If

                    ' After the annotation routine runs, any entries in labelsPlotting are drawn
                    ' and their set-out xdata are stored and saved.
                    Call Me.plotProfileAnnotations(passthrclass.editxd.curveNumber, passthrclass)


                    If labelsPlotting.Count > 0 Then

                        passthrclass.acadEnt.drawSetOutObjects(labelsPlotting)
                        For Each test In labelsPlotting

                            Call zdat.storedEditStuff.addData(plotEngineType.roadprofile, test.setOutXData, editxd.roadID, editxd.profileNumber, 0)
                        Next
                        zdat.storedEditStuff.saveData()
                    End If

                    Exit Sub
                End If

            ' VIP, AG and DG all call setupvc for the edited curve. They differ only in the grade
            ' kind: IP, approach or departure.
            Case "VIP"
                Call setupvc(passthrclass.editxd.curveNumber, passthrclass.roaddata.vc, plotItemLC, vcGrades.isIP)

            Case "GRADES"
                If passthrclass.editxd.source = "AG" Then

                    Call setupvc(passthrclass.editxd.curveNumber, passthrclass.roaddata.vc, plotItemLC, vcGrades.approach)
                Else
                    setupvc(passthrclass.editxd.curveNumber, passthrclass.roaddata.vc, plotItemLC, vcGrades.departure)
                End If

            Case "PLOTLAYOUT"

                ' The layout point is read from the form registered for the group, found by the
                ' edit's curve number.
                Dim yqw As clsfrmXsectGeneric50 = g.returnDrawingID(passthrclass.editxd.groupID2)
                ' Any exception in this case, such as a missing form or layout point, ends the
                ' method without plotting.
                Try
                    Dim layoutithing As clsLayoutPoints0 = yqw.newData.dProfileAnnotations.pointlist.findItem(passthrclass.editxd.curveNumber)

                    Dim moveditem As Boolean = False

                    Dim tempStyleID As Integer = passthrclass.editxd.styleLineID4

                    ' When the moved entity is the style's insert, its new drawing position is
                    ' turned back into a world chainage and elevation, saved, and the layout items
                    ' are replotted.
                    If plotItemLC.movedEntityIsInsert(tempStyleID) = True Then
                        moveditem = True
                        Dim tempchainage As Double
                        Dim elevation As Double
                        ' A polyline uses its first vertex, and "T" or "B" use the entity's own x
                        ' and y. Any other type leaves both values at zero before the symbol
                        ' offset is subtracted.
                        Select Case passthrclass.entityXYFound.objectMoved
                            Case "P"
                                tempchainage = passthrclass.entityXYFound.coords(0).X
                                elevation = passthrclass.entityXYFound.coords(0).Y
                            Case "T", "B"
                                tempchainage = passthrclass.entityXYFound.x
                                elevation = passthrclass.entityXYFound.y
                        End Select

                        tempchainage = tempchainage - passthrclass.insertSymbolPos.x
                        elevation = elevation - passthrclass.insertSymbolPos.y
                        'convert to plotting

                        Dim plottingdataL As clsPlottingInformation0 = passthrclass.plottingInformation
                        Dim ch1 As Integer = passthrclass.editxd.profileNumber
                        Dim currentchainage As Double = 0
                        ' Reverses the plotting transform. Chainage uses the range start chainage
                        ' with the x scale, and elevation uses the top-line position and datum
                        ' level with the y scale.
                        Dim ch1Startchainage As Double = modStandardRoutines.REVERSEplotmm(tempchainage, currentchainage, plottingdataL.ranges.ranges(ch1 - 1).startCh, plottingdataL.scales.xscale)

                        Dim ch1PlotElevation As Double = modStandardRoutines.REVERSEplotmm(elevation, plottingdataL.ranges.ranges(ch1 - 1).positionOfTopLine, plottingdataL.ranges.ranges(ch1 - 1).datumlevelWorld, plottingdataL.scales.yscale)


                        'Now we have to find the real chainage and plotting elevation
                        'update the data

                        layoutithing = yqw.newData.dProfileAnnotations.pointlist.findItem(passthrclass.editxd.curveNumber)
                        ' The new values go into the registered form's layout point. g.save then
                        ' persists the plotting input data.
                        layoutithing.chainage = ch1Startchainage
                        layoutithing.elevation = ch1PlotElevation

                        g.save()

                        ' The update flag is set only for the duration of plotLayoutItems and is
                        ' cleared afterwards.
                        passthrclass.updateEditedInsertLocation = True

                        Call plotLayoutItems(passthrclass, layoutithing.ID)


                        passthrclass.updateEditedInsertLocation = False
                        clsACW.SetUpdateFlag()
                        clsACW.updateDrawing()


                        Exit Sub
                    Else
                        ' When the insert did not move, the style's variables are cleared and
                        ' reloaded from the layout point's chainage, elevation and three texts.
                        ' Control then falls through to the shared plotting.
                        plotItemLC.clearData()

                        'now add the rest of the stuff
                        plotItemLC.addToPlotVarDouble("playChn1", layoutithing.chainage)
                        plotItemLC.addToPlotVarDouble("playElev2", layoutithing.elevation)
                        plotItemLC.addToPlotVarString("playText3", layoutithing.text1)
                        plotItemLC.addToPlotVarString("playText4", layoutithing.text2)
                        plotItemLC.addToPlotVarString("playText5", layoutithing.text3)

                        plotItemLC.passinvar()
                    End If
                Catch ex As Exception
                    Exit Sub
                End Try

            Case "PLOTLAYERSPROFILE"
                ' The layer profile is set up with the alignment position, the edited chainage and
                ' the level read earlier.
                Call setUpLayerProfile(plotItemLC, aPosition, currentCH, 0, tempdouble1000)

        End Select

        'start new code

        Dim labelItems2 As New List(Of clsMyObjectCollection)

        Dim tempStyleID2 As Integer = passthrclass.editxd.styleLineID4
        Dim tempEntity2 As clsAutocadEntityReturn = passthrclass.entityXYFound
        Dim objectangle As Double = 0

        ' A reset discards the moved entity and sets resetLayoutCommand, so the label is plotted
        ' from the insert held in the edit's xdata.
        If passthrclass.isReset = True Then

            tempEntity2 = Nothing
            moresettings.resetLayoutCommand = True
        End If

        If tempEntity2 Is Nothing Then
            Dim xDataBreakUpLC As New clsXDataBreakUp
            Dim xdata As String = passthrclass.editxd.xdata

            Call xDataBreakUpLC.breakString(xdata)

            ' These insert offsets come from the editing section of the parsed xdata. They replace
            ' the zero defaults.
            toolinsertX = xDataBreakUpLC.editing.insert.x
            toolinserty = xDataBreakUpLC.editing.insert.y

            plotItemLC.plot(passthrclass.editxd.labelID1, labelItems2, False, editxd.groupID2, toolinsertX, toolinserty, True, 0, labelString, 1, -1, Nothing, passthrclass.acadEnt, False, moresettings, Nothing)
        Else
            plotItemLC.plot(passthrclass.editxd.labelID1, labelItems2, False, editxd.groupID2, 0, 0, False, 0, labelString, 1, tempStyleID2, tempEntity2, passthrclass.acadEnt, False, moresettings, Nothing)
        End If
        ' Same draw-then-store pattern as above. Only labels that were actually produced are
        ' recorded, and the store is saved once.
        If labelItems2.Count > 0 Then
            passthrclass.acadEnt.drawSetOutObjects(labelItems2)
            For Each test In labelItems2

                Call zdat.storedEditStuff.addData(plotEngineType.roadprofile, test.setOutXData, editxd.roadID, editxd.profileNumber, 0)
            Next
            zdat.storedEditStuff.saveData()
        End If

    End Sub

    ''' <summary>
    ''' Chooses an update routine from the edited item's label ID. Stored edits are read first, so
    ''' every handler sees the current records. P-4 to P-8 share the VC annotation handler, P-9 to
    ''' P-11 share the horizontal handler, P-P2 goes to the section handler and the other P-P IDs go
    ''' to the profile surface handler. Unlisted IDs do nothing.
    ''' </summary>
    Public Sub updateProfilePlotting(passthrclass As clsProfileEditingUS)
        'check to see whether profile being edited contains the symbol in question

        'only do this for the first time - should be buffered really as the cache file gets bigger and bigger
        '

        'read the datafile 
        '


        Call zdat.storedEditStuff.readData()
        Select Case passthrclass.editxd.labelID1
            Case "PN-1"
                'special new code here
                Call updateNewProfileStuff(passthrclass)
            Case "P-1"
                updateProfileVCSTART(passthrclass)
            Case "P-2"
                updateProfileVCEND(passthrclass)
            Case "P-3"
                updateProfileVCDETAILS(passthrclass)
            Case "P-4"
                updateProfileVCAnnotations(passthrclass)
            Case "P-5"
                updateProfileVCAnnotations(passthrclass)
            Case "P-6"
                updateProfileVCAnnotations(passthrclass)
            Case "P-7" 'IP
                updateProfileVCAnnotations(passthrclass)
            Case "P-8" 'TANGENT ARROW
                updateProfileVCAnnotations(passthrclass)
            Case "P-9" 'START CHAINAGE
                updateProfileHorizontal(passthrclass)
            Case "P-10" 'BENCHMARKS
                updateProfileHorizontal(passthrclass)
            Case "P-11" 'END CHAINAGE
                updateProfileHorizontal(passthrclass)

            Case "P-P1"
                updateprofilesurface(passthrclass)
            Case "P-P2"
                updateSectionsurface(passthrclass)
            Case "P-P12"
                updateprofilesurface(passthrclass)
            Case "P-P13"
                updateprofilesurface(passthrclass)
            Case "P-P14"
                updateprofilesurface(passthrclass)
            Case "P-P15"
                updateprofilesurface(passthrclass)
            Case "P-P16"
                updateprofilesurface(passthrclass)

        End Select
    End Sub
    ''' <summary>
    ''' Redraws one VC annotation. It builds the VC list for the profile's chainage range and finds
    ''' the IP matching the curve number. It then either replots from the stored insert on reset, or
    ''' from the moved entity otherwise. Unlike updateNewProfileStuff, it takes its plotting
    ''' information from zdat for the road rather than from the edit.
    ''' </summary>
    Public Sub updateProfileVCAnnotations(passthrclass As clsProfileEditingUS)

        'Celerate plotting variables
        Dim plotItemstring As String = zdat.localPlotItems.styleByID(passthrclass.editxd.plotStyleID)

        Dim plotItemLC As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(plotItemstring)
        If (plotItemLC Is Nothing) Then
            Exit Sub
        End If

        'Alignment data

        Dim plottingdataLC As clsPlottingInformation0 = zdat.plottingInformation.addPlotItem(passthrclass.editxd.roadID)
        Dim rangeLC As clsPlottingRanges0
        If (passthrclass.editxd.profileNumber > plottingdataLC.ranges.ranges.Count) Then
            Exit Sub
        End If

        rangeLC = plottingdataLC.ranges.ranges(passthrclass.editxd.profileNumber - 1)
        'New code


        Dim editxd As clsXDATAProfilePlot = passthrclass.editxd
        Dim toolinsertX As Double = 0
        Dim toolinserty As Double = 0

        Dim moresettings As New clsPlotSettings99
        moresettings.ignoreDelete = False

        moresettings.layoutXScale = 1 / plottingdataLC.scales.xscale
        moresettings.layoutYScale = 1 / plottingdataLC.scales.yscale
        moresettings.flipEditCommand = passthrclass.isFlipped

        Dim labelString As String = editxd.makeLabelKeystring()

        Dim localVC As New clsfrmxsectvcprofiles2
        localVC.vcdetails = passthrclass.roaddata.vc
        ' Only VCs within the range's start and end chainages are listed, so an IP outside this
        ' profile is not found and the method exits.
        localVC.createVCListForRange(rangeLC.startCh, rangeLC.endCh)

        Dim vcIP As vcdataIP = Nothing

        ' Tangent arrows (P-8) search the tangents' IPs, and other labels search the IP list. In
        ' both cases the first IP whose number equals the curve number is used.
        If passthrclass.editxd.labelID1 = "P-8" Then
            For Each test In localVC.vctangents
                If test.IP.IPNo = editxd.curveNumber Then
                    vcIP = test.IP

                    Exit For
                End If
            Next

        Else

            For Each test In localVC.iplist
                If test.IPNo = editxd.curveNumber Then
                    vcIP = test
                    Exit For
                End If
            Next
        End If
        If vcIP Is Nothing Then
            Exit Sub
        End If

        ' Loads the IP's values into the style before plotting.
        Call setupvc(vcIP, plotItemLC)
        plotItemLC.setVCValues()

        Dim angle As Double = 0

        ' For tangent arrows, the arrow angle comes from the approach grade. A run of 1 and a rise
        ' of g1 are scaled with the layout scales, and the bearing to that point is subtracted
        ' from the constant to give the angle passed to plot.
        If passthrclass.editxd.labelID1 = "P-8" Then
            Dim p1p As Double = 1
            Dim p1i As Double = 0
            Dim p1levels As Double = 0
            Dim p2x As Double
            Dim p2y As Double

            p2x = plotmm(p1p, p1i, p1levels, moresettings.layoutXScale)
            p2y = plotmm(vcIP.g1, 0, 0, moresettings.layoutYScale)

            angle = modPublics.myUtility.calcbearing(0, 0, p2x, p2y)
            angle = 1.570796326794895 - angle
        End If

        Dim labelItems As New List(Of clsMyObjectCollection)

        Dim Xdata As String = passthrclass.entitystuff.xdata
        ' The xdata key part is before "\G#@", and its fourth "|" field is the ID passed to plot.
        ' Val turns a non-numeric field into 0, and fewer than four fields raises an index error.
        Dim linesplit() As String = Split(Xdata, "\G#@", , vbTextCompare)
        Dim xSplit() As String = Split(linesplit(0), "|", , vbTextCompare)
        Dim tempID As Integer = CInt(Val(xSplit(3)))
        Dim testEntity As clsAutocadEntityReturn = Nothing

        ' When the polyline coordinates were already adjusted, the entity found earlier is used.
        ' Otherwise the entity is looked up from its type and key.
        If passthrclass.polylinecoordsFudged = True Then

            testEntity = passthrclass.entitystuff.entityXYFound

        Else
            Call modStandardRoutines.lookUpEntityType(passthrclass.acadEnt, passthrclass.entitystuff.entitytype, linesplit(0), testEntity)


        End If



        ' The reset replot happens only when getInsertandDeletEedits succeeds and supplies the
        ' insert offsets. resetLayoutCommand is switched on just for that plot, and the drawn
        ' labels are not added to the stored edits.
        If passthrclass.isReset = True Then

            Dim idList As List(Of Integer) = plotItemLC.returnIDS()
            If getInsertandDeletEedits(passthrclass.editxd.labelID1, labelString, editxd.groupORlineID, idList, toolinsertX, toolinserty) Then
                moresettings.resetLayoutCommand = True

                plotItemLC.plot(passthrclass.editxd.labelID1, labelItems, False, editxd.groupID2, toolinsertX, toolinserty, True, angle, labelString, 1, -1, Nothing, passthrclass.acadEnt, False, moresettings, Nothing)
                moresettings.resetLayoutCommand = False

                If labelItems.Count > 0 Then
                    passthrclass.acadEnt.drawSetOutObjects(labelItems)
                End If
            End If

        Else

            ' A normal edit plots from the looked-up entity and ID, draws the labels, records each
            ' set-out xdata and saves the store once.
            plotItemLC.plot(passthrclass.editxd.labelID1, labelItems, False, editxd.groupID2, 0, 0, False, angle, labelString, 1, tempID, testEntity, passthrclass.acadEnt, False, moresettings, Nothing)

            If labelItems.Count > 0 Then
                passthrclass.acadEnt.drawSetOutObjects(labelItems)
                For Each test In labelItems

                    Call zdat.storedEditStuff.addData(plotEngineType.roadprofile, test.setOutXData, editxd.roadID, editxd.profileNumber, 0)
                Next
                zdat.storedEditStuff.saveData()
            End If
        End If

    End Sub

End Class

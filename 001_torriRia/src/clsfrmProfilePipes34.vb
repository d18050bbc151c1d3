' Plots the pipes of a drainage pipe group as a long-section band along a road profile, acting as
' one IMultiPlotting item. loadpipes, run on a parent instance, projects each pipe's downstream
' and upstream pits onto the road alignment and keeps the results in completePipePlotting.
' createLocalPipes then copies the pipes that overlap the current drawing window into
' localPipePlotting, clipping ends that fall outside the window edges. plotPipeProfiles turns
' those copies into lines in plotobjects and into pit polylines, and plotText adds pit and pipe
' labels to labelsPlotting. drawTheDataNow then positions both collections and hands them to the
' caller's plotting list; in object mode, set by the Boolean constructor, settings come from
' objParent and every coordinate is shifted by its insert point.
Option Compare Text
Imports Autodesk.AutoCAD.EditorInput
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports RoadsDrainsCommunicator
Public Class clsfrmProfilePipes34
    Implements IMultiPlotting

    ''' <summary>
    ''' Form settings parsed by breakString and written back by makeString: pipe group, layers,
    ''' label style names and the chk flags, which the plotting code compares with the text "1".
    ''' </summary>
    Public data As clsfrmProfilePipes34Data
    ''' <summary>
    ''' Read by setdefaultbandheight; in object mode createLocalPipes replaces it, together with
    ''' globalSetting and localSetting, with new instances.
    ''' </summary>
    Public basicSetting As clsfrmProfBasics
    ''' <summary>
    ''' Supplies scalex and scaley, which every plotmm call and the label plot settings use to turn
    ''' chainage and level into drawing units.
    ''' </summary>
    Public globalSetting As clsXsectGlobals1
    ''' <summary>
    ''' Supplies the window edges xleftDrawLines.world and xrightdrawlines.world, the datum level,
    ''' the top line position and the sheet offsets used in drawTheDataNow.
    ''' </summary>
    Public localSetting As clsXsectLocal2

    Private headingWidth As Double
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' bottomLineY and topLineY are exposed as RowPositionBottom and RowPositionTop; plotText
    ''' passes them and their midpoint to label plotting as the band bottom, top and middle.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double

    ''' <summary>
    ''' Receives the pipe lines and pit polylines. The constructors create it, drawTheDataNow
    ''' replaces it in object mode before plotting, and in the other mode it keeps whatever an
    ''' earlier plotPipeProfiles call added.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double
    Private _firstPlotted As Boolean   'determines the first IMultiPlotting object plotted - only used with multiplotting
    Private _lastPlotted As Boolean    'determines the last IMultiPlotting object plotted - only used with multiplotting
    Private _CurrentUsage As String    'Set to X or P for Crossing and Profiles

    ''' <summary>
    ''' Instance whose completePipePlotting createLocalPipes reads. setUpClone sets it, so loadpipes
    ''' must already have run on that instance, or the loop over its list meets a null list.
    ''' </summary>
    Public parentClass As clsfrmProfilePipes34

    'define the pipes to plot
    Public profilepipes As clsPipeForPlotting2
    ''' <summary>
    ''' The group chosen from profilepipes by data.cboPipeGroup; when it is Nothing, loadpipes exits
    ''' and leaves completePipePlotting empty.
    ''' </summary>
    Public pipeList As clsPipeForPlotting1
    ''' <summary>
    ''' One entry for each pipe of the group whose pits could both be placed on the road, holding
    ''' unclipped chainages and offsets.
    ''' </summary>
    Private completePipePlotting As List(Of clsPipeProfileRoadData)
    ''' <summary>
    ''' Window-clipped copies of completePipePlotting. It stays Nothing until createLocalPipes first
    ''' runs, and that first list is reused by every later call.
    ''' </summary>
    Private localPipePlotting As List(Of clsPipeProfileRoadData)

    'list of sets of objects for plotting
    Private labelsPlotting As List(Of clsMyObjectCollection)
    ''' <summary>
    ''' Label cache passed to style plotting in non-object mode; in object mode plotPipeProfiles
    ''' sets it to objParent's current cache.
    ''' </summary>
    Public labelscache As clsAutocadEntities

    'whether objectplotting
    Private isobject As Boolean
    ''' <summary>
    ''' Source of the window, datum, scales, top band position and insert point in object mode;
    ''' adddictionary also reads its locals3, so it must be set before labels are made.
    ''' </summary>
    Public objParent As clsObjPlotItems1
    Private _bandLocation As Int32

    ''' <summary>
    ''' Widens a caller's chainage range so it covers every pipe end in completePipePlotting. Both
    ''' ends of each pipe count, since the downstream chainage can be larger or smaller than the
    ''' upstream one.
    ''' </summary>
    Public Sub adjustPlotStartEndChainages(ByRef startchain As Double, ByRef endchain As Double)
        ' The sentinels start at extreme values so that the first pipe end replaces them; with an
        ' empty list they remain, and the Min and Max below leave the caller's range unchanged.
        Dim tempstartn As Double = 1.0E+30
        Dim tempEndn As Double = -1.0E+30

        For Each pipe In completePipePlotting
            tempstartn = Math.Min(pipe.dsPosition.ChainageOnRoad, tempstartn)
            tempEndn = Math.Max(pipe.dsPosition.ChainageOnRoad, tempEndn)
            tempstartn = Math.Min(pipe.usPosition.ChainageOnRoad, tempstartn)
            tempEndn = Math.Max(pipe.usPosition.ChainageOnRoad, tempEndn)
        Next

        ' Example: a range of 100 to 200 with pipe ends spanning 80 to 150 becomes 80 to 200; the
        ' range is only ever widened, never narrowed.
        startchain = Math.Min(startchain, tempstartn)
        endchain = Math.Max(endchain, tempEndn)

    End Sub

    ''' <summary>
    ''' Redraws a single edited label from the editing state in passthrclass. It finds the plot
    ''' style by the stored style ID, checks that the drawing item named by groupID2 belongs to this
    ''' class, reads the stored insert position from the extended data, and re-plots either at that
    ''' point or against the entity the user hit.
    ''' </summary>
    Public Sub updateProfilePlotting(passthrclass As clsProfileEditingUS)
        'Get style
        Dim plottingStyleName As String
        Dim plottingStyle As clsPlotDrawAllItems
        ' The style ID is first turned into a style name, and the style is then fetched by that
        ' name; a missing style ends the edit without drawing anything.
        plottingStyleName = zdat.localPlotItems.styleByID(passthrclass.editxd.plotStyleID)
        plottingStyle = zdat.localPlotItems.getstyle(plottingStyleName)
        If plottingStyle Is Nothing Then Exit Sub
        Dim locals As clsPlottingInformation0 = passthrclass.plottingInformation
        ' profileNumber counts from 1, so a value above the number of ranges ends the call, and
        ' otherwise the range at profileNumber - 1 is taken.
        If passthrclass.editxd.profileNumber > locals.ranges.ranges.Count Then Exit Sub
        Dim plottingRanges As clsPlottingRanges0 = locals.ranges.ranges(passthrclass.editxd.profileNumber - 1)

        'Get insert point

        Dim x, y As Double
        With passthrclass.editxd
            x = 0.0 : y = 0.0
        End With
        'Get plotsetting
        Dim plotsetting As New clsPlotSettings99
        plotsetting.ignoreDelete = False
        ' Layout scales are the reciprocals of the plot scales; for example, an xscale of 500
        ' gives a layoutXScale of 0.002.
        plotsetting.layoutXScale = 1 / locals.scales.xscale
        plotsetting.layoutYScale = 1 / locals.scales.yscale
        plotsetting.flipEditCommand = passthrclass.isFlipped
        'Get dictionary data
        Dim key As String
        ' Key built from the edit data; it is passed to the style's plot so the redrawn label
        ' carries the same key as the one being edited.
        key = passthrclass.editxd.makeLabelKeystring


        'get the parent object
        Dim plotItem As clsMultiPlottingInputData = passthrclass.plotItems
        Dim theItem As IMultiPlotting
        ' The parent drawing item is looked up by groupID2; if there is none, the edit ends here.
        theItem = plotItem.returnDrawingID(passthrclass.editxd.groupID2)
        If theItem Is Nothing Then
            Exit Sub
        End If
        'does this drawing class match??
        If Not theItem.FID = FID Then
            Exit Sub
        End If

        Dim cdata As String
        Dim adata() As String

        cdata = passthrclass.editxd.xdata
        ' The text after the first "\G#@" marker carries the stored label position. The marker
        ' must be present, because without it adata holds a single element and adata(1) fails.
        adata = Split(cdata, "\G#@", , vbTextCompare)
        cdata = adata(1)

        Dim piecedListLocation As New clsPlotItemEdited
        ' Blank text marks a legacy label: breakstring is skipped and piecedListLocation keeps its
        ' initial insert point.
        If Not Trim(cdata) = "" Then 'not legacy item
            piecedListLocation.breakstring(cdata)
        End If
        Dim extraList As New List(Of clsMyObjectCollection)

        Dim t As clsOldPipe0 = Nothing
        Dim n As oldDrainNetwork0 = Nothing
        Dim dontNeed As New clsPipeProfileRoadData
        dontNeed.thePipe = t
        ' With no hit entity, the label is placed at the stored insert point with style line -1;
        ' otherwise it is placed at 0,0 against the hit entity using styleLineID4.
        If passthrclass.entityXYFound Is Nothing Then
            plottingStyle.plot(passthrclass.editxd.labelID1, extraList, False, passthrclass.editxd.groupID2, piecedListLocation.insert.x, piecedListLocation.insert.y, True, 0, key, 1, -1, Nothing, passthrclass.acadEnt, False, plotsetting)
        Else 'line and text
            Dim entHit As clsAutocadEntityReturn
            entHit = passthrclass.entityXYFound
            Dim ID As Integer
            ID = passthrclass.editxd.styleLineID4
            plottingStyle.plot(passthrclass.editxd.labelID1, extraList, False, passthrclass.editxd.groupID2, 0, 0, False, 0, key, 1, ID, entHit, passthrclass.acadEnt, False, plotsetting)
        End If

        ' Drawing and the refresh run only when the style produced at least one collection, so an
        ' empty plot leaves the drawing untouched.
        If extraList.Count > 0 Then
            passthrclass.acadEnt.drawSetOutObjects(extraList)
            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
        End If

    End Sub

    ''' <summary>
    ''' Builds localPipePlotting from the parent's pipes, keeping only those that overlap the window
    ''' and clipping each end at the window edges. Every clipped end gets a level derived from the
    ''' pipe's two invert levels and is marked truncated, which later suppresses pit drawing, pit
    ''' labels and node-width trimming at that end.
    ''' </summary>
    Public Sub createLocalPipes()
        ' In object mode the settings are rebuilt from objParent on every call, before the early
        ' exit below, so scales and window always follow the parent even when the pipe list is
        ' reused.
        If isobject Then
            basicSetting = New clsfrmProfBasics
            globalSetting = New clsXsectGlobals1
            localSetting = New clsXsectLocal2("US")

            localSetting.xleftDrawLines.world = objParent.locals3.startchainage
            localSetting.xrightdrawlines.world = objParent.locals3.endChainage
            localSetting.datumlevelWorld = objParent.locals3.datumElevation

            localSetting.positionOfTopLine = objParent.topbandInMM5

            globalSetting.scalex = objParent.globals2.xScale
            globalSetting.scaley = objParent.globals2.yScale

        End If
        ' The list is built once; later calls return here, so the window of the first call decides
        ' which pipes are kept and where they are clipped.
        If Not localPipePlotting Is Nothing Then Exit Sub
        localPipePlotting = New List(Of clsPipeProfileRoadData)

        Dim pipetoPlot As clsPipeProfileRoadData

        For Each pipe In parentClass.completePipePlotting
            ' overLap is given the window edges and the pipe's downstream and upstream chainages;
            ' pipes entirely outside the window are not copied.
            If overLap(localSetting.xleftDrawLines.world, localSetting.xrightdrawlines.world, pipe.dsPosition.ChainageOnRoad, pipe.usPosition.ChainageOnRoad) Then
                pipetoPlot = New clsPipeProfileRoadData
                localPipePlotting.Add(pipetoPlot)
                pipetoPlot.theNetwork = pipe.theNetwork
                pipetoPlot.thePipe = pipe.thePipe
                pipetoPlot.pipeIDInfo = pipe.pipeIDInfo
                pipetoPlot.isLastPipe = pipe.isLastPipe
                pipetoPlot.plotsetting = pipe.plotsetting

                ' Positions are copied field by field into the new entry's own position objects,
                ' so clipping below sets plotCH, plotLevel and truncated on the copy rather than
                ' on the parent's entry.
                pipetoPlot.dsPosition.ChainageOnRoad = pipe.dsPosition.ChainageOnRoad
                pipetoPlot.dsPosition.status = pipe.dsPosition.status
                pipetoPlot.dsPosition.Offset = pipe.dsPosition.Offset

                pipetoPlot.usPosition.ChainageOnRoad = pipe.usPosition.ChainageOnRoad
                pipetoPlot.usPosition.status = pipe.usPosition.status
                pipetoPlot.usPosition.Offset = pipe.usPosition.Offset

                Dim z As Double

                'truncate the ends
                If pipetoPlot.dsPosition.ChainageOnRoad < localSetting.xleftDrawLines.world Then
                    z = myUtility.RoadPtsInterpolate(pipetoPlot.dsPosition.ChainageOnRoad, pipetoPlot.thePipe.dsInvertLevel, pipetoPlot.usPosition.ChainageOnRoad, pipetoPlot.thePipe._usinvertlevel, localSetting.xleftDrawLines.world)
                    pipetoPlot.dsPosition.plotCH = localSetting.xleftDrawLines.world
                    pipetoPlot.dsPosition.plotLevel = z
                    pipetoPlot.dsPosition.truncated = True
                ElseIf pipetoPlot.dsPosition.ChainageOnRoad > localSetting.xrightdrawlines.world Then
                    z = myUtility.RoadPtsInterpolate(pipetoPlot.dsPosition.ChainageOnRoad, pipetoPlot.thePipe.dsInvertLevel, pipetoPlot.usPosition.ChainageOnRoad, pipetoPlot.thePipe._usinvertlevel, localSetting.xrightdrawlines.world)
                    pipetoPlot.dsPosition.plotCH = localSetting.xrightdrawlines.world
                    pipetoPlot.dsPosition.plotLevel = z
                    pipetoPlot.dsPosition.truncated = True
                Else
                    pipetoPlot.dsPosition.plotCH = pipetoPlot.dsPosition.ChainageOnRoad
                    pipetoPlot.dsPosition.plotLevel = pipetoPlot.thePipe.dsInvertLevel
                    pipetoPlot.dsPosition.truncated = False
                End If

                'truncate the ends
                If pipetoPlot.usPosition.ChainageOnRoad < localSetting.xleftDrawLines.world Then
                    z = myUtility.RoadPtsInterpolate(pipetoPlot.dsPosition.ChainageOnRoad, pipetoPlot.thePipe.dsInvertLevel, pipetoPlot.usPosition.ChainageOnRoad, pipetoPlot.thePipe._usinvertlevel, localSetting.xleftDrawLines.world)
                    pipetoPlot.usPosition.plotCH = localSetting.xleftDrawLines.world
                    pipetoPlot.usPosition.plotLevel = z
                    pipetoPlot.usPosition.truncated = True
                ElseIf pipetoPlot.usPosition.ChainageOnRoad > localSetting.xrightdrawlines.world Then
                    z = myUtility.RoadPtsInterpolate(pipetoPlot.dsPosition.ChainageOnRoad, pipetoPlot.thePipe.dsInvertLevel, pipetoPlot.usPosition.ChainageOnRoad, pipetoPlot.thePipe._usinvertlevel, localSetting.xrightdrawlines.world)
                    pipetoPlot.usPosition.plotCH = localSetting.xrightdrawlines.world
                    pipetoPlot.usPosition.plotLevel = z
                    pipetoPlot.usPosition.truncated = True
                Else
                    pipetoPlot.usPosition.plotCH = pipetoPlot.usPosition.ChainageOnRoad
                    pipetoPlot.usPosition.plotLevel = pipetoPlot.thePipe._usinvertlevel
                    pipetoPlot.usPosition.truncated = False
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Fills completePipePlotting for a road. Each entry of the pipe group is resolved to its
    ''' network and pipe, and both pits are projected onto the road alignment to get a chainage and
    ''' an offset.
    ''' </summary>
    Public Sub loadpipes(roadname As String)
        profilepipes = drawingData.returnProfilePipes(roadname)
        pipeList = profilepipes.findItem(data.cboPipeGroup)
        ' The list is replaced before any early exit, so a missing group or road leaves it empty
        ' rather than holding an earlier road's pipes.
        completePipePlotting = New List(Of clsPipeProfileRoadData)

        Dim pipeprofiledata As clsPipeProfileRoadData

        If pipeList Is Nothing Then
            Exit Sub
        End If
        Dim roadNum As Int32 = myalign.findAlignment(roadname)
        ' A road number of zero or below means findAlignment did not find the road, and no pipes
        ' are loaded.
        If roadNum <= 0 Then
            Exit Sub
        End If
        ' Entries whose network or pipe ID cannot be resolved are skipped without notice.
        For Each pipe In pipeList.list
            'find the pipe
            Dim network As oldDrainNetwork0
            network = zdat.oldDrainage.oldNets.findnetworkFromID(pipe.networkID)
            If Not network Is Nothing Then
                Dim thepipe As clsOldPipe0
                thepipe = zdat.oldDrainage.findPipeByID(pipe.pipeID)
                If Not thepipe Is Nothing Then

                    pipeprofiledata = New clsPipeProfileRoadData
                    pipeprofiledata.pipeIDInfo = pipe
                    pipeprofiledata.thePipe = thepipe
                    pipeprofiledata.theNetwork = network
                    ' A pipe whose downstream pit is the network's last pit is flagged; plotText
                    ' then labels that downstream pit with the downstream style instead of the
                    ' upstream one.
                    If pipeprofiledata.thePipe.dsPitNo = network.lastPit Then
                        pipeprofiledata.isLastPipe = True
                    End If
                    Dim ch As Double
                    Dim off As Double
                    Dim level As Double
                    ' stationOffset is called with a search distance of 1000; if it throws for
                    ' either pit, Continue For drops the whole pipe, so only pipes with both ends
                    ' placed are added.
                    Try
                        Dim maxDistance As Double = 1000.0#
                        myalign.stationOffset(roadNum, pipeprofiledata.thePipe.dsPit.x, pipeprofiledata.thePipe.dsPit.y, ch, off, level, maxDistance)

                        pipeprofiledata.dsPosition.ChainageOnRoad = ch
                        pipeprofiledata.dsPosition.Offset = off
                        pipeprofiledata.dsPosition.status = pipeOnRoad.onRoad
                    Catch ex As Exception
                        Continue For
                    End Try
                    Try
                        Dim maxDistance As Double = 1000.0#
                        ' ch, off and level are reused from the downstream call and overwritten
                        ' here before being stored for the upstream end.
                        myalign.stationOffset(roadNum, pipeprofiledata.thePipe.usPit.x, pipeprofiledata.thePipe.usPit.y, ch, off, level, maxDistance)

                        pipeprofiledata.usPosition.ChainageOnRoad = ch
                        pipeprofiledata.usPosition.Offset = off
                        pipeprofiledata.usPosition.status = pipeOnRoad.onRoad
                    Catch ex As Exception
                        Continue For
                    End Try
                    completePipePlotting.Add(pipeprofiledata)
                End If
            End If
        Next
    End Sub
    'Not Used
    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList
        Return False
    End Function
    'Not Used
    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList
        Return False
    End Function
    'Not Used
    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList
        Return False
    End Function

    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData
        Return 0
    End Function

    'Not used
    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed
        Return False
    End Function

    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(value As Double)
            _bandHeight = 0
        End Set
    End Property

    Public Property bandLocation As Int32 Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Int32)
            _bandLocation = value
        End Set
    End Property

    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return 0
    End Function

    ''' <summary>
    ''' Replaces data with a new instance before parsing, so no earlier settings carry over. In
    ''' object mode a leading "|" is added before data.breakString reads the text.
    ''' </summary>
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        data = New clsfrmProfilePipes34Data
        If isobject Then
            param = "|" & param
        End If
        data.breakString(param)
    End Sub

    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        'Not used
        headingWidth = 0
    End Sub

    ''' <summary>
    ''' Top and bottom rows are made equal, giving a band of zero height; plotText's band midpoint
    ''' therefore equals bottomLineY.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        'set all the rowpositions
        topLineY = bottomLineY
    End Sub

    Public Function computeVCGradeAndLengPositions(lastDistanceFromDatum As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return 0
    End Function

    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        'not used
    End Sub

    ''' <summary>
    ''' "X" or "P" makes drawTheDataNow add the sheet's left offsets to the line translation in
    ''' non-object mode.
    ''' </summary>
    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(value As String)
            _CurrentUsage = value
        End Set
    End Property

    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return Nothing
        End Get
        Set(value As String)
            'NOT USED
        End Set
    End Property

    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0
        End Get
        Set(value As Double)

        End Set
    End Property

    ''' <summary>
    ''' Stored in data.txtIDrawingID, so it travels with makeString; labels use it as their group ID
    ''' and dictionaries store it as the band item.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the dictionary attached to object-mode plot collections, recording element type, road
    ''' and profile from objParent.locals3, this item's drawing ID and FID, and the network, pipe
    ''' and pit numbers. objParent must be set before it is called.
    ''' </summary>
    Public Function adddictionary(atype As DictionaryDraw, element As objectELement, networkNum As Int32, pipeNum As Int32, pitNum As Int32) As clsDictionaryDraw
        Dim dictionary1 As New clsDictionaryDraw(atype)

        dictionary1._drawingElement9.text = element
        dictionary1._RoadID7.text = objParent.locals3.roadDictID    '7
        dictionary1._profileID6.text = objParent.locals3.profileNumber    '6
        dictionary1._bandItem10.text = drawingID    '10
        dictionary1._classID11.text = FID    '11
        dictionary1._networkID5.text = networkNum
        dictionary1._pipeNumber19.text = pipeNum
        dictionary1._structureNumber20.text = pitNum

        Return dictionary1

    End Function

    ''' <summary>
    ''' Same as the overload above, but also records the label style's internal ID, so the label can
    ''' be traced back to its style.
    ''' </summary>
    Public Function adddictionary(atype As DictionaryDraw, element As objectELement, plotstyle As clsPlotDrawAllItems, networkNum As Int32, pipeNum As Int32, pitNum As Int32) As clsDictionaryDraw
        Dim dictionary1 As New clsDictionaryDraw(atype)

        dictionary1._drawingElement9.text = element
        dictionary1._RoadID7.text = objParent.locals3.roadDictID    '7
        dictionary1._profileID6.text = objParent.locals3.profileNumber    '6
        dictionary1._bandItem10.text = drawingID    '10
        dictionary1._classID11.text = FID    '11
        dictionary1._networkID5.text = networkNum
        dictionary1._pipeNumber19.text = pipeNum
        dictionary1._structureNumber20.text = pitNum
        dictionary1.labelStyleID12 = plotstyle.internalID

        Return dictionary1

    End Function


    ''' <summary>
    ''' Hands plotted collections to the caller. In object mode it plots from scratch into a new
    ''' plotobjects; otherwise it relies on plotobjects and labelsPlotting filled by an earlier
    ''' plotProfileLine, sets their translations from the corner adjustments and offsets, and moves
    ''' each label's stored position by the same amount.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        'use the passed in chainage and invert level
        If isobject Then
            ' The line collection carries a dictionary with 999 as its network, pipe and pit
            ' numbers, while each label gets its own dictionary from plotText.
            plotobjects = New clsMyObjectCollection
            plotobjects.dictionaryData = Me.adddictionary(DictionaryDraw.roadProfile4, objectELement.pipeProfile34, 999, 999, 999)
            ' Clearing the labels first makes plotText, called from plotPipeProfiles, start a new
            ' label list rather than add to an old one.
            labelsPlotting = Nothing

            plotPipeProfiles()

            plotting.Add(plotobjects)

            If Not labelsPlotting Is Nothing Then
                plotting.AddRange(labelsPlotting)
            End If
        Else 'Global settings root not zero



            With cornerAdjust
                ' Only the X and P usages add the sheet's left offsets to the line translation;
                ' labels below always add them.
                If _CurrentUsage = "X" Or _CurrentUsage = "P" Then
                    'Strange logic is because proginin in a (much) earlier age did not multiply the offset
                    'by the scale factors - therefore existing systems would try to plot sectionz with first slice at 100,100.

                    plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSetting.sheetforxy.xleft
                    plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSetting.sheetforxy.yleft
                Else
                    plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset
                    plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
                End If

            End With
            If Not labelsPlotting Is Nothing Then
                'translate the labels there is the same as there are position labels
                With cornerAdjust
                    For Each labelplot In labelsPlotting
                        labelplot.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSetting.sheetforxy.xleft
                        labelplot.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSetting.sheetforxy.yleft
                        Dim editX As Boolean = True
                        If editX = True Then
                            'update the list of objects
                            Dim cData As String
                            Dim aData() As String
                            ' The stored label text is split at the first "\G#@"; the second part
                            ' begins with x and y separated by "|". For example,
                            ' "10.000|20.000|rest" with an xTrans of 5 and a yTrans of 3 becomes
                            ' "15.000|23.000|rest".
                            cData = labelplot.setOutXData
                            aData = Split(cData, "\G#@", , vbTextCompare)
                            Dim bDAta() As String 'position 0 is string + angle + xx location yy Location
                            bDAta = Split(aData(1), "|", , vbTextCompare)
                            Dim xnew As Double
                            Dim ynew As Double
                            xnew = myUVal(bDAta(0)) + labelplot.xTrans
                            ynew = myUVal(bDAta(1)) + labelplot.yTrans
                            bDAta(0) = Trim(myUtility.fPbFormat(xnew, 12, 3))
                            bDAta(1) = Trim(myUtility.fPbFormat(ynew, 12, 3))

                            Dim leng As Int32
                            Dim i As Int32
                            Dim count As Int32 = 0
                            Dim location As Int32

                            ' The position of the second "|" is searched for so the rest of the
                            ' field, from that bar onward, can be kept unchanged; the field must
                            ' hold at least two bars for Mid to receive a valid start.
                            leng = Len(aData(1))
                            For i = 1 To leng
                                If Mid(aData(1), i, 1) = "|" Then
                                    count = count + 1
                                    If count = 2 Then
                                        location = i
                                        Exit For
                                    End If
                                End If
                            Next i
                            ' The translated x and y replace the first two fields, and the "\G#@"
                            ' marker is put back so the text keeps the layout that was split
                            ' above.
                            aData(1) = bDAta(0) & "|" & bDAta(1) & Mid(aData(1), location)
                            labelplot.setOutXData = aData(0) & "\G#@" & aData(1)
                        End If
                    Next
                End With
                plotting.AddRange(labelsPlotting)
            End If
            ' Clearing the list means a later call without fresh plotting adds no labels a second
            ' time.
            labelsPlotting = Nothing

            'shouldn't really nead this - but driveway interrogates the layer to determine the drive....
            Dim thexdata As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
            plotobjects.setOutXData = thexdata.makeString()
            'removeunder goes throug and makes sure that underscore is eliminated
            For Each text As clsAutocadText In plotobjects.text
                text.text = removeUnder(text.text)
            Next
            plotting.Add(plotobjects)
        End If
    End Sub

    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return Nothing
        End Get
        Set(value As Boolean)
            'NOT USED
        End Set
    End Property

    ''' <summary>
    ''' The numeric 34 is returned through a String property, so object mode yields "34"; makeString
    ''' writes this value and updateProfilePlotting compares it.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            If isobject Then
                Return 34 'sectionPlotLines (harmless change to be compatible with E9+)
            Else
                Return "sectionplotProfPipes"
            End If
        End Get

    End Property

    Public Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(value As Boolean)
            _firstPlotted = value
        End Set
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS
        'Does nothing - csx draws profile
    End Sub

    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(value As Double)
            headingWidth = value
        End Set
    End Property



    Public Function imultiFunction11() As Int32 Implements IMultiPlotting.imultiFunction11

    End Function

    Public Function imultiFunction12() As Int32 Implements IMultiPlotting.imultiFunction12

    End Function

    Public Function imultiFunction13() As Int32 Implements IMultiPlotting.imultiFunction13

    End Function

    Public Function imultiFunction14() As Int32 Implements IMultiPlotting.imultiFunction14

    End Function

    Public Function imultiFunction15() As Int32 Implements IMultiPlotting.imultiFunction15

    End Function

    Public Function imultiFunction16() As Int32 Implements IMultiPlotting.imultiFunction16

    End Function

    Public Function imultiFunction17() As Int32 Implements IMultiPlotting.imultiFunction17

    End Function

    Public Function imultiFunction18() As Int32 Implements IMultiPlotting.imultiFunction18

    End Function

    Public Function imultiFunction19() As Int32 Implements IMultiPlotting.imultiFunction19

    End Function

    Public Function isActive() As Int32 Implements IMultiPlotting.isActive
        Return 1
    End Function

    Public Function imultiFunction3() As Int32 Implements IMultiPlotting.imultiFunction3

    End Function

    Public Function imultiFunction4() As Int32 Implements IMultiPlotting.imultiFunction4

    End Function

    Public Function imultiFunction5() As Int32 Implements IMultiPlotting.imultiFunction5

    End Function

    Public Function imultiFunction6() As Int32 Implements IMultiPlotting.imultiFunction6

    End Function

    Public Function imultiFunction7() As Int32 Implements IMultiPlotting.imultiFunction7

    End Function

    Public Function imultiFunction8() As Int32 Implements IMultiPlotting.imultiFunction8

    End Function

    Public Function imultiFunction9() As Int32 Implements IMultiPlotting.imultiFunction9

    End Function

    Public Property lastPlotted As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(value As Boolean)
            _lastPlotted = value
        End Set
    End Property

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed
        'Not used
        Return False
    End Function

    ''' <summary>
    ''' Summary text made of the pipe group, line layer and the three label style names, separated
    ''' by spaces.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Return "Pipe Profile " & data.cboPipeGroup & " " & data.txtsLayer & " " & data.cboPipeTextStyle & " " & data.cboDownStreamStyle & " " & data.cboUpstreamStyle
    End Function

    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim theString As New StringBuilder
        If isobject Then
            theString.Append(FID)
            theString.Append("/*\")
        Else
            appendItem(theString, FID)
        End If
        theString.Append(data.makeString)
        Return theString.ToString

    End Function

    Public Sub maximumYatChainagePositions(position As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions
        'Not used
    End Sub

    ''' <summary>
    ''' Stores the settings passed in; in object mode createLocalPipes later replaces all three with
    ''' instances built from objParent.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        basicSetting = formBasics
        globalSetting = xsectGlobals
        localSetting = xsectlocal

    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        'Not used
    End Sub

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
        'Not used
    End Sub

    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    ''' <summary>
    ''' Draws into plotobjects and labelsPlotting; plotSectionLine also comes here, so sections and
    ''' profiles draw the same band.
    ''' </summary>
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
        plotPipeProfiles()

    End Sub

    ''' <summary>
    ''' Draws every pipe in localPipePlotting: optional vertical end lines, outside lines along top
    ''' and bottom, inside lines along obvert and invert, and the pits at ends that were not
    ''' clipped, then adds all labels through plotText.
    ''' </summary>
    Public Sub plotPipeProfiles()
        plotobjects.updateLines = True
        plotobjects.updatePolyLines = True


        Dim thexd As New clsDriveXDATA(976, data.txtIDrawingID)
        'Send the labels to the cache
        If isobject Then
            labelscache = objParent.globals2.mycurrentCache
        End If

        ' Builds or reuses the clipped pipe list; plotText calls it again, and the second call
        ' returns at once.
        createLocalPipes()


        Dim plottinginvert As Double
        Dim plottingtop As Double
        Dim plottingbottom As Double

        Dim plotx As Double
        Dim ploty As Double

        If isobject Then
            plotx = objParent.locals3.insertPoint.x
            ploty = objParent.locals3.insertPoint.y
        Else
            plotx = 0
            ploty = 0
        End If

        For Each pipe In localPipePlotting

            Dim dsnodeWidth As Double
            Dim usnodeWidth As Double

            If Not pipe.thePipe Is Nothing Then
                ' Node widths, clipped invert levels and end lines are set only when both ends lie
                ' on the road.
                If pipe.dsPosition.status = pipeOnRoad.onRoad And pipe.usPosition.status = pipeOnRoad.onRoad Then

                    'Set truncation distances
                    If pipe.dsPosition.truncated Then
                        dsnodeWidth = 0
                    Else
                        dsnodeWidth = pipe.thePipe.dsPit.pitBottomWidth * 0.5
                    End If
                    If pipe.usPosition.truncated Then
                        usnodeWidth = 0
                    Else
                        usnodeWidth = pipe.thePipe.usPit.pitBottomWidth * 0.5
                    End If

                    ' The pipe's plot data takes the clipped levels, so lines and the obvert, top
                    ' and bottom levels derived from plot data follow the window edge rather than
                    ' the true pit invert.
                    pipe.thePipe.dsPlotData.InvertLevel = pipe.dsPosition.plotLevel 'use truncated-end level
                    pipe.thePipe.usPlotData.InvertLevel = pipe.usPosition.plotLevel

                    ' End lines are drawn only where the node width is zero: at a clipped end, or
                    ' at a pit whose bottom width is zero.
                    If data.chkAddEnds = "1" Then
                        If data.chkShowOutside = "1" Then
                            If dsnodeWidth = 0 Then
                                addLine(pipe.dsPosition.plotCH, pipe.thePipe.dsPlotData.TopLevel, pipe.dsPosition.plotCH, pipe.thePipe.dsPlotData.BottomLevel, Nothing, False, 0, 0)
                            End If
                            If usnodeWidth = 0 Then
                                addLine(pipe.usPosition.plotCH, pipe.thePipe.usPlotData.TopLevel, pipe.usPosition.plotCH, pipe.thePipe.usPlotData.BottomLevel, Nothing, False, 0, 0)
                            End If
                        Else 'Ends are available - plot them
                            If dsnodeWidth = 0 Then
                                addLine(pipe.dsPosition.plotCH, pipe.thePipe.dsPlotData.ObvertLevel, pipe.dsPosition.plotCH, pipe.thePipe.dsPlotData.InvertLevel, Nothing, False, 0, 0)
                            End If
                            If usnodeWidth = 0 Then
                                addLine(pipe.usPosition.plotCH, pipe.thePipe.usPlotData.ObvertLevel, pipe.usPosition.plotCH, pipe.thePipe.usPlotData.InvertLevel, Nothing, False, 0, 0)
                            End If
                        End If
                    End If

                End If

                ' Outside lines run between the bottom levels and between the top levels; inside
                ' lines below run between obvert and invert; addLine trims both kinds by the node
                ' widths.
                If data.chkShowOutside = "1" Then
                    addLine(pipe.dsPosition.plotCH, pipe.thePipe.dsPlotData.BottomLevel, pipe.usPosition.plotCH, pipe.thePipe.usPlotData.BottomLevel, pipe, False, dsnodeWidth, usnodeWidth)
                    addLine(pipe.dsPosition.plotCH, pipe.thePipe.dsPlotData.TopLevel, pipe.usPosition.plotCH, pipe.thePipe.usPlotData.TopLevel, pipe, False, dsnodeWidth, usnodeWidth)
                End If

                If data.chkSHowInside = "1" Then

                    addLine(pipe.dsPosition.plotCH, pipe.thePipe.dsPlotData.ObvertLevel, pipe.usPosition.plotCH, pipe.thePipe.usPlotData.ObvertLevel, pipe, False, dsnodeWidth, usnodeWidth)
                    addLine(pipe.dsPosition.plotCH, pipe.thePipe.dsPlotData.InvertLevel, pipe.usPosition.plotCH, pipe.thePipe.usPlotData.InvertLevel, pipe, False, dsnodeWidth, usnodeWidth)

                End If

                'draw the pits
                If Not pipe.dsPosition.truncated Then

                    'Draw the downstream pit
                    plottingtop = plotmm(pipe.thePipe.dsPit.topLevel, localSetting.positionOfTopLine, localSetting.datumlevelWorld, globalSetting.scaley)

                    plottinginvert = plotmm(pipe.thePipe.dsPit.sumpLevel, localSetting.positionOfTopLine, localSetting.datumlevelWorld, globalSetting.scaley)
                    plotx = 0
                    Dim ileftwid As Double
                    ileftwid = 0

                    Dim x As Double
                    Dim y As Double

                    If isobject Then
                        x = objParent.locals3.insertPoint.x
                        y = objParent.locals3.insertPoint.y
                    End If

                    ' plotx is recalculated from the end's plot chainage, replacing both the
                    ' insert point value and the zero set above.
                    plotx = plotmm(pipe.dsPosition.plotCH, 0, localSetting.xleftDrawLines.world, globalSetting.scalex)

                    Dim pipeGeoms1 As New List(Of clsAutocadPolyLine)
                    ' The pit is given both scales, the insert point (zero outside object mode)
                    ' and the structure layer; only the polylines it returns are added.
                    pipe.thePipe.dsPit.plot(plotx, plottingtop, plottinginvert, globalSetting.scalex, globalSetting.scaley, pipeGeoms1, x, y, data.cboStructureLayer)
                    If pipeGeoms1.Count > 0 Then
                        plotobjects.polylines.AddRange(pipeGeoms1)
                    End If

                End If
                ' Same as the downstream pit, using the upstream pit's levels and the upstream
                ' plot chainage.
                If Not pipe.usPosition.truncated Then

                    'Draw the upstream pit
                    plottingtop = plotmm(pipe.thePipe.usPit.topLevel, localSetting.positionOfTopLine, localSetting.datumlevelWorld, globalSetting.scaley)

                    plottinginvert = plotmm(pipe.thePipe.usPit.sumpLevel, localSetting.positionOfTopLine, localSetting.datumlevelWorld, globalSetting.scaley)
                    plotx = 0
                    Dim ileftwid As Double
                    ileftwid = 0
                    plotx = plotmm(pipe.usPosition.plotCH, 0, localSetting.xleftDrawLines.world, globalSetting.scalex)

                    Dim x As Double
                    Dim y As Double

                    If isobject Then
                        x = objParent.locals3.insertPoint.x
                        y = objParent.locals3.insertPoint.y
                    End If

                    Dim pipeGeoms2 As New List(Of clsAutocadPolyLine)
                    pipe.thePipe.usPit.plot(plotx, plottingtop, plottinginvert, globalSetting.scalex, globalSetting.scaley, pipeGeoms2, x, y, data.cboStructureLayer)

                    If pipeGeoms2.Count > 0 Then
                        plotobjects.polylines.AddRange(pipeGeoms2)
                    End If

                End If


            End If
        Next
        ' Arguments of zero select every pipe for labelling rather than a single one.
        plotText(0, 0)
    End Sub

    ''' <summary>
    ''' Adds pit and pipe labels for the pipes in localPipePlotting to labelsPlotting. Passing a
    ''' pipe number and a network number, both above zero, restricts labelling to that one pipe;
    ''' otherwise every pipe with both ends on the road is labelled.
    ''' </summary>
    Public Sub plotText(pipenum As Int32, networkNum As Int32)
        Dim plotsingle As Boolean
        ' plotsingle is set only when both numbers are positive, so a zero in either one labels
        ' all pipes.
        If pipenum > 0 And networkNum > 0 Then
            plotsingle = True
        End If
        Dim nullstyle As New clsPlotDrawAllItems
        Dim upstreamstyle As clsPlotDrawAllItems
        Dim downstreamstyle As clsPlotDrawAllItems
        Dim textstyle As clsPlotDrawAllItems

        ' Each style is looked up by the name stored in data; a missing style returns Nothing and
        ' the labels that use it are skipped.
        upstreamstyle = zdat.localPlotItems.getstyle(data.cboUpstreamStyle)
        downstreamstyle = zdat.localPlotItems.getstyle(data.cboDownStreamStyle)
        textstyle = zdat.localPlotItems.getstyle(data.cboPipeTextStyle)
        ' An existing list is kept, so repeated calls without clearing add to the same labels.
        If labelsPlotting Is Nothing Then labelsPlotting = New List(Of clsMyObjectCollection)

        Dim thisstyle As clsPlotDrawAllItems
        'get the style
        'Style can be none and deleted
        Dim key As String
        Dim xdata As New clsXDATAProfilePlot
        Dim plotsetting As New clsPlotSettings99
        plotsetting.ignoreDelete = False
        plotsetting.layoutXScale = 1 / globalSetting.scalex
        plotsetting.layoutYScale = 1 / globalSetting.scaley
        plotsetting.layoutBandBottom = bottomLineY
        plotsetting.layoutBandTop = topLineY
        ' With computeRowPositions making top equal bottom, the midpoint equals bottomLineY; for
        ' example, rows at 0 and 20 would give 10.
        plotsetting.layoutBandMid = (bottomLineY + topLineY) * 0.5

        createLocalPipes()

        Dim network1 As oldV7Node
        Dim pitPos As New Dictionary(Of String, Int32)


        For Each pipe In localPipePlotting
            If Not pipe.thePipe Is Nothing Then
                'Set the first is downstream
                'only get style if we have users
                If pipe.isLastPipe Then
                    thisstyle = downstreamstyle
                Else
                    thisstyle = upstreamstyle
                End If

                If pipe.dsPosition.status = pipeOnRoad.onRoad And pipe.usPosition.status = pipeOnRoad.onRoad Then

                    ' In single mode, any pipe whose pipe ID and network ID do not both match the
                    ' requested pair is skipped.
                    If plotsingle Then
                        If pipe.pipeIDInfo.pipeID = pipenum And pipe.pipeIDInfo.networkID = networkNum Then
                            'Do nothing plot
                        Else 'Do nothing
                            Continue For
                        End If
                    End If

                    'do the downstream
                    Dim levelDS As Double
                    Dim plotXdownstream As Double

                    ' A clipped downstream end gets no pit label; the label point is the clipped
                    ' end's chainage and level converted to drawing units.
                    If Not pipe.dsPosition.truncated Then
                        If Not thisstyle Is Nothing Then
                            plotXdownstream = pipe.dsPosition.plotCH
                            levelDS = pipe.dsPosition.plotLevel
                            plotXdownstream = plotmm(plotXdownstream, 0, localSetting.xleftDrawLines.world, globalSetting.scalex)
                            levelDS = plotmm(levelDS, localSetting.positionOfTopLine, localSetting.datumlevelWorld, globalSetting.scaley)
                            Dim cgeoms As List(Of clsMyObjectCollection)
                            cgeoms = New List(Of clsMyObjectCollection)
                            ' The same xdata object is refilled for every label; source "DS", "US"
                            ' or "PIP" records which kind of label the key describes.
                            With xdata
                                .groupORlineID = data.txtIDrawingID
                                .groupID2 = data.txtIDrawingID
                                .source = "DS"
                                .curveNumber = 0
                                .plotStyle = thisstyle.comboName
                                .plotStyleID = thisstyle.internalID
                                .roadID = localSetting.roadPlotID
                                .profileNumber = localSetting.profileNumber
                                .pageNumber = localSetting.pageNum
                                .chainage = 0
                                .curveType = plottingCurveType.pipe
                                .pipeID = pipe.pipeIDInfo.pipeID
                                .pipeStructureID = pipe.pipeIDInfo.networkID
                            End With
                            key = xdata.makeLabelKeystring

                            ' pitPos holds each network and pit number already labelled, so a pit shared by
                            ' two pipes gets only one label. The first pipe in localPipePlotting
                            ' that reaches the pit decides which style is used.
                            If Not pitPos.ContainsKey(pipe.thePipe.networkNo & ":" & pipe.thePipe.dsPitNo) Then
                                pitPos.Add(pipe.thePipe.networkNo & ":" & pipe.thePipe.dsPitNo, pipe.thePipe.dsPitNo)
                                network1 = pipe.theNetwork.nodes(pipe.thePipe.dsPitNo)
                                pipe.thePipe.dsPit.addvaluesforLabelling(thisstyle, network1)
                                ' Object mode offsets the label by the insert point and attaches a
                                ' dictionary with pipe number 0 and the pit number; the other mode
                                ' plots through the style with the key and the label cache.
                                If isobject Then
                                    plotXdownstream = plotXdownstream + objParent.locals3.insertPoint.x
                                    levelDS = levelDS + objParent.locals3.insertPoint.y
                                    Dim newdictionary As clsDictionaryDraw = adddictionary(DictionaryDraw.roadProfile4, objectELement.pipeProfile34, thisstyle, pipe.thePipe.networkNo, 0, pipe.thePipe.dsPitNo)
                                    thisstyle.addLabel(cgeoms, plotXdownstream, levelDS, 0, 1, newdictionary, objParent.globals2.mycurrentCache, plotsetting)
                                    labelsPlotting.AddRange(cgeoms)
                                Else
                                    thisstyle.plot("PP-9", cgeoms, False, xdata.groupID2, plotXdownstream, levelDS, True, 0, key, 1, -1, Nothing, labelscache, False, plotsetting)
                                    labelsPlotting.AddRange(cgeoms)
                                End If
                            End If
                        End If
                    End If

                    'do the upstream
                    Dim levelUS As Double
                    Dim plotXUpstream As Double
                    ' The upstream label checks and uses the upstream style only, regardless of
                    ' isLastPipe.
                    If Not pipe.usPosition.truncated Then
                        If Not upstreamstyle Is Nothing Then
                            plotXUpstream = pipe.usPosition.plotCH
                            levelUS = pipe.usPosition.plotLevel

                            plotXUpstream = plotmm(plotXUpstream, 0, localSetting.xleftDrawLines.world, globalSetting.scalex)
                            levelUS = plotmm(levelUS, localSetting.positionOfTopLine, localSetting.datumlevelWorld, globalSetting.scaley)

                            Dim cgeoms As List(Of clsMyObjectCollection)
                            cgeoms = New List(Of clsMyObjectCollection)
                            With xdata
                                .groupORlineID = data.txtIDrawingID
                                .groupID2 = data.txtIDrawingID
                                .source = "US"
                                .curveNumber = 0
                                .plotStyle = upstreamstyle.comboName
                                .plotStyleID = upstreamstyle.internalID
                                .roadID = localSetting.roadPlotID
                                .profileNumber = localSetting.profileNumber
                                .pageNumber = localSetting.pageNum
                                .chainage = 0
                                .curveType = plottingCurveType.pipe
                                .pipeID = pipe.pipeIDInfo.pipeID
                                .pipeStructureID = pipe.pipeIDInfo.networkID
                            End With
                            key = xdata.makeLabelKeystring
                            ' The same pitPos dictionary covers both ends, so a pit already
                            ' labelled as one pipe's downstream end is not labelled again as
                            ' another pipe's upstream end.
                            If Not pitPos.ContainsKey(pipe.thePipe.networkNo & ":" & pipe.thePipe.usPitNo) Then
                                pitPos.Add(pipe.thePipe.networkNo & ":" & pipe.thePipe.usPitNo, pipe.thePipe.usPitNo)
                                network1 = pipe.theNetwork.nodes(pipe.thePipe.usPitNo)
                                pipe.thePipe.usPit.addvaluesforLabelling(upstreamstyle, network1)
                                If isobject Then
                                    plotXUpstream = plotXUpstream + objParent.locals3.insertPoint.x
                                    levelUS = levelUS + objParent.locals3.insertPoint.y
                                    Dim newdictionary As clsDictionaryDraw = adddictionary(DictionaryDraw.roadProfile4, objectELement.pipeProfile34, upstreamstyle, pipe.thePipe.networkNo, 0, pipe.thePipe.usPitNo)
                                    upstreamstyle.addLabel(cgeoms, plotXUpstream, levelUS, 0, 1, newdictionary, objParent.globals2.mycurrentCache, plotsetting)
                                    labelsPlotting.AddRange(cgeoms)
                                Else
                                    upstreamstyle.plot("PP-9", cgeoms, False, xdata.groupID2, plotXUpstream, levelUS, True, 0, key, 1, -1, Nothing, labelscache, False, plotsetting)
                                    labelsPlotting.AddRange(cgeoms)
                                End If
                            End If
                        End If
                    End If

                    'do pipeText
                    If Not textstyle Is Nothing Then
                        ' The downstream plot invert is overwritten with the mean of the clipped
                        ' levels, for example 10.0 and 11.0 give 10.5, and this mean feeds the
                        ' mid-pipe and invert placements below; plotPipeProfiles sets the value
                        ' again on its next run.
                        pipe.thePipe.dsPlotData.InvertLevel = (pipe.dsPosition.plotLevel + pipe.usPosition.plotLevel) * 0.5
                        plotXUpstream = (pipe.dsPosition.plotCH + pipe.usPosition.plotCH) * 0.5
                        Dim plotX2 = pipe.usPosition.plotCH
                        Dim plotY2 As Double
                        ' Location code 12 uses top level, 14 bottom level, 15 the mean of invert
                        ' and obvert, and 16 or any other value the invert, each taken at the
                        ' midpoint and at the upstream end.
                        Select Case data.cboPipeTextLocation
                            Case 12 'toplevel
                                levelUS = pipe.thePipe.dsPlotData.TopLevel
                                plotY2 = pipe.thePipe.usPlotData.TopLevel
                            Case 14 'Bottom
                                levelUS = pipe.thePipe.dsPlotData.BottomLevel
                                plotY2 = pipe.thePipe.usPlotData.BottomLevel
                            Case 15 'MidpipePlotting
                                levelUS = (pipe.thePipe.dsPlotData.InvertLevel + pipe.thePipe.dsPlotData.ObvertLevel) * 0.5
                                plotY2 = (pipe.thePipe.usPlotData.InvertLevel + pipe.thePipe.usPlotData.ObvertLevel) * 0.5
                            Case 16 'invert
                                levelUS = pipe.thePipe.dsPlotData.InvertLevel
                                plotY2 = pipe.thePipe.usPlotData.InvertLevel
                            Case Else 'invert
                                levelUS = pipe.thePipe.dsPlotData.InvertLevel
                                plotY2 = pipe.thePipe.usPlotData.InvertLevel
                        End Select
                        plotX2 = plotmm(plotX2, 0, localSetting.xleftDrawLines.world, globalSetting.scalex)
                        plotY2 = plotmm(plotY2, localSetting.positionOfTopLine, localSetting.datumlevelWorld, globalSetting.scaley)

                        plotXUpstream = plotmm(plotXUpstream, 0, localSetting.xleftDrawLines.world, globalSetting.scalex)
                        levelUS = plotmm(levelUS, localSetting.positionOfTopLine, localSetting.datumlevelWorld, globalSetting.scaley)

                        Dim theangle As New clsMyAngle
                        ' The bearing from the upstream end point to the midpoint point, both in
                        ' drawing units, sets the text angle so the label follows the pipe's
                        ' slope.
                        theangle.Bearing = myUtility.calcbearing(plotX2, plotY2, plotXUpstream, levelUS)
                        Dim cgeoms As List(Of clsMyObjectCollection)
                        cgeoms = New List(Of clsMyObjectCollection)
                        With xdata
                            .groupORlineID = data.txtIDrawingID
                            .groupID2 = data.txtIDrawingID
                            .source = "PIP"
                            .curveNumber = 0
                            .plotStyle = textstyle.comboName
                            .plotStyleID = textstyle.internalID
                            .roadID = localSetting.roadPlotID
                            .profileNumber = localSetting.profileNumber
                            .pageNumber = localSetting.pageNum
                            .chainage = 0
                            .curveType = plottingCurveType.pipe
                            .pipeID = pipe.pipeIDInfo.pipeID
                            .pipeStructureID = pipe.pipeIDInfo.networkID
                        End With
                        key = xdata.makeLabelKeystring
                        pipe.thePipe.addvaluesforLabelling(textstyle)
                        If isobject Then
                            plotXUpstream = plotXUpstream + objParent.locals3.insertPoint.x
                            levelUS = levelUS + objParent.locals3.insertPoint.y
                            ' Pipe labels record the pipe's internal number with pit number 0,
                            ' while pit labels record pipe number 0 with the pit number.
                            Dim newdictionary As clsDictionaryDraw = adddictionary(DictionaryDraw.roadProfile4, objectELement.pipeProfile34, textstyle, pipe.thePipe.networkNo, pipe.thePipe.internalPipeNumber, 0)
                            textstyle.addLabel(cgeoms, plotXUpstream, levelUS, theangle.MathAngle, 1, newdictionary, objParent.globals2.mycurrentCache, plotsetting)
                            labelsPlotting.AddRange(cgeoms)
                        Else
                            textstyle.plot("PP-9", cgeoms, False, xdata.groupID2, plotXUpstream, levelUS, True, theangle.MathAngle, key, 1, -1, Nothing, labelscache, False, plotsetting)
                            labelsPlotting.AddRange(cgeoms)
                        End If
                    End If

                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Adds one line to plotobjects from chainage and level values. Each end can first be pulled
    ''' along the line by a width, with its level recalculated by RoadPtsInterpolate; the points are
    ''' then converted to drawing units, and in object mode shifted by the insert point.
    ''' </summary>
    Public Sub addLine(x1 As Double, y1 As Double, x2 As Double, y2 As Double, thepipe As clsPipeProfileRoadData, storeinvert As Boolean, dswidth As Double, uswidth As Double)
        Dim newline1 As clsAutocadLine

        newline1 = New clsAutocadLine
        Dim ltemp1 As Double
        Dim ltemp2 As Double
        Dim vtemp1 As Double
        Dim vtemp2 As Double
        Dim doData As Boolean = False
        Dim doDataUS As Boolean = False

        ' The first point moves toward the second: with x1 at 100, x2 at 140 and a dswidth of 0.6,
        ' x1 becomes 100.6; if x1 is greater than x2, it moves the other way.
        If Not dswidth = 0 Then
            If x1 < x2 Then
                ltemp1 = x1 + dswidth
            Else
                ltemp1 = x1 - dswidth
            End If
            vtemp1 = myUtility.RoadPtsInterpolate(x1, y1, x2, y2, ltemp1)
            doData = True
        End If
        ' The second point moves toward the first: with the same line and a uswidth of 0.5, x2
        ' becomes 139.5.
        If Not uswidth = 0 Then
            If x1 < x2 Then
                ltemp2 = x2 - uswidth
            Else
                ltemp2 = x2 + uswidth
            End If
            vtemp2 = myUtility.RoadPtsInterpolate(x1, y1, x2, y2, ltemp2)
            doDataUS = True
        End If
        ' Both trims are worked out on the original endpoints before either is applied, so the
        ' second trim is not measured along an already shortened line.
        If doData = True Then
            x1 = ltemp1
            y1 = vtemp1
        End If

        If doDataUS = True Then
            x2 = ltemp2
            y2 = vtemp2
        End If


        ' Chainage is measured from the window's left edge and level from the datum with the top
        ' line position, each scaled by its own factor.
        x1 = plotmm(x1, 0, localSetting.xleftDrawLines.world, globalSetting.scalex)
        y1 = plotmm(y1, localSetting.positionOfTopLine, localSetting.datumlevelWorld, globalSetting.scaley)
        x2 = plotmm(x2, 0, localSetting.xleftDrawLines.world, globalSetting.scalex)
        y2 = plotmm(y2, localSetting.positionOfTopLine, localSetting.datumlevelWorld, globalSetting.scaley)

        newline1.x1 = x1
        newline1.y1 = y1
        newline1.x2 = x2
        newline1.y2 = y2

        If isobject Then
            newline1.x1 += objParent.locals3.insertPoint.x
            newline1.y1 += objParent.locals3.insertPoint.y
            newline1.x2 += objParent.locals3.insertPoint.x
            newline1.y2 += objParent.locals3.insertPoint.y
        End If

        'No truncation

        newline1.lineLayer = data.txtsLayer
        plotobjects.lines.Add(newline1)


    End Sub
    ''' <summary>
    ''' Clips a line's endpoints, passed by reference, to the chainage limits, recomputing each
    ''' clipped level by RoadPtsInterpolate. With storeInvert set, the pipe's plot chainage, level
    ''' and truncated flag are updated to match the result.
    ''' </summary>
    Public Sub truncateLine(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, leftlim As Double, rightlim As Double, thepipe As clsPipeProfileRoadData, storeInvert As Boolean)
        'Need to truncate the line

        If storeInvert Then
            thepipe.dsPosition.truncated = False
            thepipe.dsPosition.plotCH = x1
            thepipe.dsPosition.plotLevel = y1

            thepipe.usPosition.truncated = False
            thepipe.usPosition.plotCH = x2
            thepipe.usPosition.plotLevel = y2
        End If

        ' An end outside the limits, allowing a tolerance of 0.001, is moved to the nearer limit:
        ' left if it lies below leftlim, otherwise right.
        If Not inBetweenWithTolerance(x1, leftlim, rightlim, 0.001) Then
            If storeInvert Then thepipe.dsPosition.truncated = True
            If x1 < leftlim Then
                y1 = myUtility.RoadPtsInterpolate(x1, y1, x2, y2, leftlim)
                x1 = leftlim
            Else
                y1 = myUtility.RoadPtsInterpolate(x1, y1, x2, y2, rightlim)
                x1 = rightlim
            End If
            If storeInvert Then
                thepipe.dsPosition.plotCH = x1
                thepipe.dsPosition.plotLevel = y1
            End If
        End If
        ' The second end is interpolated along the line whose first end may already be clipped;
        ' both points lie on the same line, so the level found is unchanged.
        If Not inBetweenWithTolerance(x2, leftlim, rightlim, 0.001) Then
            If storeInvert Then thepipe.usPosition.truncated = True
            If x2 < leftlim Then
                y2 = myUtility.RoadPtsInterpolate(x1, y1, x2, y2, leftlim)
                x2 = leftlim
            Else
                y2 = myUtility.RoadPtsInterpolate(x1, y1, x2, y2, rightlim)
                x2 = rightlim
            End If
            If storeInvert Then
                thepipe.usPosition.plotCH = x2
                thepipe.usPosition.plotLevel = y2
            End If
        End If

    End Sub

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
        plotProfileLine() 'Draws the profile at the section location
    End Sub

    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            Return False
        End Get
    End Property

    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub

    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        'Does nothing - so that it happens in tinPlotprofile
    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub

    ''' <summary>
    ''' Sets miny to the lowest clipped level of the pipes with both ends on the road and returns
    ''' True when there is at least one; with none, miny stays at 1E+30 and the result is False.
    ''' </summary>
    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum
        returnDatum = False
        miny = 1.0E+30

        For Each pipe In localPipePlotting
            If pipe.dsPosition.status = pipeOnRoad.onRoad And pipe.usPosition.status = pipeOnRoad.onRoad Then
                miny = Math.Min(miny, pipe.dsPosition.plotLevel)
                miny = Math.Min(miny, pipe.usPosition.plotLevel)
                minx = localSetting.xleftDrawLines.world
                maxx = localSetting.xrightdrawlines.world
                returnDatum = True
            End If
        Next
    End Function

    ''' <summary>
    ''' Returns a one-item list holding the line layer from data.txtsLayer.
    ''' </summary>
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers
        Dim newlayers As New List(Of String)
        newlayers.Add(data.txtsLayer)
        Return newlayers
    End Function

    ''' <summary>
    ''' Reports the clipped level range of the pipes with both ends on the road, with the x range
    ''' set to the window edges rather than the pipe ends. Returns True when at least one pipe
    ''' counts.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        'Ignore the passed minimum and maximum values

        returnMaxMinVals = False
        ' Outside object mode the extents are reset to sentinels so only these pipes count; in
        ' object mode the caller's values are kept and widened.
        If Not isobject Then
            minx = 1.0E+30
            maxx = -minx
            miny = 1.0E+30
            maxy = -miny
        End If
        createLocalPipes()

        For Each pipe In localPipePlotting
            If Not pipe.thePipe Is Nothing Then
                If pipe.dsPosition.status = pipeOnRoad.onRoad And pipe.usPosition.status = pipeOnRoad.onRoad Then
                    maxy = Math.Max(maxy, pipe.dsPosition.plotLevel)
                    maxy = Math.Max(maxy, pipe.usPosition.plotLevel)
                    miny = Math.Min(miny, pipe.dsPosition.plotLevel)
                    miny = Math.Min(miny, pipe.usPosition.plotLevel)
                    minx = localSetting.xleftDrawLines.world
                    maxx = localSetting.xrightdrawlines.world
                    returnMaxMinVals = True
                End If
            End If
        Next
    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function

    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets
        'Not used
    End Sub
    'Tin sets rowpositions and toplinev and centerlineY
    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets
        'Not used
    End Sub

    ''' <summary>
    ''' RowPositionTop and RowPositionBottom hold the band rows that plotText passes to label
    ''' plotting.
    ''' </summary>
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(value As Double)
            topLineY = value
        End Set
    End Property

    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(value As Double)
            bottomLineY = value
        End Set
    End Property

    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings

    End Sub

    ''' <summary>
    ''' Both paths leave _bandHeight at zero, so this item takes no band height whether or not bands
    ''' are omitted.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        'sets default band height in Database
        If Not basicSetting Is Nothing Then
            If basicSetting.data.chkOmitBands = "1" Then 'turn it off
                _bandHeight = 0
                Exit Sub
            End If
        End If
        _bandHeight = 0
    End Sub

    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub

    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed
        'Not used
        Return False
    End Function

    ''' <summary>
    ''' Plain mode: isobject stays False, and settings arrive through passInSectionClasses.
    ''' </summary>
    Public Sub New()
        plotobjects = New clsMyObjectCollection
        data = New clsfrmProfilePipes34Data
        profilepipes = New clsPipeForPlotting2
    End Sub
    ''' <summary>
    ''' Object mode: isobject is set to True whatever value is passed in.
    ''' </summary>
    Public Sub New(objectplot As Boolean)
        plotobjects = New clsMyObjectCollection
        data = New clsfrmProfilePipes34Data
        profilepipes = New clsPipeForPlotting2
        isobject = True
    End Sub

    ''' <summary>
    ''' Sets up an object-mode copy of dataEntryObjectPassedIn: band height and bottom row are
    ''' copied, the passed object becomes parentClass, which it must be a clsfrmProfilePipes34 for,
    ''' and its settings are parsed.
    ''' </summary>
    Public Sub setUpClone(dataEntryObjectPassedIn As IMultiPlotting, parentEntry As clsObjPlotItems1) Implements IMultiPlotting.setUpClone
        bandHeight = dataEntryObjectPassedIn.bandHeight
        RowPositionBottom = dataEntryObjectPassedIn.RowPositionBottom

        parentClass = dataEntryObjectPassedIn
        objParent = parentEntry
        'breakstring the passed int class - ignore the FID as this is already in the block reference object
        Dim adata() As String
        adata = Split(dataEntryObjectPassedIn.makeString, "/*\", , vbTextCompare)
        breakString(adata(1))

    End Sub

    Public Sub createPlotLists(Globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub


    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
End Class

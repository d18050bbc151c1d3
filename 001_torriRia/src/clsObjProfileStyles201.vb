' Builds and draws profile labels for a road's vertical alignment: chainage labels at listed
' chainages, BVC/EVC labels with a horizontal details line for each vertical curve, and a grade
' label on each tangent. Settings live in form-bound clsDataStorage fields plus a table of style
' rows; makeString serialises them and breakString rebuilds them. setUpClone copies that state
' from a data-entry instance into a drawing instance and keeps the source as dataEntryObject,
' whose vc, chlist and style dictionaries the drawing side reads, so createPlotLists must already
' have run on it. drawTheDataNow clips curves and tangents to the parent's plotted chainage window
' and adds plot items to the caller's list. It reuses buckets in the parent's cache so that values
' stored by earlier edits are kept between redraws.
Option Compare Text
Imports System.Runtime.CompilerServices
Imports System.Text
Imports rendaRo.contours
Imports torriRia.prettyVersion
Imports csdControls
Imports rendaRo
Imports devDept.Graphics
Imports RoadsDrainsCommunicator

Public Class clsObjProfileStyles201
    Implements IMultiPlotting
    ''' <summary>
    ''' Writes a text dump of grouped curve or tangent data for inspection, only when logging is on.
    ''' Each group starts with a two-space separator line, and then each of its portions appends its
    ''' own lines through dump. The file is overwritten on every call and then shown with
    ''' displayFile.
    ''' </summary>
    Public Sub dumpData(alist As List(Of clsVCPtPlot2))
        If Not logIsOn Then Exit Sub

        Dim textData As New List(Of String)
        For Each item In alist
            textData.Add("  ")

            For Each groupData In item.groupings
                groupData.dump(textData)
            Next
        Next
        ' The file name is fixed, so each dump replaces the previous one in the temp directory
        ' that zdat.filePaths names.
        Dim newFIle = pbFixed(zdat.filePaths.tempDirectory) & "objProf.txt"
        IO.File.WriteAllLines(newFIle, textData.ToArray)
        displayFile(newFIle)
    End Sub

    ''' <summary>
    ''' Call this on the data-entry instance before drawing. It resolves each style row's plotStyle
    ''' name to an actual style and indexes the rows by ID. It also loads the chainage list and its
    ''' chainages, which plotchainages later reads through dataEntryObject.chlist.
    ''' </summary>
    Public Sub createPlotLists(Globals As clsObjGlobals)
        vcplotlist.Clear()
        chainagePlotList.Clear()

        ' Rows are routed by ID. BVC and EVC rows go to vcplotlist for curve ends. D99 rows get no
        ' style and are not indexed. Every other ID, including a DEF fallback row if one exists,
        ' goes to chainagePlotList, keyed by the chainage label type it styles.
        For Each thedata As clsObjProfileAStyleTable201 In table
            If thedata.ID.text = "BVC" Then
                thedata.actualPlotStyle = zdat.localPlotItems.getstyle(thedata.plotStyle.text)
                ' Only the first row with a given ID is kept, so a later duplicate row has no
                ' effect on plotting. actualPlotStyle may still be Nothing when getstyle finds no
                ' match, and the plotting code checks for that.
                If Not vcplotlist.ContainsKey(thedata.ID.text) Then
                    vcplotlist.Add(thedata.ID.text, thedata)
                End If
            ElseIf thedata.ID.text = "EVC" Then
                thedata.actualPlotStyle = zdat.localPlotItems.getstyle(thedata.plotStyle.text)
                If Not vcplotlist.ContainsKey(thedata.ID.text) Then
                    vcplotlist.Add(thedata.ID.text, thedata)
                End If
            Else
                ' D99 rows fall through here untouched: they receive no actualPlotStyle and appear
                ' in neither dictionary.
                If thedata.ID.text = "D99" Then
                Else
                    thedata.actualPlotStyle = zdat.localPlotItems.getstyle(thedata.plotStyle.text)
                    If Not chainagePlotList.ContainsKey(thedata.ID.text) Then
                        chainagePlotList.Add(thedata.ID.text, thedata)
                    End If
                End If
            End If
        Next

        ' A blank chainage-list combo on this band means the global choice from
        ' Globals.cboChainageList is used. Otherwise the band's own list name is looked up for the
        ' same road.
        If Trim(cbochainagelist.text) = "" Then
            chainagelist = CType(drawingData.surfaceData.returnchainagelist(Globals.roadName, Globals.cboChainageList), clsChainageKeyList1)
        Else
            chainagelist = CType(drawingData.surfaceData.returnchainagelist(Globals.roadName, cbochainagelist.text), clsChainageKeyList1)
        End If
        ' chlist holds the sections that plotchainages walks. Each section carries a chainage and
        ' its label group types.
        chlist = chainagelist.returnChainages(True)
    End Sub

    Private _bandHeight As Double

    ''' <summary>
    ''' The getter ignores _bandHeight. It returns the default band height from settings when
    ''' zuseSetbandHeight is on, and 0 otherwise.
    ''' </summary>
    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            If Not zdat.defaultSettings.zuseSetbandHeight Then Return 0
            Return zdat.defaultSettings.zdefaultBandHeight
        End Get
        Set(value As Double)
            _bandHeight = 0
        End Set
    End Property

    Private _bottomYValue As Double

    Public Property bottomYValue As Double
        Get
            Return _bottomYValue
        End Get
        Set(value As Double)
            _bottomYValue = value
        End Set
    End Property

    ''' <summary>
    ''' The top row edge is derived from the bottom plus bandHeight, so it moves whenever the bottom
    ''' is set or the band-height settings change.
    ''' </summary>
    Public ReadOnly Property topYValue As Double
        Get
            Return _bottomYValue + bandHeight
        End Get
    End Property

    Private _noBand As Boolean = True

    Public ReadOnly Property noband As Boolean
        Get
            Return _noBand
        End Get
    End Property

    ''' <summary>
    ''' Creates every form-bound field with its control name and type, then registers them in
    ''' formVar. The order of the formVar.Add calls is the field order of the serialised string.
    ''' Inserting or reordering entries shifts every later value when an existing saved string is
    ''' read back by breakString.
    ''' </summary>
    Public Sub New(nobandsetting As Boolean, setID As Integer)
        If noband Then _bandHeight = 0
        _PlotTypeID = 201

        plotList = New List(Of sectionTYPEQZ)
        actualPlottedData = New List(Of sectionTYPEQZ)

        cboCommonTPStyle = New clsDataStorage("cboCommonTPStyle", "", controltype.combo)
        cboMinusGradeStyle = New clsDataStorage("cboMinusGradeStyle", "", controltype.combo)
        cboPlusGradeStyle = New clsDataStorage("cboPlusGradeStyle", "", controltype.combo)
        cboVCDetailsStyle = New clsDataStorage("cboVCDetailsStyle", "", controltype.combo)
        chkIPOnlyAtGradeBreak = New clsDataStorage("chkIPOnlyAtGradeBreak", "", controltype.check)
        txtdmindistToDetailsHor = New clsDataStorage("txtdmindistToDetailsHor", "", controltype.textbox)
        cboAltSymbolRight = New clsDataStorage("cboAltSymbolRight", "", controltype.combo)
        cboAltSymbolLeft = New clsDataStorage("cboAltSymbolLeft", "", controltype.combo)
        txtdDetailsYAdjustment = New clsDataStorage("txtdDetailsYAdjustment", "", controltype.textbox)

        cbochainagelist = New clsDataStorage("cbochainagelist", "", controltype.combo)
        chkInActive = New clsDataStorage("chkInActive", "", controltype.check)
        ' bandID has no control name and is not shown on the form. It still rides in formVar so
        ' the drawing ID is saved and restored with the other settings.
        bandID = New clsDataStorage("", "", controltype.nonformItem)
        formVar = New List(Of clsDataStorage)
        formVar.Add(cboCommonTPStyle)
        formVar.Add(cboMinusGradeStyle)
        formVar.Add(cboPlusGradeStyle)
        formVar.Add(cboVCDetailsStyle)
        formVar.Add(chkIPOnlyAtGradeBreak)
        formVar.Add(txtdmindistToDetailsHor)
        formVar.Add(cboAltSymbolRight)
        formVar.Add(cboAltSymbolLeft)
        formVar.Add(txtdDetailsYAdjustment)

        formVar.Add(cbochainagelist)

        formVar.Add(bandID)


        formVar.Add(chkInActive)
        ' table holds the style rows. It is typed as IFlexWriter, but every loop over it casts
        ' each entry to clsObjProfileAStyleTable201, which is also the only type breakString adds.
        table = New List(Of IFlexWriter)
        vcplotlist = New Dictionary(Of String, clsObjProfileAStyleTable201)
        chainagePlotList = New Dictionary(Of String, clsObjProfileAStyleTable201)
    End Sub

    ''' <summary>
    ''' Cross-section points loaded by passInData. returnMaxMinVals reads their offset and level.
    ''' </summary>
    Public plotList As List(Of sectionTYPEQZ)
    Public actualPlottedData As List(Of sectionTYPEQZ)
    Public cboCommonTPStyle As clsDataStorage
    Public cboMinusGradeStyle As clsDataStorage
    Public cboPlusGradeStyle As clsDataStorage
    Public cboVCDetailsStyle As clsDataStorage
    Public chkIPOnlyAtGradeBreak As clsDataStorage
    Public txtdmindistToDetailsHor As clsDataStorage
    Public cboAltSymbolRight As clsDataStorage
    Public cboAltSymbolLeft As clsDataStorage
    Public txtdDetailsYAdjustment As clsDataStorage

    Public cbochainagelist As clsDataStorage

    Public chkInActive As clsDataStorage


    Public bandID As clsDataStorage

    Public savedString As String

    ''' <summary>
    ''' Style rows in table order. The order decides which duplicate ID wins in createPlotLists and
    ''' is the order written by maketablestring.
    ''' </summary>
    Public table As List(Of IFlexWriter)
    Public formVar As List(Of clsDataStorage)

    ''' <summary>
    ''' BVC/EVC style rows keyed by ID, filled by createPlotLists. plotvc reads these from
    ''' dataEntryObject, not from its own copy.
    ''' </summary>
    Public vcplotlist As Dictionary(Of String, clsObjProfileAStyleTable201)
    ''' <summary>
    ''' Chainage label style rows keyed by label type, with an optional DEF row used as the fallback
    ''' in plotchainages.
    ''' </summary>
    Public chainagePlotList As Dictionary(Of String, clsObjProfileAStyleTable201)

    Public chainagelist As clsChainageKeyList1
    Public chlist As List(Of clsCHMSection2)

    ''' <summary>
    ''' Vertical alignment used for levels, IPs, grades and high/low points. drawTheDataNow and
    ''' VCeDITpLOT take it from dataEntryObject before building any lists.
    ''' </summary>
    Public vc As clsVCCopy

    ''' <summary>
    ''' Replaces plotList with points 1 through ptCount of the section's xsectCLS, so the source
    ''' array is read as 1-based. A count of zero leaves the list empty.
    ''' </summary>
    Public Sub passInData(data As clsSection1)
        plotList.Clear()
        Dim noPts = data.ptCount
        For i = 1 To noPts
            plotList.Add(data.xsectCLS(i))
        Next
    End Sub

    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function

    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function

    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function

    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

    End Function

    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function

    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation

    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight

    End Function

    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth

    End Sub

    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

    End Sub

    Public Function computeVCGradeAndLengPositions(lastDistanceFromDatum As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions

    End Function

    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

    End Sub

    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage

    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit

    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum

    ''' <summary>
    ''' The drawing ID is stored as text in bandID so that it is serialised with the form values.
    ''' Val turns non-numeric text into 0.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return Val(bandID.text)
        End Get
        Set(value As Integer)
            bandID.text = CStr(value)
        End Set
    End Property

    ''' <summary>
    ''' Draws the whole band in a fixed order. Chainage labels come first. Then the curve and
    ''' tangent groups are rebuilt from the current vc and window, and curve labels and grade labels
    ''' are drawn from them. createvclists and createGradeLists must run before plotvcALL and
    ''' plotVCGrades, because those read vctoplot and gradesToPlot.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        vc = dataEntryObject.vc

        Dim plot As New List(Of clsMyObjectCollection)
        plotchainages(plot)
        plotting.AddRange(plot)

        createvclists()
        createGradeLists()

        plot = New List(Of clsMyObjectCollection)
        plotvcALL(plot)
        plotVCGrades(plot)
        plotting.AddRange(plot)
    End Sub


    ''' <summary>
    ''' Set by setUpClone to the instance holding the user's settings. Its vc, chlist, vcplotlist
    ''' and chainagePlotList are what the drawing methods read.
    ''' </summary>
    Public dataEntryObject As clsObjProfileStyles201
    Public parent As clsObjPlotItems1

    ''' <summary>
    ''' Curve portions grouped by shared tangent points, rebuilt by createvclists on each draw.
    ''' </summary>
    Public vctoplot As List(Of clsVCPtPlot2)
    ''' <summary>
    ''' One group per tangent between consecutive IPs, rebuilt by createGradeLists.
    ''' </summary>
    Public gradesToPlot As List(Of clsVCPtPlot2)

    ''' <summary>
    ''' Turns each vertical curve that overlaps the plotted chainage window into a clsVCPtPlot1. The
    ''' start and end spots record the true curve chainage and level, plus the chainage and level to
    ''' plot, which are clipped to the window. Consecutive curves that isCOmmon reports as sharing a
    ''' point go into one clsVCPtPlot2 group, so plotvc can draw a single shared label there.
    ''' </summary>
    Public Sub createvclists()
        Dim vcstart, vcEnd, vclength, vcch, vcz As Double

        ' maxx takes the window's xmin and minx its xMax. In this method, "below maxx" therefore
        ' means before the window's left edge and "above minx" means past its right edge.
        Dim maxx = parent.locals3.maxminOfData4.xmin
        Dim minx = parent.locals3.maxminOfData4.xMax

        vctoplot = New List(Of clsVCPtPlot2)


        Dim tolerance As Double = 0.001
        Dim newItem As clsVCPtPlot2
        Dim itemNew As clsVCPtPlot1
        Dim vcID As Integer
        ' IP indices run from 2 to getNumIps - 1, so the first and last IPs never produce a curve
        ' here.
        For i As Integer = 2 To vc.getNumIps - 1
            vc.getIP(i, vcch, vcz, vclength, vcID, True)
            ' IPs with a curve length of 0.01 or less are treated as plain grade breaks and get no
            ' curve label. Start and end lie half the length either side of the IP chainage: an IP
            ' at 100 with length 40 spans 80 to 120.
            If vclength > 0.01 Then
                vcstart = vcch - vclength * 0.5
                vcEnd = vcch + vclength * 0.5
                ' The loop stops at the first curve starting more than 1 unit past the window end.
                ' Later IPs are not examined, which presumes that IP chainages increase.
                If vcstart > minx + 1 Then
                    Exit For
                End If

                If overLap(vcstart, vcEnd, maxx, minx, tolerance) Then
                    itemNew = New clsVCPtPlot1
                    itemNew.startSpot.vcNo = i
                    itemNew.startSpot.vcID = vcID
                    itemNew.endSpot.vcNo = i
                    itemNew.endSpot.vcID = vcID
                    itemNew.IPLocation.x = vcch
                    itemNew.IPLocation.y = vcz
                    itemNew.vclength = vclength

                    With itemNew.startSpot
                        .location = startEnd.startPos
                        .vcChainage = vcstart
                        .chainageToPlot = vcstart
                        vc.getLevel(vcstart, .vclevel)
                        .levelToPlot = .vclevel

                        ' A curve starting left of the window is clipped. With a window of 90 to
                        ' 200 and a curve from 80, the start is flagged trunctated and plotted at
                        ' chainage 90, with its level re-read from vc at 90. vcChainage and
                        ' vclevel still hold 80 and its level.
                        If vcstart < maxx - tolerance Then
                            .trunctated = True
                            .chainageToPlot = maxx
                            vc.getLevel(.chainageToPlot, .levelToPlot)
                        End If
                    End With


                    'need to wark out  level position on vc
                    With itemNew.endSpot
                        .location = startEnd.endPos
                        .vcChainage = vcEnd
                        .chainageToPlot = vcEnd
                        vc.getLevel(vcEnd, .vclevel)
                        .levelToPlot = .vclevel
                        ' A curve ending past the window's right edge by more than the tolerance
                        ' is clipped the same way: it is plotted at the window end and its level
                        ' is recomputed there.
                        If vcEnd > minx + tolerance Then
                            .trunctated = True
                            .chainageToPlot = minx
                            vc.getLevel(.chainageToPlot, .levelToPlot)
                        End If
                    End With


                    ' The first curve always starts a new group. Later curves join the last group
                    ' only when isCOmmon reports their start chainage as shared with it; the
                    ' joining start is then marked commonPt so plotvc skips a second label there.
                    If vctoplot.Count = 0 Then
                        newItem = New clsVCPtPlot2
                        newItem.groupings.Add(itemNew)
                        vctoplot.Add(newItem)
                    Else
                        Dim lastitem = vctoplot.Count - 1
                        If vctoplot(lastitem).isCOmmon(itemNew.startSpot.vcChainage) Then
                            vctoplot(lastitem).groupings.Add(itemNew)
                            itemNew.startSpot.commonPt = True
                        Else
                            newItem = New clsVCPtPlot2
                            newItem.groupings.Add(itemNew)
                            vctoplot.Add(newItem)
                        End If

                    End If
                End If
            End If


        Next


    End Sub

    ''' <summary>
    ''' Builds one entry per tangent between consecutive IPs i and i+1. Each tangent runs from the
    ''' end of curve i to the start of curve i+1. It gets the same overlap test and the same
    ''' clipping to the window as the curves. The IP IDs at both ends are recorded on the start and
    ''' end spots.
    ''' </summary>
    Public Sub createGradeLists()
        Dim vcpstart, vcpEnd, vcplength, vcpch, vcpz As Double
        Dim vcZlength, vcZch, vcZz As Double
        Dim vcZstartID, vcZendID As Integer
        Dim maxx = parent.locals3.maxminOfData4.xmin
        Dim minx = parent.locals3.maxminOfData4.xMax

        gradesToPlot = New List(Of clsVCPtPlot2)

        Dim tolerance As Double = 0.001
        Dim newItem As clsVCPtPlot2
        Dim itemNew As clsVCPtPlot1

        ' This loop starts at 1, unlike createvclists, so the tangent leaving the first IP is
        ' included. The last index pairs with IP getNumIps.
        For i As Integer = 1 To vc.getNumIps - 1
            vc.getIP(i, vcpch, vcpz, vcplength, vcZstartID, True)
            ' The tangent starts at the end of curve i and ends at the start of curve i+1. For
            ' example, an IP at 0 with length 0 and an IP at 100 with length 40 give a tangent
            ' from 0 to 80.
            vcpstart = vcpch + vcplength * 0.5
            vc.getIP(i + 1, vcZch, vcZz, vcZlength, vcZendID, True)
            vcpEnd = vcZch - vcZlength * 0.5

            ' Same early exit as the curve loop: once a tangent starts more than 1 unit past the
            ' window end, no later IP is read.
            If vcpstart > minx + 1 Then
                Exit For
            End If
            If overLap(vcpstart, vcpEnd, maxx, minx, tolerance) Then


                itemNew = New clsVCPtPlot1
                itemNew.startSpot.vcNo = i
                itemNew.startSpot.vcID = vcZstartID
                itemNew.endSpot.vcNo = i + 1
                itemNew.endSpot.vcID = vcZendID


                With itemNew.startSpot
                    .location = startEnd.startPos
                    .vcChainage = vcpstart
                    .chainageToPlot = vcpstart
                    vc.getLevel(vcpstart, .vclevel)
                    .levelToPlot = .vclevel
                    If vcpstart < maxx - tolerance Then
                        .trunctated = True
                        .chainageToPlot = maxx
                        vc.getLevel(.chainageToPlot, .levelToPlot)
                    End If
                End With


                'need to wark out  level position on vc
                With itemNew.endSpot
                    .location = startEnd.endPos
                    .vcChainage = vcpEnd
                    .chainageToPlot = vcpEnd
                    vc.getLevel(vcpEnd, .vclevel)
                    .levelToPlot = .vclevel
                    If vcpEnd > minx + tolerance Then
                        .trunctated = True
                        .chainageToPlot = minx
                        vc.getLevel(.chainageToPlot, .levelToPlot)
                    End If
                End With


                ' Both branches create a fresh group, so each tangent is always its own
                ' clsVCPtPlot2 with one portion.
                If vctoplot.Count = 0 Then
                    newItem = New clsVCPtPlot2
                    newItem.groupings.Add(itemNew)
                    gradesToPlot.Add(newItem)
                Else
                    newItem = New clsVCPtPlot2
                    newItem.groupings.Add(itemNew)
                    gradesToPlot.Add(newItem)
                End If

            End If


        Next

        ' The grade groups are dumped on every build. dumpData itself returns at once unless
        ' logging is on.
        dumpData(gradesToPlot)
    End Sub

    ''' <summary>
    ''' Places one label per chainage from dataEntryObject.chlist that lies inside the plotted
    ''' window. The style comes from the first label type of the chainage that resolves to a style.
    ''' VIP chainages are filled with curve values from the nearest IP; all other chainages get
    ''' alignment position values. Each label sits on the design profile level at its chainage.
    ''' </summary>
    Public Sub plotchainages(plotted As List(Of clsMyObjectCollection))
        Dim styleFound As Boolean
        Dim styleRow As clsObjProfileAStyleTable201 = Nothing
        Dim style As clsPlotDrawAllItems
        Dim level, xPlot, yPlot As Double
        Dim alldata = parent.globals2.mycurrentCache
        Dim plotsettings As New clsPlotSettings99
        Dim newDictionary As clsDictionaryDraw
        Dim insertX = parent.locals3.insertPoint.x
        Dim insertY = parent.locals3.insertPoint.y
        Dim isVIP As Boolean
        Dim nearestIndex As Integer
        Dim nearestFound As Boolean
        Dim ipNo As Integer

        For Each chainageItem As clsCHMSection2 In dataEntryObject.chlist
            isVIP = False
            ' Chainages within 0.001 of the window edges still count as inside, so labels at the
            ' exact first and last chainages are kept.
            If inBetweenWithTolerance(chainageItem.chainage, parent.locals3.maxminOfData4.xmin, parent.locals3.maxminOfData4.xMax, 0.001) Then
                styleFound = False
                ' A chainage is a VIP if any of its label groups has type VIP, whichever group
                ' later supplies the style.
                For Each groupType As clsChainageInformationClass In chainageItem.grouptypes
                    If groupType.labelType = "VIP" Then isVIP = True
                Next

                ' Label types are tried in order. A type listed in chainagePlotList is used if its
                ' style resolved. A type that is not listed falls back to the DEF row if there is
                ' one. A listed type whose style is Nothing moves on to the next group without
                ' trying DEF.
                For Each labelGroup As clsChainageInformationClass In chainageItem.grouptypes
                    If dataEntryObject.chainagePlotList.ContainsKey(labelGroup.labelType) Then
                        styleRow = dataEntryObject.chainagePlotList(labelGroup.labelType)
                        If Not styleRow.actualPlotStyle Is Nothing Then
                            styleFound = True
                            Exit For
                        End If
                    ElseIf dataEntryObject.chainagePlotList.ContainsKey("DEF") Then
                        styleRow = dataEntryObject.chainagePlotList("DEF")
                        If Not styleRow.actualPlotStyle Is Nothing Then
                            styleFound = True
                            Exit For
                        End If
                    End If
                Next

                If styleFound Then
                    dataEntryObject.vc.getLevel(chainageItem.chainage, level)
                    style = styleRow.actualPlotStyle
                    ' At a VIP, findNearest locates the IP nearest the chainage. setupvc then
                    ' loads that IP's curve and grade values, with both in and out grades, into
                    ' the style's variables.
                    If isVIP Then
                        vc.findNearest(chainageItem.chainage, ipNo, nearestIndex, nearestFound)
                        setupvc(ipNo, vc, style, vcGrades.isIP)
                    Else
                        setUpLayerProfile(style, parent.globals2.alignmentNo, chainageItem.chainage, 0, level)
                    End If

                    ' Chainage maps to x from the window's xmin at xScale. Level maps to y from
                    ' the datum elevation at yScale, shifted by the parent's top band offset. Both
                    ' are then added to the insert point, the same mapping that plottedvalues
                    ' uses.
                    xPlot = insertX + plotmm(chainageItem.chainage, 0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)
                    yPlot = insertY + plotmm(level, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)
                    ' The dictionary ties the label to the road, profile, band and chainage, so
                    ' the cache can find it again on later draws.
                    newDictionary = adddictionary(DictionaryDraw.roadProfile4, objectELement.profileChainageLabels4, chainageItem.chainage, style.internalID)
                    style.addLabel(plotted, xPlot, yPlot, 0, 1, newDictionary, alldata, plotsettings)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns True when the range vcstart..vcEnd meets the range between x1 and x2, in either
    ''' order, with the tolerance widening the test. For example, a curve from 80 to 120 still
    ''' overlaps a window starting at 120.0005 with tolerance 0.001, because 120.0005 is not greater
    ''' than 120.001. The ByRef arguments are only read.
    ''' </summary>
    Public Function overLap(ByRef vcstart As Double, ByRef vcEnd As Double, ByRef x1 As Double, ByRef x2 As Double, tolerance As Double) As Boolean
        Dim maxX As Double
        Dim minX As Double = Math.Min(x1, x2)
        maxX = Math.Max(x1, x2)
        If minX > vcEnd + tolerance Or maxX < vcstart - tolerance Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Builds the lookup dictionary for a chainage-based label. The drawing element, road, profile,
    ''' band and class IDs are stored as text, and the chainage identifies the item within the band.
    ''' </summary>
    Public Function adddictionary(atype As DictionaryDraw, element As objectELement, chainage As Double, plotstyleID As Integer) As clsDictionaryDraw
        Dim newDictionary As New clsDictionaryDraw(atype)
        newDictionary._drawingElement9.text = CStr(CInt(element))
        newDictionary._RoadID7.text = CStr(parent.locals3.roadDictID)
        newDictionary._profileID6.text = CStr(parent.locals3.profileNumber)
        newDictionary.chainage15 = chainage
        newDictionary._bandItem10.text = CStr(dataEntryObject.drawingID)
        newDictionary._classID11.text = FID
        newDictionary.labelStyleID12 = CStr(plotstyleID)
        Return newDictionary
    End Function

    ''' <summary>
    ''' Same as adddictionary but identified by vertical curve ID instead of chainage, so curve
    ''' labels keep their identity when the curve's chainage changes.
    ''' </summary>
    Public Function addVCdictionary(atype As DictionaryDraw, element As objectELement, vcID As Integer, plotstyleID As Integer) As clsDictionaryDraw
        Dim newDictionary As New clsDictionaryDraw(atype)
        newDictionary._drawingElement9.text = CStr(CInt(element))
        newDictionary._RoadID7.text = CStr(parent.locals3.roadDictID)
        newDictionary._profileID6.text = CStr(parent.locals3.profileNumber)
        newDictionary.vcID17 = CStr(vcID)
        newDictionary._bandItem10.text = CStr(dataEntryObject.drawingID)
        newDictionary._classID11.text = FID
        newDictionary.labelStyleID12 = CStr(plotstyleID)
        Return newDictionary
    End Function

    ''' <summary>
    ''' Loads a style with the values for a chainage label: alignment chainage, offset, level and
    ''' the plan X/Y position at that chainage. The key names must match the variables the style's
    ''' label definitions refer to.
    ''' </summary>
    Public Sub setUpLayerProfile(style As clsPlotDrawAllItems, alNo As Integer, chainage As Double, offset As Double, level As Double)
        Dim x, y, z As Double
        ' If pointLocation throws, the error is dropped and x and y stay 0, so the label is still
        ' drawn with zero plan coordinates.
        Try
            myalign.pointLocation(alNo, chainage, offset, x, y, z)
        Catch ex As Exception
        End Try
        ' clearData runs first so that values left by the previous label drawn with this shared
        ' style object do not carry over.
        style.clearData()
        style.addToPlotVarDouble("plotlayAlignCh-1", chainage)
        style.addToPlotVarDouble("plotlayOffset-2", offset)
        style.addToPlotVarDouble("plotlayLevel-3", level)
        style.addToPlotVarDouble("plotlayX-4", x)
        style.addToPlotVarDouble("plotlayY-5", y)
        style.addToPlotVarString("plExtra", "")
        style.addToPlotVarString("plBlank", "")
        style.setVCValues()
    End Sub

    ''' <summary>
    ''' Both grade variables get the absolute grade as a percentage: -0.025 gives 2.5. The sign is
    ''' shown by choosing the plus or minus grade style instead.
    ''' </summary>
    Public Sub setUpGrades(grade As Double, style As clsPlotDrawAllItems)
        With style
            .clearData()
            .addToPlotVarDouble("vcG1", Math.Abs(grade) * 100)
            .addToPlotVarDouble("vcG2", Math.Abs(grade) * 100)
        End With
    End Sub

    ''' <summary>
    ''' Fills a style's variables for IP number ipno: curve start and end chainage and level, grades
    ''' in percent, curve length, IP chainage and level, K and R values, and the high/low point.
    ''' location decides which grades go into vcG1 and vcG2. isIP uses the in and out grades;
    ''' approach and departure repeat one grade in both.
    ''' </summary>
    Public Sub setupvc(ipno As Integer, vc As clsVCCopy, style As clsPlotDrawAllItems, location As vcGrades)
        Dim gradeDifference As Double
        Dim ipCh, ipZ, vcLength As Double
        Dim ipID As Integer
        Dim gradeIn, gradeOut As Double
        vc.getIP(ipno, ipCh, ipZ, vcLength, ipID, gradeIn, gradeOut)
        Dim hiLoCh, hiLoZ As Double
        Dim hiLoType As Integer
        vc.GetHiLow(ipno, hiLoCh, hiLoZ, hiLoType)
        Dim ch, level As Double
        With style
            .clearData()
            ' Start and end values are only added for curves longer than 0.1. For a plain grade
            ' break those variables are absent, because clearData ran first.
            If vcLength > 0.1 Then
                ch = ipCh - vcLength * 0.5
                vc.getLevel(ch, level)
                .addToPlotVarDouble("vcStartCh1", ch)
                .addToPlotVarDouble("vcStartZ2", level)
                ch = ipCh + vcLength * 0.5
                vc.getLevel(ch, level)
                .addToPlotVarDouble("vcEndCh3", ch)
                .addToPlotVarDouble("vcEndZ4", level)
            End If

            Select Case location
                Case vcGrades.isIP
                    .addToPlotVarDouble("vcG1", gradeIn * 100)
                    .addToPlotVarDouble("vcG2", gradeOut * 100)
                Case vcGrades.approach
                    .addToPlotVarDouble("vcG1", gradeIn * 100)
                    .addToPlotVarDouble("vcG2", gradeIn * 100)
                Case vcGrades.departure
                    .addToPlotVarDouble("vcG1", gradeOut * 100)
                    .addToPlotVarDouble("vcG2", gradeOut * 100)
            End Select

            .addToPlotVarDouble("vcLength5", vcLength)
            .addToPlotVarDouble("vcIPCh6", ipCh)
            .addToPlotVarDouble("vcIPZ7", ipZ)
            .addToPlotVarDouble("plotlayAlignCh-1", ipCh)

            ' Grades are fractions, so the difference is taken in percent. K is the length divided
            ' by the absolute difference. For example, in 0.02, out -0.03 and length 100 give a
            ' difference of -5 and a K of 20. Equal grades give 0 instead of dividing by zero.
            gradeDifference = (gradeOut - gradeIn) * 100
            If Not gradeDifference = 0 Then
                .addToPlotVarDouble("vcK8", vcLength / Math.Abs(gradeDifference))
            Else
                .addToPlotVarDouble("vcK8", 0)
            End If
            ' R divides the length by the raw grade change. The same example gives |100 / -0.05| =
            ' 2000.
            If Not gradeIn = gradeOut Then
                .addToPlotVarDouble("vcR9", Math.Abs(vcLength / (gradeOut - gradeIn)))
            Else
                .addToPlotVarDouble("vcR9", 0)
            End If

            .addToPlotVarDouble("vcHiLo10", hiLoCh)
            .addToPlotVarDouble("vcHiLo11", hiLoZ)
            ' GetHiLow's type picks the label text: 1 gives the sag text and 2 the crest text from
            ' settings. Any other value leaves vcHiLoType empty.
            If hiLoType = 1 Then
                .addToPlotVarString("vcHiLoType", zdat.sagcresttext.sagtext)
            ElseIf hiLoType = 2 Then
                .addToPlotVarString("vcHiLoType", zdat.sagcresttext.crestText)
            Else
                .addToPlotVarString("vcHiLoType", "")
            End If
            .addToPlotVarString("plBlank", "")
        End With
    End Sub

    ''' <summary>
    ''' Returns the cache lookup key of the details line for a curve ID, built the same way plotvc
    ''' builds it. It returns an empty string when the details style is not found or has no
    ''' polyline.
    ''' </summary>
    Public Function horizontalLineDateKey(vcID As Integer) As String
        Dim detailsStyle As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(cboVCDetailsStyle.text)
        If detailsStyle Is Nothing Then
            Return ""
        Else
            Dim firstLine As clsPlotDrawLines4 = detailsStyle.returnFirstPolyLine
            Dim newDictionary As clsDictionaryDraw
            Dim key As String
            If Not firstLine Is Nothing Then
                newDictionary = addVCdictionary(DictionaryDraw.roadProfile4, objectELement.designVCDetailsDetails7, vcID, detailsStyle.internalID)
                key = newDictionary.makeLookUpKey(firstLine.uniqueID)
            Else
                Return ""
            End If
            Return key
        End If
    End Function

    ''' <summary>
    ''' Draws one group of curve portions. For each portion it places a BVC label at the start, an
    ''' EVC or common label at the end, and a horizontal details line between the leader ends at a
    ''' height clear of the curve. Labels whose spot was clipped to the window are not drawn;
    ''' alternative end symbols can mark those ends on the details line. Each label's dictionary is
    ''' kept in a cache bucket, so values from earlier edits are read back instead of recomputed.
    ''' </summary>
    Private Sub plotvc(Alreadyplotted As List(Of clsMyObjectCollection), VCpLOTdATA As clsVCPtPlot2, editkey As String)
        If vctoplot Is Nothing Then Exit Sub

        Dim plot As New List(Of clsMyObjectCollection)
        Dim insertX = parent.locals3.insertPoint.x
        Dim insertY = parent.locals3.insertPoint.y
        Dim startStyle, endStyle As clsPlotDrawAllItems
        Dim xstart, ystart, xend, yend, detailsStartX, detailsEndX, xIP, yIP, detailsX, detailsY, horizontalY As Double

        Dim bvcStyle As clsPlotDrawAllItems = Nothing
        Dim evcStyle As clsPlotDrawAllItems = Nothing
        Dim commonStyle As clsPlotDrawAllItems = Nothing
        ' Both BVC and EVC styles must exist and resolve, or nothing is drawn for this group.
        If dataEntryObject.vcplotlist.ContainsKey("BVC") Then bvcStyle = dataEntryObject.vcplotlist("BVC").actualPlotStyle
        If dataEntryObject.vcplotlist.ContainsKey("EVC") Then evcStyle = dataEntryObject.vcplotlist("EVC").actualPlotStyle
        If bvcStyle Is Nothing Then Exit Sub
        If evcStyle Is Nothing Then Exit Sub
        ' The common-point style is looked up by the name in cboCommonTPStyle, first among the
        ' curve rows and then among the chainage rows. If neither resolves, the EVC style is used.
        If dataEntryObject.vcplotlist.ContainsKey(cboCommonTPStyle.text) Then commonStyle = dataEntryObject.vcplotlist(cboCommonTPStyle.text).actualPlotStyle
        If commonStyle Is Nothing AndAlso dataEntryObject.chainagePlotList.ContainsKey(cboCommonTPStyle.text) Then commonStyle = dataEntryObject.chainagePlotList(cboCommonTPStyle.text).actualPlotStyle
        If commonStyle Is Nothing Then commonStyle = evcStyle

        Dim alldata = parent.globals2.mycurrentCache
        Dim plotsettings As New clsPlotSettings99
        Dim labelPlot As List(Of clsMyObjectCollection)
        Dim key As String
        Dim bucket As clsAutocadARDApplication
        Dim startLine, endLine As clsPlotDrawLines4
        Dim startDictionary As clsDictionaryDraw = Nothing
        Dim endDictionary As clsDictionaryDraw = Nothing
        Dim detailsDictionary As clsDictionaryDraw = Nothing
        Dim altStartDictionary, altEndDictionary As clsDictionaryDraw
        Dim startAdded, endAdded, detailsAdded As Boolean
        Dim detailsStyle As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(cboVCDetailsStyle.text)
        Dim detailsLine As clsPlotDrawLines4
        Dim minusGradeStyle As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(cboMinusGradeStyle.text)
        Dim plusGradeStyle As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(cboPlusGradeStyle.text)
        Dim dummyX, maxY As Double
        Dim repeated As Boolean = False
        Dim minLevel, minY, maxLevel As Double
        Dim lastX As Double

        ' Runs at most twice. A second pass happens only when the first pass leaves leader
        ' directions that disagree at a shared point; see the check after the loop.
        Do
            For Each onePortionOfVC As clsVCPtPlot1 In VCpLOTdATA.groupings
                ' An end spot marked commonPt is labelled with the common style, and every start
                ' with the BVC style. startLine and endLine are the leader polylines whose end
                ' offsets set the details line height.
                If onePortionOfVC.endSpot.commonPt Then
                    endStyle = commonStyle
                Else
                    endStyle = evcStyle
                End If
                startStyle = bvcStyle
                startLine = startStyle.returnFirstPolyLine
                endLine = endStyle.returnFirstPolyLine
                startAdded = False
                endAdded = False
                detailsAdded = False

                plottedvalues(onePortionOfVC.startSpot.chainageToPlot, onePortionOfVC.startSpot.levelToPlot, xstart, ystart)
                plottedvalues(onePortionOfVC.endSpot.chainageToPlot, onePortionOfVC.endSpot.levelToPlot, xend, yend)
                plottedvalues(onePortionOfVC.IPLocation.x, onePortionOfVC.IPLocation.y, xIP, yIP)

                ' The very low starting value lets the Math.Max calls below take the larger leader
                ' end when no other height has been set.
                horizontalY = -1.0E+30
                If Not detailsStyle Is Nothing Then
                    detailsLine = detailsStyle.returnFirstPolyLine
                    If Not detailsLine Is Nothing Then
                        detailsDictionary = addVCdictionary(DictionaryDraw.roadProfile4, objectELement.designVCDetailsDetails7, onePortionOfVC.endSpot.vcID, detailsStyle.internalID)
                        key = detailsDictionary.makeLookUpKey(detailsLine.uniqueID)
                        bucket = alldata.returnOneBucket(key)
                        If bucket Is Nothing Then
                            bucket = New clsAutocadARDApplication
                            bucket.dictionaryDataAndKey = detailsDictionary
                            alldata.addbucket(key, bucket)
                            detailsAdded = True
                        Else
                            detailsDictionary = bucket.dictionaryDataAndKey
                        End If
                    End If

                    ' If the cached details dictionary has userEdit63 = 4, the details height is
                    ' restored from dataValue62 as an offset from the IP's plotted y. This keeps a
                    ' position set in an earlier edit.
                    If Not detailsDictionary Is Nothing AndAlso detailsDictionary.userEdit63 = 4 Then
                        horizontalY = detailsDictionary.dataValue62 + yIP
                    Else
                        ' Otherwise the height is taken from the highest profile level over the
                        ' plotted part of the curve, plus the minimum distance from
                        ' txtdmindistToDetailsHor. It is then raised to clear the tips of the
                        ' start and end leaders.
                        maxLevel = maximumVCValue(onePortionOfVC.startSpot.chainageToPlot, onePortionOfVC.endSpot.chainageToPlot, minLevel)
                        plottedvalues(0, maxLevel, dummyX, maxY)
                        plottedvalues(0, minLevel, dummyX, minY)
                        maxY += txtdmindistToDetailsHor.Value
                        horizontalY = maxY
                        If Not startLine Is Nothing Then horizontalY = Math.Max(horizontalY, ystart + startLine.endYValue)
                        If Not endLine Is Nothing Then horizontalY = Math.Max(horizontalY, yend + endLine.endYValue)
                    End If
                Else
                    If Not startLine Is Nothing Then horizontalY = Math.Max(horizontalY, ystart + startLine.endYValue)
                    If Not endLine Is Nothing Then horizontalY = Math.Max(horizontalY, yend + endLine.endYValue)
                End If

                ' A start shared with the previous portion draws no label, because that portion's
                ' end label already marks the point. A clipped start draws none either.
                If Not onePortionOfVC.startSpot.commonPt Then
                    If Not onePortionOfVC.startSpot.trunctated Then
                        startStyle = bvcStyle
                        labelPlot = New List(Of clsMyObjectCollection)
                        If Not startLine Is Nothing And Not endLine Is Nothing Then
                            setupvc(onePortionOfVC.startSpot.vcNo, vc, startStyle, vcGrades.isIP)
                            startDictionary = addVCdictionary(DictionaryDraw.roadProfile4, objectELement.designVCDetailsSTart5, onePortionOfVC.startSpot.vcID, startStyle.internalID)
                            key = startDictionary.makeLookUpKey(startLine.uniqueID)
                            ' An existing bucket keeps its stored dictionary and any edited
                            ' leader. The style's default polyline is copied in only for a new
                            ' bucket or an empty one.
                            bucket = alldata.returnOneBucket(key)
                            If bucket Is Nothing Then
                                bucket = New clsAutocadARDApplication
                                bucket.dictionaryDataAndKey = startDictionary
                                startDictionary.copyPolyline(startLine)
                                startAdded = True
                                alldata.addbucket(key, bucket)
                            Else
                                startDictionary = bucket.dictionaryDataAndKey
                                If startDictionary._polyline60.Count = 0 Then startDictionary.copyPolyline(startLine)
                            End If
                            Debug.Print(ystart & "  " & horizontalY)
                            ' flipLeaders turns the leader toward the details line and stretches
                            ' its last vertex to reach it. The returned direction is stored for
                            ' the shared-point check.
                            onePortionOfVC.startSpot.lineDIrection = flipLeaders(horizontalY, ystart, startDictionary)
                            startStyle.addLabel(labelPlot, xstart, ystart, 0, 1, startDictionary, alldata, plotsettings)
                            plot.AddRange(labelPlot)
                            ' After drawing, the spot's buckets list is rebuilt from the cache
                            ' entries of every item just plotted, so the spot refers to its
                            ' current drawn objects.
                            onePortionOfVC.startSpot.buckets.Clear()
                            For Each plottedItem As clsMyObjectCollection In labelPlot
                                key = plottedItem.dictionaryData.makeKey
                                bucket = alldata.returnOneBucket(key)
                                If Not bucket Is Nothing Then onePortionOfVC.startSpot.buckets.Add(bucket)
                            Next
                        End If
                    End If
                Else
                    ' A shared start draws nothing, but still records which way a leader here
                    ' would point, so it can be compared with the previous portion's end.
                    onePortionOfVC.startSpot.lineDIrection = If(horizontalY < ystart, -1, 1)
                End If

                ' Clipped ends get no EVC label. A shared end uses commonStyle, chosen at the top
                ' of the portion.
                If Not onePortionOfVC.endSpot.trunctated Then
                    plottedvalues(onePortionOfVC.endSpot.chainageToPlot, onePortionOfVC.endSpot.levelToPlot, xend, yend)
                    If Not onePortionOfVC.endSpot.commonPt Then endStyle = evcStyle
                    If Not startLine Is Nothing And Not endLine Is Nothing Then
                        setupvc(onePortionOfVC.endSpot.vcNo, vc, endStyle, vcGrades.isIP)
                        endDictionary = addVCdictionary(DictionaryDraw.roadProfile4, objectELement.designVCDetailsEnd6, onePortionOfVC.endSpot.vcID, endStyle.internalID)
                        key = endDictionary.makeLookUpKey(endLine.uniqueID)
                        bucket = alldata.returnOneBucket(key)
                        If bucket Is Nothing Then
                            bucket = New clsAutocadARDApplication
                            bucket.dictionaryDataAndKey = endDictionary
                            alldata.addbucket(key, bucket)
                            endDictionary.copyPolyline(endLine)
                            endAdded = True
                        Else
                            endDictionary = bucket.dictionaryDataAndKey
                            If endDictionary._polyline60.Count = 0 Then endDictionary.copyPolyline(endLine)
                        End If
                        onePortionOfVC.endSpot.lineDIrection = flipLeaders(horizontalY, yend, endDictionary)
                        labelPlot = New List(Of clsMyObjectCollection)
                        endStyle.addLabel(labelPlot, xend, yend, 0, 1, endDictionary, alldata, plotsettings)
                        plot.AddRange(labelPlot)
                        onePortionOfVC.endSpot.buckets.Clear()
                        For Each plottedItem As clsMyObjectCollection In labelPlot
                            key = plottedItem.dictionaryData.makeKey
                            bucket = alldata.returnOneBucket(key)
                            If Not bucket Is Nothing Then onePortionOfVC.endSpot.buckets.Add(bucket)
                        Next
                    End If
                End If

                ' The details line is set up with IP values and identified by the end spot's curve
                ' ID, so each portion has its own line in the cache.
                If Not detailsStyle Is Nothing Then
                    detailsLine = detailsStyle.returnFirstPolyLine
                    setupvc(onePortionOfVC.endSpot.vcNo, vc, detailsStyle, vcGrades.isIP)
                    If Not detailsLine Is Nothing Then
                        detailsDictionary = addVCdictionary(DictionaryDraw.roadProfile4, objectELement.designVCDetailsDetails7, onePortionOfVC.endSpot.vcID, detailsStyle.internalID)
                        key = detailsDictionary.makeLookUpKey(detailsLine.uniqueID)
                        bucket = alldata.returnOneBucket(key)
                        If bucket Is Nothing Then
                            bucket = New clsAutocadARDApplication
                            bucket.dictionaryDataAndKey = detailsDictionary
                            alldata.addbucket(key, bucket)
                            detailsAdded = True
                        Else
                            detailsDictionary = bucket.dictionaryDataAndKey
                        End If

                        ' The details line spans the leader tips. lastx gives the x offset of a
                        ' leader's last point from its label, and the label insertion x is used
                        ' when there is none. A dictionary from an earlier portion can be reused
                        ' here if this portion did not draw that label.
                        If Not startDictionary Is Nothing Then
                            If startDictionary.lastx(lastX) Then
                                detailsStartX = xstart + lastX
                            Else
                                detailsStartX = xstart
                            End If
                        Else
                            detailsStartX = xstart
                        End If
                        If Not endDictionary Is Nothing Then
                            If endDictionary.lastx(lastX) Then
                                detailsEndX = xend + lastX
                            Else
                                detailsEndX = xend
                            End If
                        Else
                            detailsEndX = xend
                        End If

                        ' The line's ends are set from the computed x values. Its y offset from
                        ' the IP is stored in dataValue62, which the userEdit63 = 4 path reads
                        ' back on a later draw.
                        detailsDictionary.insertEdit55 = "1"
                        detailsDictionary.vcDetailsPoly(detailsStartX, detailsEndX)
                        detailsX = (detailsStartX + detailsEndX) * 0.5
                        detailsY = horizontalY
                        detailsDictionary.dataValue62 = detailsY - yIP
                        labelPlot = New List(Of clsMyObjectCollection)
                        detailsStyle.addLabel(labelPlot, detailsX, detailsY, 0, 1, detailsDictionary, alldata, plotsettings)
                        plot.AddRange(labelPlot)

                        ' When a curve start was clipped and a left symbol block is named, that
                        ' block is placed at the left end of the details line on the details
                        ' style's block layer. The same applies to the right end for a clipped
                        ' curve end.
                        If Trim(cboAltSymbolLeft.text) <> "" Then
                            If onePortionOfVC.startSpot.trunctated Then
                                If Not startLine Is Nothing Then
                                    altStartDictionary = addVCdictionary(DictionaryDraw.roadProfile4, objectELement.alternateSymbolStart17, onePortionOfVC.startSpot.vcID, detailsStyle.internalID)
                                    Dim altStartItem As New clsMyObjectCollection
                                    altStartItem.updateBlock = True
                                    altStartItem.updateText = True
                                    altStartItem.updatePolyLines = True
                                    altStartItem.dictionaryData = altStartDictionary
                                    Dim altStartBlock As New clsAutocadBlock
                                    With altStartBlock
                                        .x = detailsStartX
                                        .y = detailsY
                                        .blockLayer = detailsStyle.findblocklayer
                                        .name = cboAltSymbolLeft.text
                                    End With
                                    altStartItem.blocks.Add(altStartBlock)
                                    plot.Add(altStartItem)
                                End If
                            End If
                        End If

                        If Trim(cboAltSymbolRight.text) <> "" Then
                            If onePortionOfVC.endSpot.trunctated Then
                                If Not endLine Is Nothing Then
                                    altEndDictionary = addVCdictionary(DictionaryDraw.roadProfile4, objectELement.alternateSymbolEnd18, onePortionOfVC.endSpot.vcID, detailsStyle.internalID)
                                    Dim altEndItem As New clsMyObjectCollection
                                    altEndItem.updateBlock = True
                                    altEndItem.updateText = True
                                    altEndItem.updatePolyLines = True
                                    altEndItem.dictionaryData = altEndDictionary
                                    Dim altEndBlock As New clsAutocadBlock
                                    With altEndBlock
                                        .x = detailsEndX
                                        .y = detailsY
                                        .blockLayer = detailsStyle.findblocklayer
                                        .name = cboAltSymbolRight.text
                                    End With
                                    altEndItem.blocks.Add(altEndBlock)
                                    plot.Add(altEndItem)
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ' Groups with one portion, and any second pass, stop here.
            If Not VCpLOTdATA.groupings.Count > 1 Then Exit Do
            If repeated Then Exit Do
            repeated = True

            Dim directionChanged As Boolean = False
            ' If a shared point's end leader and the next start leader point different ways, both
            ' spots lose commonPt and the group is redrawn. The flags stay changed on vctoplot, so
            ' the redraw gives each portion its own labels.
            For index As Integer = 0 To VCpLOTdATA.groupings.Count - 2
                If VCpLOTdATA.groupings(index).endSpot.commonPt Then
                    If VCpLOTdATA.groupings(index + 1).startSpot.commonPt Then
                        If Not VCpLOTdATA.groupings(index).endSpot.lineDIrection = VCpLOTdATA.groupings(index + 1).startSpot.lineDIrection Then
                            VCpLOTdATA.groupings(index).endSpot.commonPt = False
                            VCpLOTdATA.groupings(index + 1).startSpot.commonPt = False
                            directionChanged = True
                        End If
                    End If
                End If
            Next
            If Not directionChanged Then Exit Do
            ' The first pass's items are discarded, so only the final pass reaches the caller.
            ' Buckets added to the cache during the first pass remain.
            plot = New List(Of clsMyObjectCollection)
        Loop

        Alreadyplotted.AddRange(plot)
    End Sub

    ''' <summary>
    ''' Returns -1 when the details line lies below the label insertion y and 1 otherwise. The
    ''' leader polyline is flipped vertically if its last point faces the other way. Its last y is
    ''' then set so it reaches the line: userEdit63 1 adds the stored dataValue62 to the gap, 2 uses
    ''' the stored value alone, and any other value adds txtdDetailsYAdjustment.
    ''' </summary>
    Public Function flipLeaders(horizontalY As Double, insertY As Double, LinesData As clsDictionaryDraw) As Integer
        Dim lineDirection As Integer
        Dim flip As Boolean = False
        If horizontalY < insertY Then
            lineDirection = -1
            If LinesData.lasty > 0 Then flip = True
        Else
            lineDirection = 1
            If LinesData.lasty < 0 Then flip = True
        End If
        If flip Then LinesData.verticalFlip()
        LinesData.insertEdit55 = "1"

        ' The sign of the last y after flipping chooses the formula. For example, with the line at
        ' 150, insertion at 100 and an adjustment of 5, an upward leader ends at 55. With the line
        ' at 50 instead, a downward leader ends at -55.
        If LinesData.lasty >= 0 Then
            Select Case LinesData.userEdit63
                Case 1
                    LinesData.amendlastY(LinesData.dataValue62 + horizontalY - insertY)
                Case 2
                    LinesData.amendlastY(Math.Abs(LinesData.dataValue62))
                Case Else
                    LinesData.amendlastY(txtdDetailsYAdjustment.Value + horizontalY - insertY)
            End Select
        Else
            Select Case LinesData.userEdit63
                Case 1
                    LinesData.amendlastY(horizontalY - insertY - LinesData.dataValue62)
                Case 2
                    LinesData.amendlastY(-Math.Abs(LinesData.dataValue62))
                Case Else
                    LinesData.amendlastY(horizontalY - insertY - txtdDetailsYAdjustment.Value)
            End Select
        End If
        Return lineDirection
    End Function

    ''' <summary>
    ''' Returns the highest level of the road's plotted-VC profile between two chainages and passes
    ''' the lowest back through miny. The first point seeds both values, so the range must yield at
    ''' least one point or indexing it fails.
    ''' </summary>
    Public Function maximumVCValue(startch As Double, endch As Double, ByRef miny As Double) As Double
        Dim profile As clsProfile
        Dim profileKey As New clsProfileKeyPlottedVC(parent.globals2.roadName)
        profile = CType(drawingData.surfaceData.returnProfile(profileKey), clsProfile)
        Dim points As List(Of clsXYPoint) = profile.returnProfileOverRange(startch, endch)
        Dim maxy As Double = points(0).y
        miny = points(0).y
        For Each onePoint As clsXYPoint In points
            maxy = Math.Max(maxy, onePoint.y)
            miny = Math.Min(miny, onePoint.y)
        Next
        Return maxy
    End Function

    ''' <summary>
    ''' Draws every curve group in vctoplot, in list order, into the caller's list.
    ''' </summary>
    Public Sub plotvcALL(plotted As List(Of clsMyObjectCollection))
        If vctoplot Is Nothing Then Exit Sub


        For Each VCPtPlot As clsVCPtPlot2 In vctoplot
            plotvc(plotted, VCPtPlot, "")
        Next
    End Sub

    ''' <summary>
    ''' Labels each tangent at the midpoint of its plotted ends, rotated to lie along it. The plus
    ''' or minus style is picked by the sign of the grade. A style that does not resolve leaves
    ''' tangents of that sign unlabelled.
    ''' </summary>
    Public Sub plotGradesOneItem(plotted As List(Of clsMyObjectCollection), gradePlotData As clsVCPtPlot2, editkey As String)

        Dim stylePlotMinusGrade = zdat.localPlotItems.getstyle(Me.cboMinusGradeStyle.text)
        Dim stylePlotPlusGrade = zdat.localPlotItems.getstyle(Me.cboPlusGradeStyle.text)

        Dim alldata = parent.globals2.mycurrentCache

        Dim plotsettings As New clsPlotSettings99

        Dim newDictionary As clsDictionaryDraw




        For Each onePositivetionOfVCi In gradePlotData.groupings
            ' The grade is measured between the plotted, possibly clipped, chainage and level. On
            ' a straight tangent this equals the full tangent's grade.
            Dim grade = myUtility.calcSlope(onePositivetionOfVCi.startSpot.chainageToPlot, onePositivetionOfVCi.startSpot.levelToPlot, onePositivetionOfVCi.endSpot.chainageToPlot, onePositivetionOfVCi.endSpot.levelToPlot)
            Dim xstart, ystart, xend, yend As Double
            plottedvalues(onePositivetionOfVCi.startSpot.chainageToPlot, onePositivetionOfVCi.startSpot.levelToPlot, xstart, ystart)
            plottedvalues(onePositivetionOfVCi.endSpot.chainageToPlot, onePositivetionOfVCi.endSpot.levelToPlot, xend, yend)

            Dim xmid = (xstart + xend) * 0.5
            Dim ymid = (ystart + yend) * 0.5
            Dim bearing As Double = myUtility.calcbearing(xstart, ystart, xend, yend)
            ' The label rotation is π/2 minus the bearing returned by calcbearing, measured in
            ' plotted coordinates so the text follows the drawn slope.
            bearing = (1.570796326794895 - bearing)

            ' A zero grade counts as positive and uses the plus grade style.
            If grade >= 0 Then
                If Not stylePlotPlusGrade Is Nothing Then
                    setUpGrades(grade, stylePlotPlusGrade)
                    newDictionary = addVCdictionary(DictionaryDraw.roadProfile4, objectELement.pvcVCTangent14, onePositivetionOfVCi.startSpot.vcID, stylePlotPlusGrade.internalID)
                    stylePlotPlusGrade.addLabel(plotted, xmid, ymid, bearing, 1, newDictionary, alldata, plotsettings)

                End If

            Else
                If Not stylePlotMinusGrade Is Nothing Then
                    setUpGrades(grade, stylePlotMinusGrade)
                    newDictionary = addVCdictionary(DictionaryDraw.roadProfile4, objectELement.pvcVCTangent14, onePositivetionOfVCi.startSpot.vcID, stylePlotMinusGrade.internalID)
                    stylePlotMinusGrade.addLabel(plotted, xmid, ymid, bearing, 1, newDictionary, alldata, plotsettings)
                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' Draws every tangent group built by createGradeLists.
    ''' </summary>
    Public Sub plotVCGrades(plotted As List(Of clsMyObjectCollection))
        If gradesToPlot Is Nothing Then Exit Sub

        For Each VCPtPlot As clsVCPtPlot2 In gradesToPlot
            plotGradesOneItem(plotted, VCPtPlot, "")
        Next
    End Sub

    ''' <summary>
    ''' Converts chainage and level to drawing coordinates. x is offset from the window's xmin at
    ''' xScale; y is offset from the datum elevation at yScale plus the top band offset. Both are
    ''' added to the insert point.
    ''' </summary>
    Public Sub plottedvalues(dataX As Double, dataY As Double, ByRef plotx As Double, ByRef ploty As Double)
        Dim xoffset As Double = 0
        plotx = parent.locals3.insertPoint.x + plotmm(dataX, xoffset, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)
        ploty = parent.locals3.insertPoint.y + plotmm(dataY, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)
    End Sub

    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders

    Private _PlotTypeID As Integer = 201

    ''' <summary>
    ''' Returns the plot type 201, converted to text. makeString writes it at the front of the
    ''' string, and adddictionary and addVCdictionary store it as the class ID.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return _PlotTypeID
        End Get
    End Property

    Public Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue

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
    ''' The band counts as active unless the inactive checkbox text is "1".
    ''' </summary>
    Function isActive() As Integer Implements IMultiPlotting.isActive
        If Me.chkInActive.text = "1" Then
            Return 0
        End If
        Return 1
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

    Public Property lastPlotted As Boolean Implements IMultiPlotting.lastPlotted

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function

    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Return moduleGetTxt.GETTEXT(-9999, "Profile Label Settings")
    End Function

    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim sbin As New StringBuilder
        sbin.Append(FID)
        sbin.Append("/*\")
        For Each Item1 In formVar
            appendItem(sbin, Item1.text)
        Next
        sbin.Append("\G#@")

        sbin.Append(maketablestring)
        sbin.Append("\G#@")
        Return sbin.ToString
    End Function

    ''' <summary>
    ''' Each style row writes its own string, followed by the "\#@" row separator.
    ''' </summary>
    Public Function maketablestring() As String
        Dim sbin As New StringBuilder

        For Each Item As clsObjProfileAStyleTable201 In table
            sbin.Append(Item.makeString)
            sbin.Append("\#@")
        Next

        Return sbin.ToString
    End Function

    ''' <summary>
    ''' Reads a string without its FID prefix. The first "\G#@" segment is split on "|" into formVar
    ''' fields by position, and each field recomputes its value. The second segment is split into
    ''' table rows.
    ''' </summary>
    Public Sub breakString(data As String) Implements IMultiPlotting.breakString
        Dim majorsplit() = Split(data, "\G#@")
        Dim FrmData = Split(majorsplit(0), "|")
        Dim i As Integer
        For i = 0 To formVar.Count - 1
            ' Fields beyond the saved data keep their current values, so an older string with
            ' fewer fields still loads.
            If i <= UBound(FrmData) Then
                formVar.Item(i).text = FrmData(i)
                formVar.Item(i).computeValue(0)
            End If
        Next
        ' The drawing ID is re-read from the restored bandID text.
        drawingID = Val(bandID.text)

        table.Clear()
        ' From here errors are not raised to the caller. Input with no second segment loads with
        ' no table rows instead of failing.
        On Error Resume Next
        Dim textBandData = Split(majorsplit(1), "\#@")
        For Each dataRow In textBandData
            ' Blank pieces, such as the one after the final "\#@", are skipped; every other piece
            ' becomes a style row in order.
            If Trim(dataRow) <> "" Then
                Dim newTable As New clsObjProfileAStyleTable201
                table.Add(newTable)
                newTable.breakString(dataRow)
            End If
        Next
    End Sub

    Public Sub maximumYatChainagePositions(position As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses

    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

    End Sub
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub

    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub

    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get

        End Get
    End Property

    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub

    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
    End Sub
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection
    End Sub
    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function
    ''' <summary>
    ''' Widens the caller's bounds with the offset and level of every point in plotList. Whatever
    ''' values the caller passes in are the starting extremes.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        For Each item In plotList
            minx = Math.Min(minx, item.offsetQZ)
            miny = Math.Min(miny, item.levelQZ)
            maxx = Math.Max(maxx, item.offsetQZ)
            maxy = Math.Max(maxy, item.levelQZ)
        Next
    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
    End Function
    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub

    ''' <summary>
    ''' Setting either row position moves only the bottom. The top is always read back as the bottom
    ''' plus bandHeight.
    ''' </summary>
    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomYValue
        End Get
        Set(value As Double)
            _bottomYValue = value
        End Set
    End Property

    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topYValue
        End Get
        Set(value As Double)
            _bottomYValue = value
        End Set
    End Property

    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings

    End Sub

    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
    End Sub

    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub
    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function
    Public Sub setUpClone(dataEntryObjectPassedIn As IMultiPlotting, parentEntry As clsObjPlotItems1) Implements IMultiPlotting.setUpClone
        bandHeight = dataEntryObjectPassedIn.bandHeight
        bottomYValue = dataEntryObjectPassedIn.RowPositionBottom
        parent = parentEntry
        dataEntryObject = CType(dataEntryObjectPassedIn, clsObjProfileStyles201)
        Dim Sbase() = Split(dataEntryObjectPassedIn.makeString, "/*\")
        breakString(Sbase(1))
    End Sub

    ''' <summary>
    ''' Explicit interface entry that forwards to the public createPlotLists.
    ''' </summary>
    Private Sub imultiPlotting_createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists
        createPlotLists(globals)
    End Sub

    ''' <summary>
    ''' Redraws only the curve group containing VCID. Both lists are rebuilt from the current vc
    ''' first, so the group reflects the latest alignment. plotvc adds its items directly to the
    ''' caller's list. Nothing is drawn when no group holds that ID.
    ''' </summary>
    Public Sub VCeDITpLOT(plotting As List(Of clsMyObjectCollection), VCID As Integer, origbucketKey As String)
        vc = dataEntryObject.vc

        Dim plot As New List(Of clsMyObjectCollection)

        createvclists()
        createGradeLists()

        plot = New List(Of clsMyObjectCollection)
        Dim ToPlot As clsVCPtPlot2 = FINDVCTOPLOT(VCID)
        If Not ToPlot Is Nothing Then
            plotvc(plotting, ToPlot, origbucketKey)
            plotting.AddRange(plot)
        End If
    End Sub

    ''' <summary>
    ''' Returns the first curve group whose portions include the given curve ID, or Nothing.
    ''' vctoplot must have been built first.
    ''' </summary>
    Public Function FINDVCTOPLOT(VCID As Integer) As clsVCPtPlot2

        For Each VCPtPlot As clsVCPtPlot2 In vctoplot
            If VCPtPlot.HASvcID(VCID) Then Return VCPtPlot
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The name of the chainage list chosen on this band; it is blank when the global list is used.
    ''' </summary>
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName
        Return cbochainagelist.text
    End Function
End Class

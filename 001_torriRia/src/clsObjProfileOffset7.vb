' Turns a road profile's level points into a drawn offset-profile line and optional chainage
' labels, as one pluggable plot item identified by type 7. Form settings are held as
' clsDataStorage items in the formvar list, whose order fixes the field order that makeString
' writes and breakString reads back by position. A data-entry instance loads its chainage list
' through createPlotLists. setUpClone then builds a plotting copy that fetches the profile points
' for the chosen code, copies band geometry and parent, and copies the settings through a
' makeString/breakString round trip. drawTheDataNow then draws the polyline through plotSections
' and the labels through drawLabels.
Option Compare Text
Public Class clsObjProfileOffset7
    Implements IMultiPlotting
    ''' <summary>
    ''' Track height using my band height param not band collection
    ''' </summary>
    ''' <remarks></remarks>
    Private _bandHeight As Double
    ''' <summary>
    ''' Band bottom position; the top is derived as bottom plus band height by topYValue and
    ''' RowPositionTop.
    ''' </summary>
    Private _bottomYValue As Double
    ''' <summary>
    ''' Set only by the constructor; when True the band height starts at zero.
    ''' </summary>
    Private _noBand As Boolean
    ''' <summary>
    ''' Fixed at 7 in the constructor and exposed as FID, which is written first by makeString and
    ''' stamped on every drawing dictionary.
    ''' </summary>
    Private _PlotTypeID As Integer
    Public cboCode As clsDataStorage
    Public cboLayer As clsDataStorage
    Public cboChainageList As clsDataStorage
    Public cboLabelStyle As clsDataStorage
    Public chkdisplayprofileLine As clsDataStorage
    Public chkdisplaylabels As clsDataStorage
    Public chkInActive As clsDataStorage
    Public txtVShift As clsDataStorage
    Public bandID As clsDataStorage
    ''' <summary>
    ''' Settings in serialization order; an item's index here is the field position used by
    ''' breakString, so inserting or reordering items shifts every saved field.
    ''' </summary>
    Public formvar As List(Of clsDataStorage)
    Public savedString As String
    ''' <summary>
    ''' Supplies insert point, chainage range, scales, datum and alignment number for all plotting;
    ''' it must be set, as setUpClone does, before any drawing method runs.
    ''' </summary>
    Public parent As clsObjPlotItems1
    ''' <summary>
    ''' Final plot positions either in drawing units xy or band-vert positions x bands average distance from datum y
    ''' </summary>
    ''' <remarks></remarks>
    Public plotList As List(Of clsXYPoint)
    ''' <summary>
    ''' stores the real data computed in a one horizontal A gi to A graph
    ''' </summary>
    ''' <remarks></remarks>
    Public actualPlottedData As List(Of sectionTYPEQZ)
    ''' <summary>
    ''' Uses this band's own chainage list name when one is given, otherwise the global default list
    ''' for the road. chlist is the list drawLabels later reads through dataEntryObject, so this
    ''' must run on the data-entry instance before labels are drawn.
    ''' </summary>
    Public Sub createPlotLists(ByVal globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists
        If Trim(cboChainageList.text) = "" Then
            Me.chainagelist = drawingData.surfaceData.returnchainagelist(globals.roadName, globals.cboChainageList)
        Else
            Me.chainagelist = drawingData.surfaceData.returnchainagelist(globals.roadName, cboChainageList.text)
        End If
        chlist = chainagelist.returnChainages(True)

    End Sub

    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(ByVal value As Double)
            _bandHeight = value
        End Set
    End Property
    Public Property bottomYValue As Double
        Get
            Return _bottomYValue
        End Get
        Set(ByVal value As Double)
            _bottomYValue = value
        End Set
    End Property
    ''' <summary>
    ''' With bottom 10 and band height 15 the top is 25.
    ''' </summary>
    Public ReadOnly Property topYValue As Double
        Get
            Return bottomYValue + bandHeight
        End Get
    End Property
    Public ReadOnly Property noband As Boolean
        Get
            Return _noBand
        End Get
    End Property
    ''' <summary>
    ''' bandsetting only matters when True, forcing a zero band height; setID is not read here.
    ''' </summary>
    Public Sub New(ByVal bandsetting As Boolean, ByVal setID As Integer)

        _noBand = bandsetting
        If noband = True Then
            _bandHeight = 0.0
        End If
        _PlotTypeID = 7
        plotList = New List(Of clsXYPoint)

        actualPlottedData = New List(Of sectionTYPEQZ)

        cboCode = New clsDataStorage("cboCode", "", controltype.combo)
        cboLayer = New clsDataStorage("cboLayer", "", controltype.combo)
        cboChainageList = New clsDataStorage("cboChainageList", "", controltype.combo)
        cboLabelStyle = New clsDataStorage("cboLabelStyle", "", controltype.combo)
        chkdisplaylabels = New clsDataStorage("chkdisplaylabels", "", controltype.check)
        chkdisplayprofileLine = New clsDataStorage("chkdisplayprofileLine", "", controltype.check)
        chkInActive = New clsDataStorage("chkInActive", "", controltype.check)
        txtVShift = New clsDataStorage("txtVShift", "", controltype.textbox)


        ' Non-form item holding the drawing ID as text; placed first in formvar, so it is field 0
        ' of the saved string.
        bandID = New clsDataStorage("", "", controltype.nonformItem)
        formvar = New List(Of clsDataStorage)

        formvar.Add(bandID)
        formvar.Add(cboCode)
        formvar.Add(cboLayer)
        formvar.Add(cboChainageList)
        formvar.Add(cboLabelStyle)
        formvar.Add(chkdisplaylabels)
        formvar.Add(chkdisplayprofileLine)
        formvar.Add(chkInActive)
        formvar.Add(txtVShift)

    End Sub



    ''' <summary>
    ''' Compute x and Y co-ordinates for surface line - offset from zero
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub computePlottedDataZeroLocation()

        Dim plotx As Double
        Dim ploty As Double
        Dim aitem As sectionTYPEQZ
        ' Cleared first so that repeated draws rebuild the list instead of appending duplicate
        ' points.
        actualPlottedData.Clear()


        ' One output item per profile point, in plotList order, so the polyline follows the same
        ' point order as the profile.
        For Each pt As clsXYPoint In Me.plotList

            ' x goes through plotmm with a zero base, the data's minimum x as reference and the x
            ' scale; y uses the top band position, datum elevation and y scale. Both are relative
            ' to the insert point, which callers add later.
            plotx = plotmm(pt.x, 0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)
            ploty = plotmm(pt.y, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)

            aitem = New sectionTYPEQZ
            sectCheck(162) = 1

            aitem.xQZ = plotx
            aitem.yQZ = ploty
            ' The raw profile x and level are kept beside the drawing coordinates so the real
            ' values stay available with each plotted point.
            aitem.offsetQZ = pt.x
            aitem.levelQZ = pt.y

            actualPlottedData.Add(aitem)

        Next


    End Sub
    ''' <summary>
    ''' Generate a polyline object
    ''' </summary>
    ''' <param name="plotting"></param>
    ''' <remarks></remarks>
    Public Sub plotSections(ByVal plotting As clsMyObjectCollection)
        Dim startpos As Double
        Dim theline As clsAutocadPolyLine

        ' Every polyline vertex is offset from the parent's insert point, matching the origin used
        ' by drawLabels, so labels land on the line.
        startpos = parent.locals3.insertPoint.x
        Dim ystartpos As Double = parent.locals3.insertPoint.y

        ' The polyline is added to the collection before it has points; vertices are appended to
        ' the same object below.
        theline = New clsAutocadPolyLine
        theline.polyLineLayer = cboLayer.text
        plotting.polylines.Add(theline)


        ' Recomputes the relative positions from the current plotList on every call.
        Me.computePlottedDataZeroLocation()
        Dim plotx As Double
        Dim ploty As Double
        For apointno As Integer = 0 To actualPlottedData.Count - 1
            plotx = startpos + actualPlottedData(apointno).xQZ
            ' The vertical shift is added in drawing units after scaling, so a shift of 5 moves
            ' the line up 5 drawing units whatever the y scale.
            ploty = ystartpos + actualPlottedData(apointno).yQZ + txtVShift.Value
            theline.addNextPoint(plotx, ploty)
        Next


        ' Tags the whole collection as a surface line of this road profile, band and plot type.
        plotting.dictionaryData = adddictionary(DictionaryDraw.roadProfile4, objectELement.surfaceLine1)

    End Sub
    ''' <summary>
    ''' Builds the drawing dictionary that identifies an element by road, profile number, band
    ''' (drawingID) and plot type (FID).
    ''' </summary>
    Public Function adddictionary(ByVal atype As DictionaryDraw, ByVal element As objectELement) As clsDictionaryDraw
        Dim adict As clsDictionaryDraw
        adict = New clsDictionaryDraw(atype)
        adict._drawingElement9.text = element
        adict._RoadID7.text = parent.locals3.roadDictID
        adict._profileID6.text = parent.locals3.profileNumber
        adict._bandItem10.text = Me.drawingID
        adict._classID11.text = FID
        Return adict
    End Function

    Public Function addAlignmentToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList
        'nothing to do
    End Function

    Public Function addLayerToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList
        'nothing to do
    End Function

    Public Function addSUrfaceToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList
        'nothing to do
    End Function

    Public Function addXsectData(ByVal thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

    End Function

    ''' <summary>
    ''' Reports that no alignment, layer or surface is used, for the search functions of the
    ''' interface.
    ''' </summary>
    Public Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed
        Return False
    End Function

    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight

    End Function
    ''' <summary>
    ''' Fields are separated by "|" and matched to formvar by index. Blank fields leave the current
    ''' value unchanged, and fields past the end of formvar are ignored.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim plitted() As String = Split(param, "|")

        'read in strings
        For apos As Integer = 0 To UBound(plitted)
            If Trim(plitted(apos)) = "" Then
                'do nothing
            Else
                'we will have empty ones
                If apos < Me.formvar.Count Then
                    ' Index 0 sets bandID, index 1 cboCode, and so on in formvar order.
                    formvar(apos).setTextAndCompute(plitted(apos), 0)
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
    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
    ''' <summary>
    ''' Val turns non-numeric or empty band text into 0, so an unset band reads as ID 0.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return Val(bandID.text)
        End Get
        Set(ByVal value As Integer)
            bandID.text = value
        End Set
    End Property

    ''' <summary>
    ''' The display switches are read from dataEntryObject, not from this copy, so setUpClone must
    ''' have run first; only the inactive flag is read from this instance.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawtitleblock As Boolean, ByVal cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

        ' An inactive item adds nothing to plotting.
        If chkInActive.text = "1" Then Exit Sub

        'plotting data
        Dim headPlot As New clsMyObjectCollection
        headPlot.updatePolyLines = True

        ' The profile line collection is added only when the line is drawn, so an empty collection
        ' is never added.
        If dataEntryObject.chkdisplayprofileLine.text = "1" Then
            Me.plotSections(headPlot)
            plotting.Add(headPlot)
        End If
        If dataEntryObject.chkdisplaylabels.text = "1" Then
            Me.drawLabels(plotting)
        End If
    End Sub


    ''' <summary>
    ''' Labels each chainage of the data-entry chainage list that lies inside the plotted range and
    ''' on the profile, placing text at the profile's level there and feeding the style with
    ''' real-world values from the alignment.
    ''' </summary>
    Public Sub drawLabels(ByVal plotting As List(Of clsMyObjectCollection))
        ' Labels need a named style; a blank name or a style that getstyle cannot find draws no
        ' labels.
        If Trim(Me.cboLabelStyle.text) = "" Then Exit Sub
        Dim aplotstyle As clsPlotDrawAllItems

        aplotstyle = zdat.localPlotItems.getstyle(Me.cboLabelStyle.text)
        If aplotstyle Is Nothing Then Exit Sub


        Dim theplotlist As List(Of clsMyObjectCollection)
        Dim tparams As RoadsDrainsCommunicator.clsPlotSettings99 = New RoadsDrainsCommunicator.clsPlotSettings99
        'plotting data

        Dim plotx As Double
        Dim ploty As Double
        Dim pointX As Double
        Dim pointY As Double
        Dim rotationF As Double
        Dim slabelitem As clsDictionaryDraw

        ' Same origin as plotSections, so label positions match the polyline vertices.
        Dim datumx As Double = parent.locals3.insertPoint.x
        Dim datumy As Double = parent.locals3.insertPoint.y
        Dim tl As Double
        Dim offset As Double
        For Each profPt As clsCHMSection2 In Me.dataEntryObject.chlist
            ' Only chainages inside the parent's start and end chainage, with a 0.001 tolerance,
            ' are labelled.
            If inBetweenWithTolerance(profPt.chainage, parent.locals3.startchainage, parent.locals3.endChainage, 0.001) = True Then


                ' Gives the interpolated level tl and offset at this chainage; chainages before
                ' the first or after the last profile point are skipped.
                If interpolateInList(plotList, profPt.chainage, tl, offset) = False Then Continue For
                Try
                    ' Converts chainage and interpolated offset into plan coordinates and rotation
                    ' on the parent's alignment; any exception skips just this label.
                    myalign.pointLocation(parent.globals2.alignmentNo, profPt.chainage, offset, pointX, pointY, rotationF)
                Catch ex As Exception
                    Continue For
                End Try

                ' Uses the same x conversion as computePlottedDataZeroLocation, with the chainage
                ' as x.
                plotx = datumx + plotmm(profPt.chainage, 0.0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)
                ' The interpolated level goes through the same y conversion as the line, so the
                ' label anchor sits on the drawn profile.
                ploty = datumy + plotmm(tl, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)

                ' Loads this chainage's values into the style before addLabel reads them.
                fillchainage(aplotstyle, profPt, pointX, pointY, tl, offset)

                ' A fresh list for each label, so only this label's output is appended to
                ' plotting.
                theplotlist = New List(Of clsMyObjectCollection)

                Dim aDict As New clsDictionaryDraw(DictionaryDraw.roadProfile4)

                aDict = adddictionary(DictionaryDraw.roadProfile4, objectELement.profileChainageLabels4, profPt.chainage, aplotstyle)

                ' Applies the same drawing-unit vertical shift as the polyline.
                ploty = ploty + txtVShift.Value

                aplotstyle.addLabel(theplotlist, plotx, ploty, 0.0, 1.0, aDict, parent.globals2.mycurrentCache, tparams)

                If theplotlist.Count > 0 Then
                    plotting.AddRange(theplotlist)
                End If


            End If
        Next




    End Sub
    ''' <summary>
    ''' Same tagging as the two-argument overload, plus the chainage and label style ID, so each
    ''' label can be traced to its chainage and style.
    ''' </summary>
    Public Function adddictionary(ByVal atype As DictionaryDraw, ByVal element As objectELement, ByVal chainage As Double, ByVal plotstyle As clsPlotDrawAllItems) As clsDictionaryDraw
        Dim adict As clsDictionaryDraw
        adict = New clsDictionaryDraw(atype)
        adict._drawingElement9.text = element
        adict._RoadID7.text = parent.locals3.roadDictID
        adict._profileID6.text = parent.locals3.profileNumber
        adict._bandItem10.text = Me.drawingID
        adict._classID11.text = FID

        adict.chainage15 = chainage
        adict.labelStyleID12 = plotstyle.internalID
        Return adict
    End Function
    ''' <summary>
    ''' True id returns something at chainage x otherwise False eg too high or too low to interpolate
    ''' </summary>
    ''' <param name="alist"></param>
    ''' <param name="chainage"></param>
    ''' <param name="z"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function interpolateInList(ByVal alist As List(Of clsXYPoint), ByVal chainage As Double, ByRef z As Double, ByRef offset As Double) As Boolean

        ' Expects alist sorted by ascending x (chainage). Points within 0.0001 outside the ends
        ' are still accepted.
        If alist.Count = 0 OrElse chainage < (alist(0).x - 0.0001) Then
            Return False

        End If
        ' A single-point list passes both range checks only when chainage is within 0.0001 of that
        ' point; the search below then returns it as an exact match.
        Dim uboundx As Integer = alist.Count - 1
        If chainage > (alist(uboundx).x + 0.0001) Then
            Return False

        End If


        ' With exactly two points, both level and offset are interpolated linearly between them.
        If uboundx = 1 Then
            z = myUtility.RoadPtsInterpolate(alist(0).x, alist(0).y, alist(1).x, alist(1).y, chainage)
            offset = myUtility.RoadPtsInterpolate(alist(0).x, alist(0).OFFSET, alist(1).x, alist(1).OFFSET, chainage)
            Return True

        End If

        ' Binary search with ar as the lower index and d as the upper; the bracket keeps
        ' alist(ar).x below chainage and alist(d).x at or above it.
        Dim ar As Integer = 0
        Dim br As Integer
        Dim d As Integer = uboundx
        Dim a As Integer
        Do
            ' The Double result is implicitly converted to Integer with banker's rounding, so 0
            ' and 3 give 2, and 0 and 5 give 2.
            br = (ar + d) / 2
            ' A point within 0.001 of the chainage is returned directly, with no interpolation.
            If Math.Abs(alist(br).x - chainage) < 0.001 Then
                'pass
                z = alist(br).y
                offset = alist(br).OFFSET
                Return True
            End If
            ' Example with x values 0, 10, 20, 30 and chainage 15: br is 2 (x 20), so d becomes 2;
            ' br is then 1 (x 10), so ar becomes 1, leaving a bracket of width 1.
            If alist(br).x < chainage Then
                ar = br
            Else
                d = br
            End If
            a = d - ar
            ' Once the bracket narrows to adjacent points, the result is interpolated between
            ' them. The loop condition is never true, so the loop ends only through a Return.
            If a = 1 Then
                z = myUtility.RoadPtsInterpolate(alist(ar).x, alist(ar).y, alist(d).x, alist(d).y, chainage)
                offset = myUtility.RoadPtsInterpolate(alist(ar).x, alist(ar).OFFSET, alist(d).x, alist(d).OFFSET, chainage)
                Return True
            End If
        Loop Until 1 = 0

    End Function
    ''' <summary>
    ''' Clears the style's previous label data, then sets the named variables the style reads:
    ''' chainage, code, level, offset and plan x/y.
    ''' </summary>
    Public Sub fillchainage(ByVal plotstyle As clsPlotDrawAllItems, ByVal data As clsCHMSection2, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal offset As Double)
        With plotstyle

            .clearData()
            .addToPlotVarDouble("plChainage1", data.chainage)

            .addToPlotVarString("plCode6", cboCode.text)
            .addToPlotVarDouble("plLevel3", z)
            .addToPlotVarDouble("plOffset2", offset)

            .addToPlotVarDouble("plX4", x)
            .addToPlotVarDouble("plY5", y)
            .setRoadValues()


        End With
    End Sub


    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders

    ''' <summary>
    ''' Returns the plot type 7 as a string.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return _PlotTypeID
        End Get
    End Property


    Public Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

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
    ''' Returns 0 when the inactive box is ticked, otherwise 1.
    ''' </summary>
    Public Function isActive() As Integer Implements IMultiPlotting.isActive
        If chkInActive.text = "1" Then Return 0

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

    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed
        Return False
    End Function
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim drivewayID As Integer = -9999
        Dim abc As String = "Offset Profile"
        Return GETTEXT(drivewayID, abc)

    End Function

    Public Function makeString() As String Implements IMultiPlotting.makeString

        Dim sb As New System.Text.StringBuilder
        sb.Append(FID)
        sb.Append("/*\")
        For Each avar As clsDataStorage In formvar
            appendItem(sb, avar.text)
        Next

        Return sb.ToString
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
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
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

    End Function
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        ' The vertical shift is multiplied by the y scale before it is applied to the raw levels.
        Dim amm As Double = (txtVShift.Value * parent.globals2.yScale)

        ' The passed extents are only widened and never reset, so the caller must seed them; an
        ' empty plotList leaves them unchanged.
        For Each apt As clsXYPoint In Me.plotList

            minx = Math.Min(minx, apt.x)
            miny = Math.Min(miny, apt.y + amm)

            maxx = Math.Max(maxx, apt.x)
            maxy = Math.Max(maxy, apt.y + amm)

        Next

    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function
    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomYValue
        End Get
        Set(ByVal value As Double)
            _bottomYValue = value
        End Set
    End Property
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return bottomYValue + bandHeight
        End Get
        Set(ByVal value As Double)
            ' Keeps bottom fixed and changes the height: with bottom 10, setting top to 25 gives a
            ' height of 15.
            bandHeight = value - RowPositionBottom
        End Set
    End Property
    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings

    End Sub
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight

    End Sub
    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub
    Public Function surfaceUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed
        Return False
    End Function
    ''' <summary>
    ''' simulates an object that has been created by makestring and breaktring only has the data entry stuff
    ''' </summary>
    ''' <param name="dataEntryObjectAA"></param>
    ''' <param name="parentAA"></param>
    ''' <remarks></remarks>
    Public Sub setUpClone(ByVal dataEntryObjectAA As IMultiPlotting, ByVal parentAA As clsObjPlotItems1) Implements IMultiPlotting.setUpClone
        ' The plotting copy takes its code from the data-entry object, then loads that profile's
        ' points over the parent's chainage range into plotList.
        Dim roadName As String = (parentAA.globals2.roadName)
        dataEntryObject = dataEntryObjectAA
        Dim pkC As New clsProfileKeyCode(roadName, dataEntryObject.cboCode.text)
        Dim profile As clsProfile
        profile = drawingData.surfaceData.returnProfile(pkC)
        plotList = profile.returnProfileOverRange(parentAA.locals3.startchainage, parentAA.locals3.endChainage)
        ' Band geometry is copied directly, because it is not part of the saved string.
        bandHeight = dataEntryObjectAA.bandHeight
        bottomYValue = dataEntryObjectAA.RowPositionBottom
        parent = parentAA
        ' Copies all form settings through the data-entry object's saved string; bits(1) is the
        ' part after the FID marker.
        Dim bits() As String = Split(dataEntryObjectAA.makeString, "/*\")
        breakString(bits(1))

        dataEntryObject = dataEntryObjectAA
    End Sub
    ''' <summary>
    ''' Source of the display switches and chainage list used while drawing; set by setUpClone.
    ''' </summary>
    Public dataEntryObject As clsObjProfileOffset7
    Public chainagelist As clsChainageKeyList1
    ''' <summary>
    ''' Chainage records filled by createPlotLists and used to position labels.
    ''' </summary>
    Public chlist As List(Of clsCHMSection2)

    ''' <summary>
    ''' Returns only this band's own list name, which is blank when createPlotLists fell back to the
    ''' global list.
    ''' </summary>
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName
        Return cboChainageList.text
    End Function
End Class

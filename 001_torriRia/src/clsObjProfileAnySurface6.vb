' Draws one surface's longitudinal profile into a road profile plot as a polyline, with optional
' chainage labels, and implements the shared multi-plotting interface with many empty members. A
' data-entry instance holds the form settings in nine storage items, and their order fixes the
' field layout used by makeString and breakString. setUpClone copies those settings into a
' plotting instance through that string round trip, keeps the source and parent, and loads the
' profile points for the plot's chainage range into plotList. drawTheDataNow then reads the
' source's check flags and calls plotSections and drawLabels, which scale points through the
' parent's settings. Option Compare Text makes string comparisons here case-insensitive.
Option Compare Text

Public Class clsObjProfileAnySurface6
    Implements IMultiPlotting
    Public savedString As String

    ''' <summary>
    ''' Stays unchanged once the instance is built with no band, because the bandHeight setter
    ''' returns early in that case.
    ''' </summary>
    Private _bandHeight As Double
    Private _bottomYValue As Double
    Private _PlotTypeID As Integer
    Private _DrawingBandID As Integer
    Public parent As clsObjPlotItems1
    Public cboSurfaceName As clsDataStorage
    Public cboLayer As clsDataStorage
    Public cboChainageList As clsDataStorage
    Public cboLabelStyle As clsDataStorage
    Public chkOmitPoly As clsDataStorage
    Public chkOmitLABELs As clsDataStorage
    Public chkInActive As clsDataStorage
    Public txtVShift As clsDataStorage
    Public bandID As clsDataStorage
    Public formvar As List(Of clsDataStorage)
    Public plotList As List(Of clsXYPoint)
    Public actualPlottedData As List(Of sectionTYPEQZ)
    Public chainagelist As clsChainageKeyList1
    Public chlist As List(Of clsCHMSection2)

    ''' <summary>
    ''' Uses the chainage list named in this item's combo, or the global list when that text is
    ''' blank or only spaces. chlist then holds its chainages, which drawLabels reads from the
    ''' data-entry object, so this must run on that object before drawing.
    ''' </summary>
    Public Sub createPlotLists(globals As clsObjGlobals)
        If Trim(cboChainageList.text) = "" Then
            chainagelist = drawingData.surfaceData.returnchainagelist(globals.roadName, globals.cboChainageList)
        Else
            chainagelist = drawingData.surfaceData.returnchainagelist(globals.roadName, cboChainageList.text)

        End If
        chlist = chainagelist.returnChainages(True)
    End Sub

    ''' <summary>
    ''' Writes are ignored when noband is set, so RowPositionTop's setter has no effect on such an
    ''' item either.
    ''' </summary>
    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(value As Double)
            If _noBand Then Return
            _bandHeight = value
        End Set
    End Property

    Public Property bottomYValue() As Double
        Get
            Return _bottomYValue
        End Get
        Set(value As Double)
            _bottomYValue = value
        End Set
    End Property

    ''' <summary>
    ''' Derived, not stored: with a bottom of 40 and a band height of 15 the top is 55.
    ''' </summary>
    Public ReadOnly Property topYValue As Double
        Get
            Return _bottomYValue + bandHeight
        End Get
    End Property

    ''' <summary>
    ''' Set only by the constructor.
    ''' </summary>
    Private _noBand As Boolean
    Public ReadOnly Property noband() As Boolean
        Get
            Return _noBand
        End Get
    End Property

    ''' <summary>
    ''' The source whose settings setUpClone copied; drawTheDataNow reads its check flags and
    ''' drawLabels reads its chlist, not this instance's own.
    ''' </summary>
    Public dataENtryObject As clsObjProfileAnySurface6

    ''' <summary>
    ''' Builds the nine storage items and registers them in formvar. Their position in that list is
    ''' their field index in saved strings, so reordering or inserting items changes how existing
    ''' strings are read back.
    ''' </summary>
    Public Sub New(bandsetting As Boolean, ByVal setID As Integer)
        _noBand = bandsetting
        If noband Then _bandHeight = 0
        plotList = New List(Of clsXYPoint)
        actualPlottedData = New List(Of sectionTYPEQZ)
        cboSurfaceName = New clsDataStorage("cboSUrfaceName", "", controltype.combo)
        cboLayer = New clsDataStorage("cboLayer", "", controltype.combo)
        cboChainageList = New clsDataStorage("cboChainageList", "", controltype.combo)
        cboLabelStyle = New clsDataStorage("cboLabelStyle", "", controltype.combo)
        chkOmitPoly = New clsDataStorage("chkOmitPoly", "", controltype.check)
        chkOmitLABELs = New clsDataStorage("chkOmitLABELs", "", controltype.check)
        chkInActive = New clsDataStorage("chkInActive", "", controltype.check)
        txtVShift = New clsDataStorage("txtVShift", "", controltype.textbox)
        ' Not shown on the form; it carries the drawingID as text and is the first saved field.
        bandID = New clsDataStorage("", "", controltype.nonformItem)

        formvar = New List(Of clsDataStorage)
        formvar.Add(bandID)
        formvar.Add(cboSurfaceName)
        formvar.Add(cboLayer)
        formvar.Add(cboChainageList)
        formvar.Add(cboLabelStyle)
        formvar.Add(chkOmitPoly)
        formvar.Add(chkOmitLABELs)
        formvar.Add(chkInActive)
        formvar.Add(txtVShift)
        ' FID returns this value, and makeString writes it ahead of the fields.
        _PlotTypeID = 6

    End Sub


    ''' <summary>
    ''' Rebuilds actualPlottedData from plotList, clearing it first so repeated calls don't add
    ''' duplicate points. Each x is passed to plotmm with a base of 0, the data's minimum x and the
    ''' x scale; each y with the parent's top band position, the datum elevation and the y scale.
    ''' The original offset and level are kept beside the scaled values. The insert point and the
    ''' vertical shift are not applied here; plotSections adds them.
    ''' </summary>
    Public Sub computePlottedDataZeroLocation()
        actualPlottedData.Clear()
        Dim plotx, ploty As Double
        Dim newPtQZ As sectionTYPEQZ
        For Each pt In plotList
            plotx = plotmm(pt.x, 0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)
            ploty = plotmm(pt.y, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)
            newPtQZ = New sectionTYPEQZ()
            sectCheck(159) = 1
            newPtQZ.xQZ = plotx
            newPtQZ.yQZ = ploty
            newPtQZ.offsetQZ = pt.x
            newPtQZ.levelQZ = pt.y
            actualPlottedData.Add(newPtQZ)
        Next
    End Sub

    ''' <summary>
    ''' Adds one polyline on the chosen layer and then feeds it every scaled point, offset by the
    ''' parent's insert point. The dictionary record attached to the collection tags its contents as
    ''' the surface line of this road profile.
    ''' </summary>
    Public Sub plotSections(plotting As clsMyObjectCollection)
        Dim plotx, ploty As Double
        Dim xinsert, yinsert As Double
        xinsert = parent.locals3.insertPoint.x
        yinsert = parent.locals3.insertPoint.y

        Dim theline As New clsAutocadPolyLine
        theline.polyLineLayer = cboLayer.text
        plotting.polylines.Add(theline)
        computePlottedDataZeroLocation()
        Dim newPtQZ As sectionTYPEQZ
        For i = 0 To actualPlottedData.Count - 1
            newPtQZ = actualPlottedData(i)
            plotx = xinsert + newPtQZ.xQZ
            ' The shift is added after scaling, so it is in drawing units: insert y 100, scaled y
            ' 25.5 and shift 2 give 127.5.
            ploty = yinsert + newPtQZ.yQZ + txtVShift.Value
            theline.addNextPoint(plotx, ploty)
        Next
        plotting.dictionaryData = adddictionary(DictionaryDraw.roadProfile4, objectELement.surfaceLine1)
    End Sub

    ''' <summary>
    ''' Fills the tag record with the element type, road, profile number, band ID and plot type ID.
    ''' The four-argument overload further down also stores a chainage and the label style's ID.
    ''' </summary>
    Public Function adddictionary(atype As DictionaryDraw, element As objectELement) As clsDictionaryDraw
        Dim thedic As New clsDictionaryDraw(atype)
        thedic._drawingElement9.text = element
        thedic._RoadID7.text = parent.locals3.roadDictID
        thedic._profileID6.text = parent.locals3.profileNumber
        thedic._bandItem10.text = drawingID
        thedic._classID11.text = FID
        Return thedic
    End Function

    ''' <summary>
    ''' Interface members with empty bodies only return their type's default (False, 0 or Nothing),
    ''' or do nothing.
    ''' </summary>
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

    Private _bandLocation As Integer
    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(ByVal value As Integer)
            _bandLocation = value
        End Set
    End Property

    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
    End Function

    ''' <summary>
    ''' Splits the saved fields on "|" and hands each one to the storage item at the same index. A
    ''' blank or all-space field keeps the item's current value, and fields past the ninth are
    ''' ignored. For example, "12|Ground||x" sets bandID to "12" and the surface name to "Ground",
    ''' leaves the layer unchanged and sets the chainage list to "x".
    ''' </summary>
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        Dim arr() As String
        arr = Split(param, "|")
        Dim i As Integer
        For i = 0 To UBound(arr)
            If Trim(arr(i)) <> "" Then
                If i < formvar.Count Then formvar(i).setTextAndCompute(arr(i), 0)
            End If
        Next
    End Sub

    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
    End Sub


    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
    End Sub

    Public Function computeVCGradeAndLengPositions(lastDistanceFromDatum As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
    End Function


    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
    End Sub

    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage

    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum

    ''' <summary>
    ''' Stored as text in bandID. Val reads the leading number, so text that is not numeric gives 0;
    ''' the setter stores the integer's string form.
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
    ''' Skips everything when the source is marked inactive ("1"). Leaving out the polyline and
    ''' leaving out the labels are separate choices, so labels can still be drawn without the line.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        If dataENtryObject.chkInActive.text = "1" Then Exit Sub
        If dataENtryObject.chkOmitPoly.text <> "1" Then
            ' Each surface line goes into its own collection, flagged to update polylines, before
            ' it is added to the caller's list.
            Dim blobject = New clsMyObjectCollection
            blobject.updatePolyLines = True
            plotSections(blobject)
            plotting.Add(blobject)
        End If

        If dataENtryObject.chkOmitLABELs.text <> "1" Then drawLabels(plotting)
    End Sub

    ''' <summary>
    ''' Returns without output when no label style is named or the named style is not found. For
    ''' each source chainage inside the plot's start and end chainage (0.001 tolerance), it finds
    ''' the plan position on the alignment and interpolates the profile level. It then places the
    ''' label at the scaled chainage and level plus the vertical shift.
    ''' </summary>
    Public Sub drawLabels(ByVal plotting As List(Of clsMyObjectCollection))
        Dim blobject As List(Of clsMyObjectCollection)
        If Trim(cboLabelStyle.text) = "" Then Exit Sub
        Dim mPlotStyle = zdat.localPlotItems.getstyle(cboLabelStyle.text)
        If mPlotStyle Is Nothing Then Exit Sub

        Dim pset As New RoadsDrainsCommunicator.clsPlotSettings99

        Dim newx, newy, z, currentx, currenty As Double
        Dim xinsert, yinsert As Double
        xinsert = parent.locals3.insertPoint.x
        yinsert = parent.locals3.insertPoint.y

        For Each section As clsCHMSection2 In dataENtryObject.chlist
            If inBetweenWithTolerance(section.chainage, parent.locals3.startchainage, parent.locals3.endChainage, 0.001) Then
                Try
                    ' A chainage the alignment can't locate is skipped. Any z value from this call
                    ' is replaced by the interpolated profile level before it is used.
                    myalign.pointLocation(parent.globals2.alignmentNo, section.chainage, 0, currentx, currenty, z)
                Catch ex As Exception
                    Continue For
                End Try

                ' Skips chainages outside the loaded profile points.
                If Not interpolateInList(plotList, section.chainage, z) Then Continue For

                newx = xinsert + plotmm(section.chainage, 0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)
                newy = yinsert + plotmm(z, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)

                fillchainage(mPlotStyle, section, currentx, currenty, z)

                ' A new list for each section, so only this label's objects are appended to the
                ' caller's list.
                blobject = New List(Of clsMyObjectCollection)

                Dim thedic As New clsDictionaryDraw(DictionaryDraw.roadProfile4)
                ' Replaces the record created on the line above with one that also carries the
                ' chainage and the label style ID.
                thedic = adddictionary(DictionaryDraw.roadProfile4, objectELement.profileChainageLabels4, section.chainage, mPlotStyle)
                ' The shift is applied after fillchainage, so the level passed to the style stays
                ' the unshifted profile level.
                newy += txtVShift.Value

                mPlotStyle.addLabel(blobject, newx, newy, 0, 1, thedic, parent.globals2.mycurrentCache, pset)
                If blobject.Count > 0 Then plotting.AddRange(blobject)
            End If
        Next
    End Sub

    Public Function adddictionary(atype As DictionaryDraw, element As objectELement, chainage As Double, plotstyle As clsPlotDrawAllItems) As clsDictionaryDraw
        Dim thedic As New clsDictionaryDraw(atype)
        thedic._drawingElement9.text = element
        thedic._RoadID7.text = parent.locals3.roadDictID
        thedic._profileID6.text = parent.locals3.profileNumber
        thedic._bandItem10.text = drawingID
        thedic._classID11.text = FID
        thedic.chainage15 = chainage
        thedic.labelStyleID12 = plotstyle.internalID
        Return thedic
    End Function

    ''' <summary>
    ''' Finds the level at a chainage in a point list that is expected to be sorted by ascending x
    ''' and to hold at least two points. Chainages more than 0.0001 beyond either end return False
    ''' and leave z unchanged. Every True result sets z.
    ''' </summary>
    Public Function interpolateInList(alist As List(Of clsXYPoint), chainage As Double, ByRef z As Double) As Boolean
        Dim tpoint, n1, n2 As Double
        If chainage < alist(0).x - 0.0001 Then Return False
        tpoint = alist.Count - 1
        If chainage > alist(tpoint).x + 0.0001 Then Return False

        ' With two points, no search is needed.
        If tpoint = 1 Then  'only two points in list
            'interpolate
            z = myUtility.RoadPtsInterpolate(alist(0).x, alist(0).y, alist(1).x, alist(1).y, chainage)
            Return True
        End If

        'do a search
        Dim n As Integer = 0
        Dim possn As Integer          'positions in list
        Dim nn As Integer
        nn = tpoint
        Do

            ' Bisection midpoint. Math.Round rounds halves to even: n=0, nn=5 gives 2, while n=2,
            ' nn=5 gives 4.
            possn = Math.Round((n + nn) / 2)

            ' A point within 0.001 of the chainage gives its own level, with no interpolation.
            If Math.Abs(alist(possn).x - chainage) < 0.001 Then
                z = alist(possn).y
                Return True
            End If

            If alist(possn).x < chainage Then
                n = possn
            Else
                nn = possn
            End If

            ' The search stops when the bounds are adjacent. With x values 0, 10, 20, 30 and
            ' chainage 25, the first midpoint is Round(1.5) = 2, x=20 is below 25 so n=2, and the
            ' level is interpolated between points 2 and 3.
            If nn - n = 1 Then
                'go into interpolation code
                n1 = n   'first point
                n2 = nn  'second point
                'interpolate
                z = myUtility.RoadPtsInterpolate(alist(n1).x, alist(n1).y, alist(n2).x, alist(n2).y, chainage)
                Return True
            End If

        Loop
    End Function

    ''' <summary>
    '''  fills the data in the region variables so that text can be plotted
    ''' </summary>
    Public Sub fillchainage(plotstyle As clsPlotDrawAllItems, data As clsCHMSection2, x As Double, y As Double, z As Double)

        With plotstyle

            ' Clearing first keeps the previous section's values out of this label.
            .clearData()
            .addToPlotVarDouble("plChainage1", (data.chainage))
            .addToPlotVarString("plCode6", "")
            .addToPlotVarDouble("plLevel3", z)

            ' The offset is 0 because labels sit on the profile at the alignment itself, matching
            ' the zero offset used in drawLabels.
            .addToPlotVarDouble("plOffset2", 0)
            .addToPlotVarDouble("plX4", x)
            .addToPlotVarDouble("plY5", y)
            .setRoadValues()   'sets the region variables
        End With
    End Sub

    Public Property drawTopDownLeaders() As Boolean Implements IMultiPlotting.drawTopDownLeaders
    ''' <summary>
    ''' Returns the plot type 6 as a string; makeString writes it first.
    ''' </summary>
    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return _PlotTypeID
        End Get
    End Property

    Public Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS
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
    ''' Reads this instance's own flag: 0 when marked inactive, 1 otherwise.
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

    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed
    End Function

    ''' <summary>
    ''' Builds the caption shown for this item: the translated title, the surface name and, when
    ''' inactive, a translated marker.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Const d1 As Integer = -9999
        makeFormString = GETTEXT(d1, "Surface Profile")
        makeFormString = makeFormString & " " & cboSurfaceName.text
        If chkInActive.text = "1" Then
            makeFormString = makeFormString & " " & GETTEXT(d1, "Inactive")
        End If
    End Function

    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim sb As New System.Text.StringBuilder
        sb.Append(FID)
        sb.Append("/*\")
        For Each fitem In formvar
            appendItem(sb, fitem.text)
        Next
        makeString = sb.ToString
    End Function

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

    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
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
    ''' Only widens the caller's extremes, so the caller must seed them first. For example, a minx
    ''' of 50 passed in with points from x=20 to x=80 comes back as 20. An empty plotList leaves all
    ''' four values unchanged, and the result is always False.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        For Each pt In plotList
            minx = Math.Min(minx, pt.x)
            miny = Math.Min(miny, pt.y)
            maxx = Math.Max(maxx, pt.x)
            maxy = Math.Max(maxy, pt.y)
        Next
    End Function


    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
    End Function

    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets
    End Sub

    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets
    End Sub

    ''' <summary>
    ''' The setter writes the field directly, the same as bottomYValue's setter.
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
    ''' The setter derives the band height from the current bottom: a bottom of 40 and a top of 55
    ''' give 15. The bottom must therefore be set first, and the setter has no effect when noband is
    ''' set.
    ''' </summary>
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topYValue
        End Get
        Set(ByVal value As Double)
            bandHeight = value - RowPositionBottom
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

    ''' <summary>
    ''' Makes this instance the plotting copy of a data-entry item. The parent must be assigned
    ''' before the profile lookup reads its globals and locals, and breakString must run before
    ''' cboSurfaceName is read. The copy's band height starts at 0 and its bottom matches the
    ''' source. plotList is replaced with the named surface's profile between the parent's start and
    ''' end chainage.
    ''' </summary>
    Public Sub setUpClone(dataEntryObjectAA As IMultiPlotting, parentAA As clsObjPlotItems1) Implements IMultiPlotting.setUpClone
        bandHeight = 0
        bottomYValue = dataEntryObjectAA.RowPositionBottom
        parent = parentAA

        Dim parts As String
        Dim arr() As String
        parts = dataEntryObjectAA.makeString
        arr = Split(parts, "/*\")
        breakString(arr(1))
        dataENtryObject = dataEntryObjectAA
        Dim ppKey = New clsProfileKeySurface(parentAA.globals2.roadName, cboSurfaceName.text)
        Dim prof As clsProfile = drawingData.surfaceData.returnProfile(ppKey)
        plotList = prof.returnProfileOverRange(parentAA.locals3.startchainage, parentAA.locals3.endChainage)
    End Sub

    ''' <summary>
    ''' Explicit interface member that only forwards to the public createPlotLists.
    ''' </summary>
    Private Sub IMultiPlotting_createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists
        createPlotLists(globals)
    End Sub

    ''' <summary>
    ''' Can be blank, in which case createPlotLists falls back to the global chainage list.
    ''' </summary>
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName
        Return cboChainageList.text
    End Function
End Class

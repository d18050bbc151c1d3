' Plots the existing-surface profile of one road as a polyline, with optional chainage labels,
' inside a multi-plot layout. It keeps its form settings as an ordered list of storage items that
' can be written to a string and read back. setUpClone must run first: it links the parent plot
' item, loads the profile points over the start–end chainage range into plotList, copies band
' position and settings from the data-entry object, and keeps a reference to that object.
' drawTheDataNow then reads that object's flags and calls plotSections, which scales the points
' through computePlottedDataZeroLocation, and drawLabels, which gets levels through
' interpolateInList. Option Compare Text makes the string comparisons here case-insensitive.
Option Compare Text
''' <summary>
''' IMultiPlotting members with empty bodies return the default value of their type (0, False or
''' Nothing).
''' </summary>
Public Class clsObjProfileExist2
    Implements IMultiPlotting
    ''' <summary>
    ''' Each setting is a named clsDataStorage item whose text holds the form value; check boxes use
    ''' "1" for ticked, as the checks in drawTheDataNow and isActive show.
    ''' </summary>
    Public cboLayer As clsDataStorage
    Public cboChainageList As clsDataStorage
    Public cboLabelStyle As clsDataStorage
    Public chkOmitPoly As clsDataStorage
    Public chkOmitLABELs As clsDataStorage
    Public chkInActive As clsDataStorage
    Public txtVShift As clsDataStorage
    Public bandID As clsDataStorage
    ''' <summary>
    ''' Ordered list of all settings; each item's position is its index in the |-separated text read
    ''' by breakString, so changing the Add order in New changes how saved strings are read back.
    ''' </summary>
    Public formvar As System.Collections.Generic.List(Of clsDataStorage)
    Dim _bandHeight As Double
    Dim _bottomYValue As Double
    Private _noBand As Boolean
    ''' <summary>
    ''' Set to 2 in New and returned as FID, which starts the makeString output and is written into
    ''' every dictionary record.
    ''' </summary>
    Dim _PlotTypeID As Integer
    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(ByVal value As Double)
            _bandHeight = value
        End Set
    End Property

    Public Property bottomYValue() As Double
        Get
            Return _bottomYValue
        End Get
        Set(ByVal value As Double)
            _bottomYValue = value
        End Set
    End Property

    ''' <summary>
    ''' Derived on each read rather than stored, so it follows any later change to bottom or height.
    ''' </summary>
    Public ReadOnly Property topYValue() As Double
        Get
            Return _bottomYValue + bandHeight
        End Get
    End Property

    ''' <summary>
    ''' Picks the chainage list by name: this object's own cboChainageList when it has text,
    ''' otherwise the global list name. It then keeps both the key list and its chainages.
    ''' drawLabels iterates the data-entry object's chlist, so this must have run on that object.
    ''' </summary>
    Public Sub createPlotLists(ByVal globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists
        If Trim(cboChainageList.text) = "" Then
            chainagelist = ytestRoutineMod1.drawingData.surfaceData.returnchainagelist(globals.roadName, globals.cboChainageList)
        Else
            chainagelist = ytestRoutineMod1.drawingData.surfaceData.returnchainagelist(globals.roadName, cboChainageList.text)
        End If
        chlist = chainagelist.returnChainages(True)

    End Sub

    ReadOnly Property noband() As Boolean
        Get
            Return _noBand
        End Get
    End Property

    ''' <summary>
    ''' Creates empty point lists and blank settings; with bandsetting True the band takes no
    ''' height.
    ''' </summary>
    Sub New(ByVal bandsetting As Boolean, ByVal setID As Integer)
        _noBand = bandsetting
        If noband Then
            _bandHeight = 0.0#
        End If

        _PlotTypeID = 2
        plotList = New System.Collections.Generic.List(Of clsXYPoint)
        actualPlottedData = New System.Collections.Generic.List(Of sectionTYPEQZ)

        cboLayer = New clsDataStorage("cboLayer", "", controltype.combo)
        cboChainageList = New clsDataStorage("cboChainageList", "", controltype.combo)
        cboLabelStyle = New clsDataStorage("cboLabelStyle", "", controltype.combo)
        chkOmitPoly = New clsDataStorage("chkOmitPoly", "", controltype.check)
        chkOmitLABELs = New clsDataStorage("chkOmitLABELs", "", controltype.check)
        chkInActive = New clsDataStorage("chkInActive", "", controltype.check)
        txtVShift = New clsDataStorage("txtVShift", "", controltype.textbox)
        ' bandID has no control name because it is not on the form; it holds drawingID as text.
        bandID = New clsDataStorage("", "", controltype.nonformItem)

        formvar = New System.Collections.Generic.List(Of clsDataStorage)
        'the first entry is stored in the object but not on the form

        formvar.Add(bandID)
        ' The adds below fix each setting's index in the saved string: layer 1, chainage list 2,
        ' label style 3, omit polyline 4, omit labels 5, inactive 6, vertical shift 7.
        formvar.Add(cboLayer)
        formvar.Add(cboChainageList)
        formvar.Add(cboLabelStyle)
        formvar.Add(chkOmitPoly)
        formvar.Add(chkOmitLABELs)
        formvar.Add(chkInActive)
        formvar.Add(txtVShift)
    End Sub

    ''' <summary>
    ''' Rebuilds actualPlottedData from plotList, turning each point's chainage (x) and level (y)
    ''' into drawing millimetres from a zero origin. x runs from the data's minimum chainage at
    ''' xScale; y runs from the datum elevation, measured up from the top band position at yScale.
    ''' The raw chainage and level are kept beside the scaled values, and callers add the insert
    ''' point themselves.
    ''' </summary>
    Public Sub computePlottedDataZeroLocation()
        Dim moment1 As sectionTYPEQZ
        ' Clearing first keeps repeated calls from duplicating points.
        actualPlottedData.Clear()
        Dim xvalue As Double
        Dim yValue As Double
        For Each point0 As clsXYPoint In plotList
            xvalue = plotmm(point0.x, 0.0#, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)
            yValue = plotmm(point0.y, parent.topbandInMM5, parent.locals3.datumElevation, _
                            parent.globals2.yScale)
            ' sectionTYPEQZ is a value type, since its fields are set without New, so assigning
            ' Nothing resets every field before the new values are written.
            moment1 = Nothing
            sectCheck(161) = 1
            moment1.xQZ = xvalue
            moment1.yQZ = yValue
            moment1.offsetQZ = point0.x
            moment1.levelQZ = point0.y
            actualPlottedData.Add(moment1)
        Next
    End Sub
    ''' <summary>
    ''' Adds one polyline on the chosen layer to the collection and then fills it. Adding it before
    ''' its points is fine, because the collection holds the same polyline object that is filled
    ''' afterwards.
    ''' </summary>
    Public Sub plotSections(ByVal plotting As clsMyObjectCollection)
        Dim insertx As Double = parent.locals3.insertPoint.x
        Dim inserty As Double = parent.locals3.insertPoint.y
        Dim poly1 As clsAutocadPolyLine
        poly1 = New clsAutocadPolyLine
        poly1.polyLineLayer = cboLayer.text
        plotting.polylines.Add(poly1)
        computePlottedDataZeroLocation()
        For I = 0 To actualPlottedData.Count - 1
            ' Each vertex is the scaled position plus the insert point, with txtVShift added to y:
            ' insert (100,50), scaled (12,8) and shift 2 give (112,60).
            poly1.addNextPoint(insertx + actualPlottedData(I).xQZ, inserty + actualPlottedData(I).yQZ + txtVShift.Value)
        Next
        ' Tags the whole collection with a single record of type roadProfile4 for the element
        ' surfaceLine1.
        plotting.dictionaryData = adddictionary(DictionaryDraw.roadProfile4, objectELement.surfaceLine1)


    End Sub
    ''' <summary>
    ''' Builds the record that links drawn objects to this road, profile, band (drawingID) and plot
    ''' type (FID).
    ''' </summary>
    Function adddictionary(ByVal atype As DictionaryDraw, ByVal element As objectELement) As clsDictionaryDraw
        adddictionary = New clsDictionaryDraw(atype)
        adddictionary._drawingElement9.text = element
        adddictionary._RoadID7.text = parent.locals3.roadDictID
        adddictionary._profileID6.text = parent.locals3.profileNumber
        adddictionary._bandItem10.text = drawingID
        adddictionary._classID11.text = FID
    End Function

    ''' <summary>
    ''' The same record plus the chainage and label style ID; drawLabels builds one for each label.
    ''' </summary>
    Function adddictionary(ByVal atype As DictionaryDraw, ByVal element As objectELement, ByVal chainage As Double, ByVal plotstyle As clsPlotDrawAllItems) As clsDictionaryDraw
        adddictionary = New clsDictionaryDraw(atype)
        adddictionary._drawingElement9.text = element
        adddictionary._RoadID7.text = parent.locals3.roadDictID
        adddictionary._profileID6.text = parent.locals3.profileNumber
        adddictionary._bandItem10.text = drawingID
        adddictionary._classID11.text = FID
        adddictionary.chainage15 = chainage
        adddictionary.labelStyleID12 = plotstyle.internalID
    End Function

    Function addAlignmentToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function

    Public Function addLayerToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function
    Function addSUrfaceToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function

    Public Function addXsectData(ByVal thelist As System.Collections.Generic.List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

    End Function
    Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function

    Public Property bandLocation() As Integer Implements IMultiPlotting.bandLocation

    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight

    End Function

    ''' <summary>
    ''' Restores settings by position: part 0 goes to bandID, part 1 to cboLayer, and so on. Blank
    ''' parts leave the current value unchanged, and parts past the end of formvar are ignored. For
    ''' example, "7||CH1" sets bandID to 7, keeps cboLayer and sets cboChainageList to CH1.
    ''' </summary>
    Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim parts() As String
        parts = Split(param, "|")
        For I As Integer = 0 To UBound(parts)
            If Trim(parts(I)) <> "" Then
                If I < formvar.Count Then
                    formvar(I).setTextAndCompute(parts(I), 0.0#)
                End If
            End If
        Next
    End Sub
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth

    End Sub
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

    End Sub
    Function computeVCGradeAndLengPositions(ByVal lastDistanceFromDatum As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions

    End Function
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

    End Sub
    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage

    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit

    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum

    ''' <summary>
    ''' Kept as text in bandID so it is saved and restored with the other settings; Val turns
    ''' non-numeric text into 0.
    ''' </summary>
    Public Property drawingID() As Integer Implements IMultiPlotting.drawingID
        Get
            drawingID = Val(bandID.text)
        End Get
        Set(ByVal value As Integer)
            bandID.text = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the inactive and omit flags from dataEntryObject, not from this object, so setUpClone
    ''' must have set it. An inactive entry draws nothing; otherwise the polyline and the labels can
    ''' each be left out separately.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, _
                              ByVal plotting As System.Collections.Generic.List(Of clsMyObjectCollection), _
                              ByVal drawtitleblock As Boolean, ByVal cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        If dataEntryObject.chkInActive.text = "1" Then
            Exit Sub
        End If

        ' The polyline gets its own collection, which joins the output only when plotSections
        ' runs; drawLabels adds its objects straight to plotting.
        Dim singlePLOBJECT As New clsMyObjectCollection
        singlePLOBJECT.updatePolyLines = True
        If dataEntryObject.chkOmitPoly.text <> "1" Then
            plotSections(singlePLOBJECT)
            plotting.Add(singlePLOBJECT)
        End If
        If dataEntryObject.chkOmitLABELs.text <> "1" Then
            drawLabels(plotting)
        End If


    End Sub
    ''' <summary>
    ''' The object whose settings this copy took over in setUpClone; drawTheDataNow and drawLabels
    ''' read its flags and its chainage list.
    ''' </summary>
    Public dataEntryObject As clsObjProfileExist2
    ''' <summary>
    ''' Places one label at each chainage of the data-entry object's list that lies between the
    ''' parent's start and end chainage, with a 0.001 tolerance. A chainage is skipped when
    ''' pointLocation throws or when no level can be interpolated from plotList. Nothing is drawn
    ''' when no label style is chosen or the named style is not found.
    ''' </summary>
    Sub drawLabels(ByVal plotting As System.Collections.Generic.List(Of clsMyObjectCollection))
        If Trim(cboLabelStyle.text) = "" Then Exit Sub
        Dim plotstyle As clsPlotDrawAllItems
        plotstyle = zdat.localPlotItems.getstyle(cboLabelStyle.text)
        If plotstyle Is Nothing Then Exit Sub
        Dim plotset As New RoadsDrainsCommunicator.clsPlotSettings99
        Dim xx As Double
        Dim yy As Double
        Dim zz As Double
        Dim i As Double
        Dim j As Double
        Dim l As Double
        Dim insertx As Double = parent.locals3.insertPoint.x
        Dim inserty As Double = parent.locals3.insertPoint.y
        Dim moblist As System.Collections.Generic.List(Of clsMyObjectCollection)

        For Each ch As clsCHMSection2 In dataEntryObject.chlist
            If inBetweenWithTolerance(ch.chainage, parent.locals3.startchainage, _
                                       parent.locals3.endChainage, 0.001) Then
                Try
                    ' Fills i, j and l for this chainage at offset 0; an exception skips only this
                    ' chainage.
                    myalign.pointLocation(parent.globals2.alignmentNo, ch.chainage, 0, i, j, l)
                Catch ex As System.Exception
                    Continue For
                End Try
                ' The Count test comes first because interpolateInList reads alist(0) at once;
                ' OrElse skips the call when the list is empty.
                If plotList.Count = 0 OrElse Not interpolateInList(plotList, ch.chainage, zz) Then Continue For
                ' Uses the same scaling as computePlottedDataZeroLocation plus the insert point,
                ' so the label lands on the profile line at this chainage.
                xx = insertx + plotmm(ch.chainage, 0.0#, parent.locals3.maxminOfData4.xmin, _
                                      parent.globals2.xScale)
                yy = inserty + plotmm(zz, parent.topbandInMM5, parent.locals3.datumElevation, _
                                      parent.globals2.yScale)
                ' Loads the label variables before the style builds the label from them.
                fillchainage(plotstyle, ch, i, j, zz)

                moblist = New System.Collections.Generic.List(Of clsMyObjectCollection)

                Dim dpp As New clsDictionaryDraw(DictionaryDraw.roadProfile4)
                dpp = adddictionary(DictionaryDraw.roadProfile4, objectELement.profileChainageLabels4, ch.chainage, plotstyle)
                ' The vertical shift matches the one applied to the polyline vertices, so labels
                ' stay on the shifted line.
                yy += txtVShift.Value
                plotstyle.addLabel(moblist, xx, yy, 0.0#, 1.0#, dpp, parent.globals2.mycurrentCache, plotset)
                If moblist.Count > 0 Then
                    plotting.AddRange(moblist)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Filled by createPlotLists; drawLabels reads the data-entry object's copy, not this one.
    ''' </summary>
    Public chlist As System.Collections.Generic.List(Of clsCHMSection2)
    Public chainagelist As clsChainageKeyList1
    ''' <summary>
    ''' Finds the level at a chainage in points sorted by ascending x. It returns False when the
    ''' chainage lies more than 0.0001 beyond the first or last x; otherwise it sets z and returns
    ''' True. The list must hold at least one point.
    ''' </summary>
    Function interpolateInList(alist As List(Of clsXYPoint), chainage As Double, ByRef z As Double) As Boolean
        If chainage < alist(0).x - 0.0001 Then Return False
        Dim maxVal As Integer = alist.Count - 1
        If chainage > alist(maxVal).x + 0.0001 Then Return False
        ' With exactly two points the level is interpolated between them without searching.
        If maxVal = 1 Then
            z = myUtility.RoadPtsInterpolate(alist(0).x, alist(0).y, alist(1).x, alist(1).y, chainage)
            Return True
        End If
        '-- use binary chop
        Dim bottom As Integer = 0, middle As Integer, thetop As Integer = maxVal
        ' A single point returns its own level, since the range checks already put the chainage
        ' within 0.0001 of it.
        Do
            ' Assigning to an Integer rounds .5 to the nearest even number, yet middle still falls
            ' strictly between bottom and thetop whenever they differ by 2 or more. Example: x =
            ' 0,10,20,30 and chainage 25 give middle 1.5, rounded to 2; x 20 < 25 sets bottom to
            ' 2, the gap becomes 1, and z is interpolated between 20 and 30.
            middle = (bottom + thetop) / 2
            ' A point within 0.001 of the chainage returns its level directly.
            If Math.Abs(alist(middle).x - chainage) < 0.001 Then
                z = alist(middle).y
                Return True
            End If

            If alist(middle).x < chainage Then
                bottom = middle
            Else
                thetop = middle
            End If
            ' Stops once two neighbouring points bracket the chainage.
            If thetop - bottom = 1 Then
                z = myUtility.RoadPtsInterpolate(alist(bottom).x, alist(bottom).y, alist(thetop).x, alist(thetop).y, chainage)
                Return True
            End If
        Loop
    End Function

    ''' <summary>
    ''' Clears the style's variables and sets those a label can show: chainage, level z, and x and y
    ''' from pointLocation, with an empty code and zero offset. setRoadValues then runs.
    ''' </summary>
    Public Sub fillchainage(ByVal plotstyle As clsPlotDrawAllItems, ByVal data As clsCHMSection2, ByVal x As Double, ByVal y As Double, ByVal z As Double)
        With plotstyle
            .clearData()
            .addToPlotVarDouble("plChainage1", data.chainage)
            .addToPlotVarString("plCode6", "")
            .addToPlotVarDouble("plLevel3", z)
            .addToPlotVarDouble("plOffset2", 0.0#)
            .addToPlotVarDouble("plX4", x)
            .addToPlotVarDouble("plY5", y)
            .setRoadValues()
        End With
    End Sub
    Public Property drawTopDownLeaders() As Boolean Implements IMultiPlotting.drawTopDownLeaders

    ''' <summary>
    ''' Returns the plot type number 2 as text.
    ''' </summary>
    ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return _PlotTypeID
        End Get
    End Property


    Public Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted

    Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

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
    ''' Reads this object's own flag: "1" means inactive and returns 0; any other text returns 1.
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

    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function

    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        makeFormString = GETTEXT(-9999, "Existing")
    End Function
    Public savedString As String
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim b As New System.Text.StringBuilder
        b.Append(FID)
        b.Append("/*\")
        For Each var As clsDataStorage In formvar
            appendItem(b, var.text)
        Next
        Return b.ToString()
    End Function
    Public Sub maximumYatChainagePositions(ByVal position As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub
    ''' <summary>
    ''' Set in setUpClone; it supplies the insert point, scales, datum, chainage range and alignment
    ''' number, so the plotting methods need it set first.
    ''' </summary>
    Public parent As clsObjPlotItems1

    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses

    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

    End Sub
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub
    Public Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As System.Collections.Generic.List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub
    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get

        End Get
    End Property

    Public Sub plotTopBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As System.Collections.Generic.List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub

    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText

    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub


    Public plotList As System.Collections.Generic.List(Of clsXYPoint)
    Public actualPlottedData As List(Of sectionTYPEQZ)

    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, _
                                ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function

    Public Function returnLayers() As System.Collections.Generic.List(Of String) Implements IMultiPlotting.returnLayers

    End Function

    ''' <summary>
    ''' Widens the bounds the caller passes in to cover every profile point; an empty plotList
    ''' leaves them unchanged.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        For Each point1 As clsXYPoint In plotList
            minx = Math.Min(minx, point1.x)
            miny = Math.Min(miny, point1.y)
            maxx = Math.Max(maxx, point1.x)
            maxy = Math.Max(maxy, point1.y)
        Next
    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function

    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets


    End Sub
    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomYValue
        End Get
        Set(ByVal value As Double)
            _bottomYValue = value
        End Set
    End Property
    ''' <summary>
    ''' Setting the top keeps the bottom fixed and changes bandHeight: bottom 40 and top 55 give a
    ''' height of 15.
    ''' </summary>
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topYValue
        End Get
        Set(ByVal value As Double)
            bandHeight = value - RowPositionBottom
        End Set
    End Property

    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings

    End Sub
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight

    End Sub
    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub
    Function surfaceUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function
    ''' <summary>
    ''' Makes this object a working copy of the data-entry object. It loads the existing surface's
    ''' profile points for the road between the parent's start and end chainage into plotList. It
    ''' then takes band height and bottom from the passed object and copies its settings through
    ''' makeString and breakString.
    ''' </summary>
    Sub setUpClone(ByVal dataEntryObjectPassedIn As IMultiPlotting, ByVal parentEntry As clsObjPlotItems1) Implements IMultiPlotting.setUpClone
        parent = parentEntry
        Dim roadname As String = parentEntry.globals2.roadName
        Dim profile As clsProfile
        Dim surface As String
        Dim startchainage As Double
        Dim endchainage As Double

        surface = parent.globals2.existingSurfaceName
        startchainage = parentEntry.locals3.startchainage
        endchainage = parentEntry.locals3.endChainage
        Dim ksKey As New clsProfileKeySurface(roadname, surface)
        profile = ytestRoutineMod1.drawingData.surfaceData.returnProfile(ksKey)
        plotList = profile.returnProfileOverRange(startchainage, endchainage)
        bandHeight = dataEntryObjectPassedIn.bandHeight()
        bottomYValue = dataEntryObjectPassedIn.RowPositionBottom
        Dim parts() As String
        ' parts(1) is the settings text after FID; its blank fields keep this object's current
        ' values.
        parts = Split(dataEntryObjectPassedIn.makeString(), "/*\")
        breakString(parts(1))
        dataEntryObject = dataEntryObjectPassedIn
    End Sub


    ''' <returns>this uniquely identifies the plotList used by this object.
    ''' Where >1 prepare object and ABs use the same list for example a single plan drainage run
    '''  over a number of lines. The Prepare object can then be started to clone with the same 
    ''' plotList. the return value allocates the object to a particular prepare object. </returns>
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName
        ' Uses only this object's cboChainageList text, not the global list name that
        ' createPlotLists falls back to when this one is blank.
        Return cboChainageList.text
    End Function
End Class

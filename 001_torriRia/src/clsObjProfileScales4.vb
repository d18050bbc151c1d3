Option Compare Text

Public Class clsObjProfileScales4
    Implements torriRia.IMultiPlotting
    'for handling profiles data sections in bands

    Dim _bandHeight As Double
    Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return 0
        End Get
        Set(ByVal value As Double)
            _bandHeight = 0
        End Set
    End Property
    'the top of the band above the bottomYVal
    'so bottomYValue is the RowPositionBottomX value
    'and top is at RowPositionBottomX+bandheights
    Private _bottomYValue As Double ' the datumvalue of the bottom of the Y block
    ''' <summary>
    ''' Shares its backing field with RowPositionBottom and with the setter of RowPositionTop, so
    ''' writing any of the three moves this band's bottom.
    ''' </summary>
    Public Property bottomYValue As Double
        Get
            Return _bottomYValue
        End Get
        Set(value As Double)
            _bottomYValue = value
        End Set
    End Property
    'the top of the band above the bottomYVal
    Public ReadOnly Property topYValue As Double
        Get
            Return _bottomYValue + bandHeight()
        End Get
    End Property

    Public ReadOnly Property noband As Boolean
        Get
            Return _noBand
        End Get

    End Property

    Private _noBand As Boolean = True
    ''' <summary>
    ''' Plot type number, fixed at 4 by the constructor and returned as text by FID. It therefore
    ''' heads every makeString output and fills the class ID of dictionary records.
    ''' </summary>
    Private _PlotTypeID As Integer

    ''' <summary>
    ''' Creates the empty point lists and one storage item per setting, then registers them in
    ''' formvar. The order of the Add calls is the field order used by makeString and breakString,
    ''' with bandID at position 0, so a new setting must be appended at the end to keep earlier
    ''' saved strings aligned.
    ''' </summary>
    Public Sub New(ByVal bandsetting As Boolean, ByVal setID As Integer)

        If noband Then
            _bandHeight = 0
        End If
        _PlotTypeID = 4
        plotList = New List(Of sectionTYPEQZ)
        actualPlottedData = New List(Of sectionTYPEQZ)

        ' Each item starts with empty text and the control type matching its name prefix: chk is a
        ' check box, cbo a combo and txt a text box.
        chkOffsetsAbsolute = New clsDataStorage("chkOffsetsAbsolute", "", controltype.check)
        chkOmitBands = New clsDataStorage("chkOmitBands", "", controltype.check)
        chkEnableGrid = New clsDataStorage("chkEnableGrid", "", controltype.check)
        chkExplodeTitle = New clsDataStorage("chkExplodeTitle", "", controltype.check)
        chkFixedRowSpacing = New clsDataStorage("chkFixedRowSpacing", "", controltype.check)
        cboVertScale = New clsDataStorage("cboVertScale", "", controltype.combo)
        cboHorScale = New clsDataStorage("cboHorScale", "", controltype.combo)
        cboTitleBlockLayer = New clsDataStorage("cboTitleBlockLayer", "", controltype.combo)
        cboSingleRows = New clsDataStorage("cboSingleRows", "", controltype.combo)
        chkSingleLayout = New clsDataStorage("chkSingleLayout", "", controltype.check)
        txtDFinalGap = New clsDataStorage("txtDFinalGap", "", controltype.textbox)
        txtDDatumToGrade = New clsDataStorage("txtDDatumToGrade", "", controltype.textbox)
        txtDGradeToLength = New clsDataStorage("txtDGradeToLength", "", controltype.textbox)
        txtDDefaultHeight = New clsDataStorage("txtDDefaultHeight", "", controltype.textbox)
        txtDDefaultWidth = New clsDataStorage("txtDDefaultWidth", "", controltype.textbox)
        txtDDefaultBandHeight = New clsDataStorage("txtDDefaultBandHeight", "", controltype.textbox)
        txtDLeftMargin = New clsDataStorage("txtDLeftMargin", "", controltype.textbox)
        cboTitleBlock = New clsDataStorage("cboTitleBlock", "", controltype.combo)
        txtDTopMargin = New clsDataStorage("txtDTopMargin", "", controltype.textbox)
        txtDBottomMargin = New clsDataStorage("txtDBottomMargin", "", controltype.textbox)
        txtDRightMargin = New clsDataStorage("txtDRightMargin", "", controltype.textbox)
        txtDColumnSpacing = New clsDataStorage("txtDColumnSpacing", "", controltype.textbox)
        txtDRowClearance = New clsDataStorage("txtDRowClearance", "", controltype.textbox)
        txtIVerticalScale = New clsDataStorage("txtIVerticalScale", "", controltype.textbox)
        txtIHorScale = New clsDataStorage("txtIHorScale", "", controltype.textbox)

        ' bandID belongs to no form control; it holds the drawing ID that is read and written
        ' through drawingID.
        bandID = New clsDataStorage("", "", controltype.nonformItem)

        formvar = New List(Of clsDataStorage)
        ' Position 0 of the serialized fields, so the first "|" field given to breakString sets
        ' the drawing ID.
        formvar.Add(bandID)
        formvar.Add(chkOffsetsAbsolute)
        formvar.Add(chkOmitBands)
        formvar.Add(chkEnableGrid)
        formvar.Add(chkExplodeTitle)
        formvar.Add(chkFixedRowSpacing)
        formvar.Add(cboVertScale)
        formvar.Add(cboHorScale)
        formvar.Add(cboTitleBlockLayer)
        formvar.Add(cboSingleRows)
        formvar.Add(chkSingleLayout)
        formvar.Add(txtDFinalGap)
        formvar.Add(txtDDatumToGrade)
        formvar.Add(txtDGradeToLength)
        formvar.Add(txtDDefaultHeight)
        formvar.Add(txtDDefaultWidth)
        formvar.Add(txtDDefaultBandHeight)
        formvar.Add(txtDLeftMargin)
        formvar.Add(cboTitleBlock)
        formvar.Add(txtDTopMargin)
        formvar.Add(txtDBottomMargin)
        formvar.Add(txtDRightMargin)
        formvar.Add(txtDColumnSpacing)
        formvar.Add(txtDRowClearance)
        formvar.Add(txtIVerticalScale)
        formvar.Add(txtIHorScale)
    End Sub


    ''' <summary>
    ''' Replaces plotList with the section's points, read with 1-based indexes from 1 to ptCount, so
    ''' a ptCount of 0 or less leaves the list empty. Call it before computePlottedDataZeroLocation,
    ''' plotSections or returnMaxMinVals, which all read plotList.
    ''' </summary>
    Sub passInData(data As clsSection1)
        plotList.Clear()

        For myI As Integer = 1 To data.ptCount
            plotList.Add(data.xsectCLS(myI))
        Next
    End Sub


    ''' <summary>
    ''' Rebuilds actualPlottedData from plotList and gives each point drawing coordinates from
    ''' plotmm. x comes from the offset with zero base and datum and the parent's horizontal scale.
    ''' y comes from the level, measured against the parent's top band position and datum elevation,
    ''' with the vertical scale. Clearing first stops repeated calls from adding duplicates.
    ''' </summary>
    Sub computePlottedDataZeroLocation()

        actualPlottedData.Clear()

        Dim utx, uty As Double

        For Each datapt As sectionTYPEQZ In Me.plotList
            utx = plotmm(datapt.offsetQZ, 0, 0, parent.globals2.xScale)
            uty = plotmm(datapt.levelQZ, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)
            datapt.xQZ = utx
            datapt.yQZ = uty
            actualPlottedData.Add(datapt)
        Next
    End Sub

    ''' <summary>
    ''' Adds one new polyline to the collection and fills it with every computed point shifted by
    ''' the parent's insertion point. For an insertion point of (100, 50) and a point with xQZ 2 and
    ''' yQZ 3, the vertex is (102, 53). It recomputes the points itself, so only passInData and
    ''' parent need to come first.
    ''' </summary>
    Sub plotSections(ByVal plotting As clsMyObjectCollection)
        Dim ub, ua As Double
        Dim upline As clsAutocadPolyLine
        'juste plot section data original
        ub = Me.parent.locals3.insertPoint.x
        ua = Me.parent.locals3.insertPoint.y
        ' The polyline is registered before its vertices are added; with an empty plotList it
        ' stays in the collection with no points.
        upline = New clsAutocadPolyLine
        plotting.polylines.Add(upline)

        computePlottedDataZeroLocation()
        Dim us, uaa As Double

        ' Vertices follow plotList order, which is the section's own point order from passInData,
        ' so the line joins neighbouring points only.
        For myI As Integer = 0 To actualPlottedData.Count - 1
            upline.addNextPoint(ub + actualPlottedData(myI).xQZ, ua + actualPlottedData(myI).yQZ)
        Next
    End Sub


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

    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight

    End Function

    ''' <summary>
    ''' Assigns "|"-separated fields to formvar by position, matching the order makeString writes. A
    ''' blank or whitespace-only field leaves that setting unchanged, and fields past the end of
    ''' formvar are ignored. For "a||b", items 0 and 2 receive a and b while item 1 keeps its old
    ''' text.
    ''' </summary>
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        Dim splitdata As String() = Split(param, "|")

        For myI As Integer = 0 To UBound(splitdata)
            If Trim(splitdata(myI)) <> "" Then
                If myI < formvar.Count Then formvar(myI).setTextAndCompute(splitdata(myI), 0)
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
    ''' Stored as text in bandID so it travels with the settings string. Val reads only the leading
    ''' number: text such as "12abc" gives 12, and non-numeric text gives 0.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return Val(bandID.text)
        End Get
        Set(value As Integer)
            bandID.text = value
        End Set
    End Property

    ''' <summary>
    ''' Only the title block is drawn here. When drawtitleblock is set and a title block name is
    ''' chosen, one new object collection is added to plotting, holding that block at (0, 0) on the
    ''' layer named in the parent's scale settings; otherwise plotting is left unchanged.
    ''' </summary>
    Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        Dim plottingObj As clsMyObjectCollection
        Dim blockObj As clsAutocadBlock
        Dim UA, UB As Double

        '' we will NOT draw title block in expansion segment


        If drawtitleblock Then

            ' Trim makes a whitespace-only block name count as no title block.
            If Trim(cboTitleBlock.text) <> "" Then

                UA = 0
                UB = 0

                plottingObj = New clsMyObjectCollection

                plottingObj.updateBlock = True
                plottingObj.setOutXData = "VPOBJXXX"


                blockObj = New clsAutocadBlock
                blockObj.name = cboTitleBlock.text
                blockObj.blockLayer = Me.parent.globals2.scaleSettings.cboTitleBlockLayer.text
                blockObj.x = UB
                blockObj.y = UA
                plottingObj.blocks.Add(blockObj)

                plotting.Add(plottingObj)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds a dictionary record for one drawing element from the element number, the parent's
    ''' road dictionary ID and profile number, this band's drawingID, and the FID of 4. The result
    ''' is returned through the function name, and parent must already be set.
    ''' </summary>
    Public Function adddictionary(atype As DictionaryDraw, ByVal element As objectELement) As clsDictionaryDraw

        addDictionary = New clsDictionaryDraw(atype)
        addDictionary._drawingElement9.text = CInt(element)

        addDictionary._RoadID7.text = parent.locals3.roadDictID
        addDictionary._profileID6.text = Me.parent.locals3.profileNumber

        addDictionary._bandItem10.text = drawingID

        addDictionary._classID11.text = FID

    End Function


    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders

    ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get

            Return _PlotTypeID
        End Get
    End Property
    Public Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted
    Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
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
    ''' Returns 1 regardless of settings or data.
    ''' </summary>
    Public Function isActive() As Integer Implements IMultiPlotting.isActive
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

    End Function

    ''' <summary>
    ''' Returns the text GETTEXT gives for the fixed id and the item name "Scales"; no field of this
    ''' object affects the result.
    ''' </summary>
    Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim words As String

        Dim id As Integer = -9999
        Dim textitem As String = "Scales"

        words = GETTEXT(id, textitem)

        makeFormString = words
    End Function
    Function makeString() As String Implements IMultiPlotting.makeString
        Dim words As New System.Text.StringBuilder

        words.Append(FID)
        words.Append("/*\")

        For Each item In Me.formvar
            appendItem(words, item.text)

        Next

        makeString = words.ToString
    End Function

    Public Sub maximumYatChainagePositions(ByVal position As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub


    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses

    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

    End Sub

    Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
    End Sub
    Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand


    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get

        End Get

    End Property
    'bottomYValue  - the bottom of this band is the bottom of the Y block
    'we therefore are adding offsets to go up to the top of the band.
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

    ''' <summary>
    ''' Widens the caller's bounds by every raw offset and level in plotList, so the values passed
    ''' in act as starting extremes. For example, with minx passed as 0 and offsets from 5 to 20,
    ''' minx stays 0 and maxx becomes at least 20. Start from large minimums and small maximums to
    ''' get the data's own range, or pass earlier results to merge several sections. An empty
    ''' plotList leaves all four values unchanged.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        For Each pt As sectionTYPEQZ In plotList
            minx = Math.Min(minx, pt.offsetQZ)
            miny = Math.Min(miny, pt.levelQZ)
            maxx = Math.Max(maxx, pt.offsetQZ)
            maxy = Math.Max(maxy, pt.levelQZ)
        Next

    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function

    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub

    'save away the value of RowPositionBottom - the lowest datum value for the profile.
    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomYValue
        End Get
        Set(value As Double)
            _bottomYValue = value
        End Set
    End Property

    'save away the value of RowPositionTop - the top datum value for the band.
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            ' Reads topYValue, which adds bandHeight to the stored bottom value.
            Return topYValue
        End Get
        Set(value As Double)
            _bottomYValue = value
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
    Public Sub setUpClone(dataEntryObjectPassedIn As IMultiPlotting, parentEntry As clsObjPlotItems1) Implements IMultiPlotting.setUpClone
        Dim textitems() As String

        bandHeight = dataEntryObjectPassedIn.bandHeight
        bottomYValue = dataEntryObjectPassedIn.RowPositionBottom
        parent = parentEntry

        textitems = Split(dataEntryObjectPassedIn.makeString, "/*\")

        breakString(textitems(1))

    End Sub

    ''' <summary>
    ''' Owner of this plotter, assigned by setUpClone. Its globals supply the scales and the title
    ''' block layer, and its locals supply the insertion point, datum elevation and dictionary IDs.
    ''' </summary>
    Public parent As clsObjPlotItems1

    Public bandID As clsDataStorage
    Public chkOffsetsAbsolute As clsDataStorage
    Public chkOmitBands As clsDataStorage
    Public chkEnableGrid As clsDataStorage
    Public chkExplodeTitle As clsDataStorage
    Public chkFixedRowSpacing As clsDataStorage
    Public cboVertScale As clsDataStorage
    Public cboHorScale As clsDataStorage
    Public cboTitleBlockLayer As clsDataStorage
    Public cboSingleRows As clsDataStorage
    Public chkSingleLayout As clsDataStorage
    Public txtDFinalGap As clsDataStorage
    Public txtDDatumToGrade As clsDataStorage
    Public txtDGradeToLength As clsDataStorage
    Public txtDDefaultHeight As clsDataStorage
    Public txtDDefaultWidth As clsDataStorage
    Public txtDDefaultBandHeight As clsDataStorage
    Public txtDLeftMargin As clsDataStorage
    Public cboTitleBlock As clsDataStorage
    Public txtDTopMargin As clsDataStorage
    Public txtDBottomMargin As clsDataStorage
    Public txtDRightMargin As clsDataStorage
    Public txtDColumnSpacing As clsDataStorage
    Public txtDRowClearance As clsDataStorage
    Public txtIVerticalScale As clsDataStorage
    Public txtIHorScale As clsDataStorage

    Public formvar As List(Of clsDataStorage)

    ''priamrily used for deconstructing from another class
    Public savedString As String

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists
        'no plot lists
    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName
        'no plot lists, so return nothing
        Return Nothing
    End Function
    ''' <summary>
    ''' Raw section points loaded by passInData, holding offset and level values; returnMaxMinVals
    ''' and computePlottedDataZeroLocation read them.
    ''' </summary>
    Public plotList As List(Of sectionTYPEQZ)
    ''' <summary>
    ''' plotList points with xQZ and yQZ filled in by computePlottedDataZeroLocation; plotSections
    ''' draws its vertices from this list.
    ''' </summary>
    Public actualPlottedData As List(Of sectionTYPEQZ)

End Class

' Builds one band of a multi-band profile plot through the IMultiPlotting interface. It keeps its
' settings in data and saves them with makeString, which writes a pipe-delimited header and two
' label lists separated by "\G#@"; breakString reads them back. The band's height comes from
' setdefaultbandheight. computeRowPositions then sets topLineY from bottomLineY, which must
' already be set through RowPositionBottom. The plot methods add lines and text to plotobjects and
' read basicSettings, so setCommonSettings must run first. drawTheDataNow then sets the
' translation and hands plotobjects to the caller's list. Option Compare Text makes string
' comparisons ignore case, so a usage of "x" matches "X".
Option Compare Text
Public Class clsFrmProfVCSchematic25
    Implements IMultiPlotting

    ''' <summary>
    ''' These three sections are created in the constructor and replaced by passInSectionClasses.
    ''' basicSettingSection's chkOmitBands decides whether anything is plotted, and its cranking
    ''' distances shape the offset leaders.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2

''' <summary>
''' Set by computeHeadingTextWidth or HeadingTextWidthValue, and passed on as the heading width when
''' the frame is drawn.
''' </summary>
Private headingWidth As Double

    ''' <summary>
    ''' Only assigned by setCommonSettings, so it is Nothing until then; the frame and heading
    ''' methods read it.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData


    ''' <summary>
    ''' A value of 0 collapses the band in computeRowPositions, so the band takes no vertical space.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double

    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles


    End Sub

    ''' <summary>
    ''' bottomLineY and topLineY bound the band vertically; the schematic, frame and leaders are all
    ''' placed between or from them.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double
    ''' <summary>
    ''' These flags are set by the caller; lastPlotted makes vertical frame lines run up to the
    ''' highest plotted Y instead of stopping at this band's top.
    ''' </summary>
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean
    ''' <summary>
    ''' Holds every persisted setting; makeString and breakString read and write its fields by
    ''' position.
    ''' </summary>
    Public data As clsFrmProfVCSchematic25Data
    ''' <summary>
    ''' "X" or "P" makes drawTheDataNow add the sheet's left corner to the translation.
    ''' </summary>
    Private _CurrentUsage As String
    ''' <summary>
    ''' Assigned from outside the class; plotProfileLine calls its plotschematic.
    ''' </summary>
    Public plotvc As clsVCCopy
    Public section As clsSection2
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems

    ''' <summary>
    ''' Field order fixes the index each value gets in breakString. FID is index 0, heading1 is 1,
    ''' and so on up to cboTextSTackCurve at 19. The trailing "|" leaves one empty element after the
    ''' split.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim tstring As String
        tstring = FID & "|"
        tstring = tstring & data.txtsHeading1 & "|"
        tstring = tstring & data.txtsHeading2 & "|"
        tstring = tstring & data.txtIDrawingID & "|"
        tstring = tstring & data.cboTextLayer & "|"
        tstring = tstring & data.cboTextStyle & "|"
        tstring = tstring & data.txtDTextHeight & "|"
        tstring = tstring & data.txtSTextPrefix & "|"
        tstring = tstring & data.cboDecimals & "|"
        tstring = tstring & data.txtSTextSuffix & "|"
        tstring = tstring & data.txtDRowHeight & "|"
        tstring = tstring & data.cboHeadingLayer & "|"
        tstring = tstring & data.cboHeadingStyle & "|"
        tstring = tstring & data.txtDHeadingHeight & "|"
        tstring = tstring & data.cboLineLayer & "|"

        'default text style's to match gridline formats
        'gridlines only

        tstring = tstring & data.cboTextLayerDefault & "|"
        tstring = tstring & data.cboTextStyleDefault & "|"
        tstring = tstring & data.txtDDefaultTextHeight & "|"

        tstring = tstring & data.cboTextStackTangent & "|"  'stacking style not curently used save for later

        tstring = tstring & data.cboTextSTackCurve & "|"
        ' Ends the scalar header. The tangent and curve label lists follow as sections 1 and 2,
        ' each closed by the same separator.
        tstring = tstring & "\G#@"

        tstring = tstring & makeStringProfileTextSpecification(data.tangenttext) & "\G#@"
        tstring = tstring & makeStringProfileTextSpecification(data.curvetext) & "\G#@"

        Return tstring
    End Function

    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        ' A string that holds fewer fields makes tstring(n) raise an index error. Each failing
        ' assignment is then skipped, so that field keeps its constructor default.
        On Error Resume Next
        Dim tsec() As String  'each section of the overall tstring that will hold identifiers
        Dim tstring() As String
        tsec = Split(param, "\G#@")
        ' Element 0 holds the FID written by makeString and is not read back.
        tstring = Split(tsec(0), "|")
        data.txtsHeading1 = tstring(1)
        data.txtsHeading2 = tstring(2)
        ' Val reads any leading number, so non-numeric text gives 0.
        data.txtIDrawingID = Val(tstring(3))
        data.cboTextLayer = tstring(4)
        data.cboTextStyle = tstring(5)
        data.txtDTextHeight = tstring(6)
        data.txtSTextPrefix = tstring(7)
        data.cboDecimals = tstring(8)
        data.txtSTextSuffix = tstring(9)
        data.txtDRowHeight = tstring(10)
        data.cboHeadingLayer = tstring(11)
        data.cboHeadingStyle = tstring(12)
        data.txtDHeadingHeight = tstring(13)
        data.cboLineLayer = tstring(14)

        data.cboTextLayerDefault = tstring(15)
        data.cboTextStyleDefault = tstring(16)
        data.txtDDefaultTextHeight = tstring(17)

        data.cboTextStackTangent = tstring(18)

        data.cboTextSTackCurve = tstring(19)

        'read in the item style specifications
        If UBound(tsec) >= 1 Then
            data.tangenttext = New List(Of clsFrmProfLevelsVC0)
            breakStringProfileTextSpecification(tsec(1), data.tangenttext)
        End If

        If UBound(tsec) >= 2 Then
            data.curvetext = New List(Of clsFrmProfLevelsVC0)
            breakStringProfileTextSpecification(tsec(2), data.curvetext)
        End If

    End Sub

    ''' <summary>
    ''' A fixed identifier written as the first field of makeString.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "ProfileSchematic"
        End Get
    End Property

    ''' <summary>
    ''' For example, with heading1 "Geometry Schematic" and an empty heading2, the result is "VC
    ''' Schematic Geometry Schematic" followed by two spaces.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim rtnString As String = "VC Schematic "
        rtnString = rtnString & data.txtsHeading1 & "  "
        rtnString = rtnString & data.txtsHeading2
        Return rtnString
    End Function

    ''' <summary>
    ''' Draws one vertical frame line per chainage position, starting at bottomLineY. Positions come
    ''' from the common settings when they hold a dictionary, otherwise from the local settings.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim ypt1 As clsAutocadLine
        Dim ythingy As clsAutocadText
        If plottedInBands = False Then Exit Sub

        Dim chainagePosition As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            chainagePosition = basicSettings.plotOffsetsSearchSortedDict
        Else
            chainagePosition = localSettingsSection.plotOffsetsSearchSortedDict()
        End If
        For Each tpt As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In chainagePosition

            ' A position counts as shifted when the cranked and original positions differ by more
            ' than 0.01. It gets a three-segment leader only in the last plotted band; lower bands
            ' always draw a straight line.
            If System.Math.Abs(tpt.Value.crankedScalePosition - tpt.Value.originalScaledPosition) > 0.01 And lastPlotted Then  'offset positions
                Dim middleLineY As Double
                Dim middleLineX As Double
                ' Both values are Y heights despite the name of middleLineX. For example, with
                ' topLineY 100 and cranking distances 5 and 10, the knee sits at Y 105 above the
                ' cranked position and Y 110 above the original position.
                middleLineY = topLineY + basicSettingSection.data.txtDCrankingDistance1
                middleLineX = topLineY + basicSettingSection.data.txtdCrankingDistance2

                ' If the highest Y there is 107, middleLineX drops to 107 and middleLineY becomes
                ' 100 + 0.5 × 7 = 103.5, so the slanted segment stays below the frame line.
                If middleLineX > tpt.Value.maximumScaledYValue Then  'ensure that the plotted lines do not cause clash with frame line
                    middleLineX = tpt.Value.maximumScaledYValue
                    middleLineY = topLineY + 0.5 * (middleLineX - topLineY)
                End If

                ' The first segment runs vertically at the cranked position from the band bottom
                ' up to the lower knee.
                ypt1 = New clsAutocadLine
                ypt1.x1 = tpt.Value.crankedScalePosition
                ypt1.x2 = ypt1.x1
                ypt1.y1 = bottomLineY
                ypt1.y2 = middleLineY
                ypt1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(ypt1)

                ' The slanted segment joins the cranked position at middleLineY to the original
                ' position at middleLineX.
                ypt1 = New clsAutocadLine
                ypt1.x1 = tpt.Value.crankedScalePosition
                ypt1.y1 = middleLineY
                ypt1.x2 = tpt.Value.originalScaledPosition
                ypt1.y2 = middleLineX
                ypt1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(ypt1)

                ' The last segment rises vertically at the original position to the highest
                ' plotted Y.
                ypt1 = New clsAutocadLine
                ypt1.x1 = tpt.Value.originalScaledPosition
                ypt1.y1 = middleLineX
                ypt1.x2 = tpt.Value.originalScaledPosition
                ypt1.y2 = tpt.Value.maximumScaledYValue
                ypt1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(ypt1)
            Else
                ypt1 = New clsAutocadLine
                ypt1.x1 = tpt.Value.crankedScalePosition
                ypt1.x2 = ypt1.x1
                ypt1.y1 = bottomLineY
                ' The last band's line reaches the highest plotted Y at that chainage; other bands
                ' stop at their own top.
                If lastPlotted Then
                    ypt1.y2 = tpt.Value.maximumScaledYValue
                Else
                    ypt1.y2 = topLineY
                End If

                ypt1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(ypt1)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies this band's geometry, heading text and layers into a clsProfilePlotHeadingValues and
    ''' passes it to drawHeadingAndFrame, along with a fresh heading object and format data.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        If plottedInBands = False Then Exit Sub


        Dim hdngvals = New clsProfilePlotHeadingValues
        With hdngvals
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY

            .plotobjects = plotobjects
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = lastPlotted
            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer  'work layer used for frame plotting
            ' The right edge and the maximum X both come from the maximum X plotted in the common
            ' settings.
            .rightXOffset = basicSettings.maximumXValuePlotted
        End With

        drawHeadingAndFrame(hdngvals, New clsfrmxsectplotHeadings9 With {.formatData = New clsfrmxsectplotFormat24Data}, 1, 1, globalSettingsSection.topsettings)


    End Sub

    ''' <summary>
    ''' Draws the schematic inside the band, set in by lineClearance at top and bottom. For example,
    ''' with bottom 100, top 120 and a clearance of 1, it is drawn between Y 101 and Y 119.
    ''' </summary>
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
        'does not call PlotVCGradeAndLeng
        Dim lineClearance As Double
        lineClearance = zdat.myU.Value(1, 0.04)
        plotobjects.updateLines = True
        plotobjects.updateText = True
        plotvc.plotschematic(localSettingsSection.xleftDrawLines.world, localSettingsSection.xrightdrawlines.world, globalSettingsSection.scalex, bottomLineY + lineClearance, topLineY - lineClearance, lineClearance, plotobjects, data)

        ' Every text object in plotobjects goes through removeUnder, including any text added to
        ' the collection before this call.
        For Each ttext As clsAutocadText In plotobjects.text
            ttext.text = removeUnder(ttext.text)
        Next
    End Sub

    ''' <summary>
    ''' Callers set this when positioning bands; computeRowPositions also overwrites it.
    ''' </summary>
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop  'The end of one frame band and the start of the postion used to plot it
        Get
            'this should only be used when plotting offsets  
            RowPositionTop = topLineY
        End Get
        Set(value As Double)
            topLineY = value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before computeRowPositions, which builds topLineY from it.
    ''' </summary>
    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
        Get
            RowPositionBottom = bottomLineY
        End Get
        Set(value As Double)
            bottomLineY = value
        End Set
    End Property

    Public Sub setUpData() Implements IMultiPlotting.setUpData


    End Sub
    ''' <summary>
    ''' Fills default settings, including one active "L=" length label for tangents and one for
    ''' curves. It also creates its own settings sections, which passInSectionClasses may later
    ''' replace.
    ''' </summary>
    Public Sub New(ByVal formatting As String)
        data = New clsFrmProfVCSchematic25Data
        With data

            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0

            .txtsHeading1 = "Geometry Schematic"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = zdat.myU.Value(3.5, 0.12)

            .cboLineLayer = "0"
            .cboTextLayerDefault = "0"
            .cboTextStyleDefault = "Standard"

            .txtDDefaultTextHeight = zdat.myU.Value(2.5, 0.1)
            Dim t0 As New clsFrmProfLevelsVC0
            With t0
                .chkActive = "1"
                .itemNo = "Length"
                .prefix = "L="
                .suffix = zdat.myU.Text("(m)", "'")
                .decimals = zdat.myU.Value(3, 2)

            End With
            data.tangenttext.Add(t0)

            t0 = New clsFrmProfLevelsVC0
            With t0
                .chkActive = "1"
                .itemNo = "Length"
                .prefix = "L="
                .suffix = zdat.myU.Text("(m)", "'")
                .decimals = zdat.myU.Value(3, 2)
            End With
            data.curvetext.Add(t0)

        End With
        ' Copied once here and passed to the heading drawing.
        headingCLearance = profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True
        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1
        localSettingsSection = New clsXsectLocal2(formatting)
    End Sub

    ''' <summary>
    ''' These list and lookup functions have no body, so they return False and leave the list
    ''' unchanged.
    ''' </summary>
    Public Function addAlignmentToList(ByVal list As Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList
        'driveway version
    End Function

    Public Function addLayerToList(ByVal list As Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList
        'driveway version
    End Function

    Public Function addSUrfaceToList(ByVal list As Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList
        'driveway version
    End Function

    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed
        'driveway version

    End Function


    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed
    End Function

    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed
    End Function

    ''' <summary>
    ''' Returns False and leaves the ByRef extents as the caller passed them.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False
    End Function

    ''' <summary>
    ''' Must be called before the frame and heading methods, which read basicSettings.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings

    End Sub

    ''' <summary>
    ''' Maps to data.txtIDrawingID, which is saved at index 3 and written into the XDATA in
    ''' drawTheDataNow.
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
    ''' Omitted bands get 0. Otherwise a row height below 0.0001 means the caller's default is used:
    ''' a row height of 0 with a default of 12 gives 12, while a row height of 8 gives 8.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        If basicSettingSection.data.chkOmitBands = "1" Then
            _bandHeight = 0
        Else
            If data.txtDRowHeight < 0.0001 Then
                _bandHeight = bandHeight
            Else
                _bandHeight = data.txtDRowHeight
            End If
        End If
    End Sub

    ''' <summary>
    ''' Takes the wider of the two heading lines. A blank line, or a heading height of 0.001 or
    ''' less, leaves that width at 0, so two blank headings give 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        ' On entry subheight used for heading and sub heading heights

        Dim tempwidth As Double
        Dim tempwidth2 As Double
        Dim tempHeight As Double
        If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, tempwidth, tempHeight)
        End If
        If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, tempwidth2, tempHeight)
        End If
        headingWidth = Math.Max(tempwidth, tempwidth2)
    End Sub

    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(value As Double)
            headingWidth = value
        End Set
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property

    ''' <summary>
    ''' For example, bottom 50 with band height 12 gives top 62. A band height below 0.002, such as
    ''' the 0 set for omitted bands, puts the top on the bottom.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        'On entry bottomlien and header height set
        'On exit topline set but no changed
        If _bandHeight < 0.002 Then  'do not plot this data band
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub


    ''' <summary>
    ''' Returns lastPosition unchanged, so this band reserves no extra space there.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition
    End Function
    '####################################################################################################################
    '####################################################################################################################
    Public Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(value As Boolean)
            _firstPlotted = value
        End Set
    End Property

    Public Property lastPlotted As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(value As Boolean)
            _lastPlotted = value
        End Set
    End Property

    ''' <summary>
    ''' The band is plotted unless chkOmitBands holds exactly "1".
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If basicSettingSection.data.chkOmitBands = "1" Then
                plottedInBands = False
            Else
                plottedInBands = True
            End If
        End Get
    End Property

    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

        'all data is retreived from the linear reference system which contains all offsets
    End Sub

    Public Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub

    ''' <summary>
    ''' The translation is the corner offset plus the page offset plus the given offset. "X" or "P"
    ''' usage also adds the sheet's left corner. XDATA from the driveway and drawing IDs is then
    ''' attached and the collection is added to plotting.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        Dim xdat As clsDriveXDATA
        If _CurrentUsage = "X" Or _CurrentUsage = "P" Then 'this applies to X-sect or Profile useage
            With cornerAdjust
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettingsSection.sheetforxy.xleft
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettingsSection.sheetforxy.yleft
            End With
        Else
            With cornerAdjust
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
            End With
        End If

        xdat = New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = xdat.makeString
        plotting.Add(plotobjects)
    End Sub

    ''' <summary>
    ''' The getter returns 0 and the setter discards the value.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
        End Get
        Set(value As Double)
        End Set
    End Property

    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand
    End Sub

    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand
        ' Does nothing

    End Sub

    ''' <summary>
    ''' Reports the label text height, not the heading height.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        bandVerticalTextHeight = data.txtDTextHeight
    End Function
    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
        'not yet developed
    End Sub

    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets
    End Sub

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
    End Sub
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub

    ''' <summary>
    ''' Replaces the constructor's sections with the caller's. sectionlist is not stored.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettingsSection = xsectGlobals
        localSettingsSection = xsectlocal
        basicSettingSection = formBasics

    End Sub

    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
        Get
            CurrentUsage = _CurrentUsage
        End Get
        Set(value As String)
            _CurrentUsage = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing because it has no body.
    ''' </summary>
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers
    End Function
    Private _editDateTime As String

    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get
            dateTimeofEdit = _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property

    ''' <summary>
    ''' Returns False and leaves miny unchanged.
    ''' </summary>
    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum
    End Function

    Private _bandLocation As Integer
    ''' <summary>
    ''' Only stored and returned; nothing else in this class reads it.
    ''' </summary>
    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Get
            bandLocation = _bandLocation
        End Get
        Set(value As Integer)
            _bandLocation = value
        End Set
    End Property

    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData
    End Function

    ''' <summary>
    ''' Each numbered interface function returns 0.
    ''' </summary>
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

    Dim _drawDownTopLeaders As Boolean

    '#################################################################
    ' used for  drainage scheatic profile vc or features in alignment
    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            ' Only stored and returned; nothing else in this class reads it.
            drawTopDownLeaders = _drawDownTopLeaders
        End Get
        Set(value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property
    '#################################################################

    Public Function isActive() As Integer Implements IMultiPlotting.isActive
    End Function

    ''' <summary>
    ''' These numbered functions also return 0.
    ''' </summary>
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

    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    ''' <summary>
    ''' Returns Nothing because it has no body.
    ''' </summary>
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function

End Class

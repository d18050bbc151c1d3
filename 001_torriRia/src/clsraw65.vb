' Defines one plot item for a banded profile plot and a matching holder for its settings. The item
' keeps two heading lines and text and heading styling, and writes them to and reads them from a
' pipe-delimited string. It works out its band's top from a bottom line and a band height, then
' draws vertical frame lines at each chainage into its own object collection. Heading and
' horizontal frame drawing is handed to drawHeadingAndFrame. drawTheDataNow then places the
' collection on the page and adds it to the caller's list. setCommonSettings must run before the
' plotting methods, and setdefaultbandheight, the bottom row position and computeRowPositions
' before drawing; Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text

''' <summary>
''' A plot item that uses the IMultiPlotting members. Many of those members are empty or return a
''' fixed value, so only heading, band and frame drawing produce output.
''' </summary>
Public Class clsraw64
    Implements IMultiPlotting
    ''' <summary>
    ''' These three sections start as fresh instances from the constructor, and passInSectionClasses
    ''' replaces them with the ones the caller shares.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2


    ''' <summary>
    ''' Width of the wider heading line in drawing units. It is set by computeHeadingTextWidth, or
    ''' directly through HeadingTextWidthValue, and is 0 when bands are omitted.
    ''' </summary>
    Dim headingWidth As Double
    ''' <summary>
    ''' Assigned only in setCommonSettings and Nothing until then, so plotVerticalFrameAndText and
    ''' plotHeadingsAndHorFrame need that call first.
    ''' </summary>
    Dim basicSettings As clsFrmProfilePlotCommonData

    ''' <summary>
    ''' Set by setdefaultbandheight; 0 when the basic settings omit bands.
    ''' </summary>
    Dim _bandHeight As Double  'all bands if multi banded have same height.  This remains the constant
    Dim _datumLevel As Double
    'in plotting coordinates (NOT MODIFIED BY FORM OFFSET AND MULTIPLIERS
    Dim bottomLineY As Double 'datum level minus band height
    Dim topLineY As Double   ' datum level
    Dim datum As Double  'datum level for horizontal level lines
    ''' <summary>
    ''' Receives every line this item draws; drawTheDataNow sets its translation and adds it to the
    ''' caller's plotting list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    ''' <summary>
    ''' Taken from profilePlotHeadingClearance at construction and passed straight into the heading
    ''' bundle.
    ''' </summary>
    Dim headingCLearance As Double

    ''' <summary>
    ''' lastPlotted decides whether vertical frame lines stop at the band top or run up to each
    ''' chainage's maximum Y.
    ''' </summary>
    Dim _firstPlotted, _lastPlotted As Boolean
    Public data As clsraw64Data
    ''' <summary>
    ''' "X" or "P" makes drawTheDataNow add the local sheet's left origin to the translation.
    ''' </summary>
    Dim _CurrentUsage As String
    Public section As clsSection2

    Dim _editDateTime As String 'date time of current edit.

    'each plot item will have a line only style, a text style and a start and end style.
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems

    ''' <summary>
    ''' A value of 2 marks the band as the top section when headings are drawn.
    ''' </summary>
    Dim _bandLocation As Integer
    Dim _drawDownTopLeaders As Boolean

    ''' <summary>
    ''' Field order matters: index 0 is FID and indexes 1 to 13 are read back in the same order by
    ''' breakString. A heading that itself holds "|" would shift every later field when read back.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim strTemp As String = FID & "|"
        strTemp &= data.txtsHeading1 & "|"
        strTemp &= data.txtsHeading2 & "|"
        strTemp &= data.txtIDrawingID & "|"
        strTemp &= data.cboTextLayer & "|"
        strTemp &= data.cboTextStyle & "|"
        strTemp &= data.txtDTextHeight & "|"
        strTemp &= data.txtSTextPrefix & "|"
        strTemp &= data.cboDecimals & "|"
        strTemp &= data.txtSTextSuffix & "|"
        strTemp &= data.txtDRowHeight & "|"
        strTemp &= data.cboHeadingLayer & "|"
        strTemp &= data.cboHeadingStyle & "|"
        strTemp &= data.txtDHeadingHeight & "|"

        Return strTemp
    End Function
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        ' A limit of -1 keeps every piece, so a string from makeString splits into 15 parts; the
        ' last is the empty piece after the final "|".
        Dim strs() As String = Split(param, "|", -1, CompareMethod.Text)
        ' Any failure is skipped silently. With a short string the missing indexes are out of
        ' range and those fields keep their current values, and a non-numeric height leaves the
        ' old height in place. strs(0), the identifier, is never read.
        On Error Resume Next
        data.txtsHeading1 = strs(1)
        data.txtsHeading2 = strs(2)
        ' Val reads only the leading number and gives 0 for text, so "12abc" becomes 12 and "abc"
        ' becomes 0. The CDbl fields instead raise an error and keep their old value.
        data.txtIDrawingID = CInt(Val(strs(3)))
        data.cboTextLayer = strs(4)
        data.cboTextStyle = strs(5)
        data.txtDTextHeight = CDbl(strs(6))
        data.txtSTextPrefix = strs(7)
        data.cboDecimals = strs(8)
        data.txtSTextSuffix = strs(9)
        data.txtDRowHeight = CDbl(strs(10))
        data.cboHeadingLayer = strs(11)
        data.cboHeadingStyle = strs(12)
        data.txtDHeadingHeight = CDbl(strs(13))


    End Sub
    ''' <summary>
    ''' Constant identifier written as the first field of makeString.
    ''' </summary>
    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString64"
        End Get
    End Property

    ''' <summary>
    ''' "Option 64" is joined to the first heading with no space, then two spaces and the second
    ''' heading. Headings "Levels" and "Existing" give "Option 64Levels  Existing".
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim strTemp As String = "Option 64"

        strTemp &= data.txtsHeading1 & "  "
        strTemp &= data.txtsHeading2

        Return strTemp
    End Function

    ''' <summary>
    ''' Draws one vertical line per chainage entry, or a three-segment dogleg where a cranked
    ''' position differs from the true position on the last band. All lines go on the basic linework
    ''' layer.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        'draw vertical lines at each chainage.
        Dim ln1 As clsAutocadLine
        Dim sX As clsAutocadText
        Dim plotDict As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)

        ' The common settings' dictionary is used when present; otherwise the local section
        ' supplies one.
        If Not basicSettings.plotOffsetsSearchSortedDict Is Nothing Then
            plotDict = basicSettings.plotOffsetsSearchSortedDict
        Else
            plotDict = localSettingsSection.plotOffsetsSearchSortedDict()
        End If

        Dim ky As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition)
        ' Entries come in the SortedDictionary's key order, which is string order of the keys.
        ' Each entry is drawn on its own, so order only affects the order lines are added.
        For Each ky In plotDict
            ' Positions more than 0.01 apart count as cranked. Only the last plotted band draws
            ' the dogleg; other bands get a straight line at the cranked position.
            If Math.Abs(ky.Value.crankedScalePosition - ky.Value.originalScaledPosition) > 0.01 And lastPlotted Then
                ' The dogleg bends between two heights above the band top. With top 100 and
                ' cranking distances 5 and 10, Yv1 is 105 and Yv2 is 110; if the maximum Y is 108,
                ' Yv2 drops to 108 and Yv1 becomes 100 + 0.5 * 8 = 104.
                Dim Yv1 As Double = topLineY + basicSettingSection.data.txtDCrankingDistance1
                Dim Yv2 As Double = topLineY + basicSettingSection.data.txtdCrankingDistance2
                If Yv2 > ky.Value.maximumScaledYValue Then
                    Yv2 = ky.Value.maximumScaledYValue
                    Yv1 = topLineY + (0.5 * (Yv2 - topLineY))
                End If
                ' First segment: upright at the cranked position from the band bottom to Yv1.
                ln1 = New clsAutocadLine
                ln1.x1 = ky.Value.crankedScalePosition
                ln1.x2 = ln1.x1
                ln1.y1 = bottomLineY
                ln1.y2 = Yv1
                ln1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(ln1)
                ' Second segment: slopes from the cranked position at Yv1 across to the true
                ' position at Yv2.
                ln1 = New clsAutocadLine
                ln1.x1 = ky.Value.crankedScalePosition
                ln1.y1 = Yv1
                ln1.x2 = ky.Value.originalScaledPosition
                ln1.y2 = Yv2
                ln1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(ln1)
                ' Third segment: upright at the true position from Yv2 up to the chainage's
                ' maximum Y.
                ln1 = New clsAutocadLine
                ln1.x1 = ky.Value.originalScaledPosition
                ln1.y1 = Yv2
                ln1.x2 = ln1.x1
                ln1.y2 = ky.Value.maximumScaledYValue
                ln1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(ln1)
            Else
                ' Straight line at the cranked position, which equals the true position within
                ' 0.01 or lies on a band that is not last.
                ln1 = New clsAutocadLine
                ln1.x1 = ky.Value.crankedScalePosition
                ln1.x2 = ln1.x1
                ln1.y1 = bottomLineY

                ' The last band's lines reach the profile's maximum Y at that chainage; other
                ' bands stop at their own top line.
                If lastPlotted Then
                    ln1.y2 = ky.Value.maximumScaledYValue
                Else
                    ln1.y2 = topLineY
                End If
                ln1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(ln1)
            End If
        Next

    End Sub

    'combine profile side and basic option into profileside object
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        ' With bands omitted, nothing is drawn: no headings and no horizontal frame.
        If plottedInBands = False Then Exit Sub
        ' Collects everything drawHeadingAndFrame needs so it can draw into this item's own
        ' plotobjects.
        Dim phead As New clsProfilePlotHeadingValues
        With phead
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ' Both the maximum X value and the right offset come from the common settings' maximum
            ' plotted X, so the frame reaches the plot's right end.
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer

            .rightXOffset = basicSettings.maximumXValuePlotted
            ' Only band location 2 sets topSection; any other value leaves the bundle's default.
            If bandLocation = 2 Then .topSection = True
        End With
        ' The bundle is drawn with the global top settings.
        drawHeadingAndFrame(phead, Nothing, 1, 1, globalSettingsSection.topsettings)

    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
    End Sub

    ''' <summary>
    ''' Set directly here, but computeRowPositions overwrites it from the bottom line and band
    ''' height.
    ''' </summary>
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(ByVal Value As Double)
            topLineY = Value
        End Set
    End Property



    ''' <summary>
    ''' The caller sets the bottom line; computeRowPositions then derives the top from it.
    ''' </summary>
    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(ByVal Value As Double)
            bottomLineY = Value
        End Set
    End Property


    Sub setUpData() Implements IMultiPlotting.setUpData
    End Sub
    ''' <summary>
    ''' Fills the settings with defaults: text 2.5 high with 3 decimals, heading 3.5 high, layer "0"
    ''' and style "Standard". formatting is passed only to the local section.
    ''' </summary>
    Public Sub New(ByVal formatting As String)
        data = New clsraw64Data

        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0
            .txtsHeading1 = "Option 64"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5


        End With
        headingCLearance = profilePlotHeadingClearance

        plotobjects = New clsMyObjectCollection
        ' Both update flags are switched on for this item's collection.
        plotobjects.updateLines = True
        plotobjects.updateText = True
        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1

        localSettingsSection = New clsXsectLocal2(formatting)

    End Sub

    'watch for alignments080
    Public Function addAlignmentToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList
    End Function
    'watch for layers080
    Public Function addLayerToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList
    End Function
    'watch for surfaces080
    Public Function addSUrfaceToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList
    End Function
    'watch for alignments080
    Public Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function
    'watch for layers080
    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function
    'watch for surfaces080
    Public Function surfaceUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function
    ''' <summary>
    ''' Returns False and leaves all four ByRef values untouched, so this item reports no extents;
    ''' the same holds for the scaled version below.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        returnMaxMinVals = False
    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        returnMaxMinValsScaled = False
    End Function

    ''' <summary>
    ''' Must be called before any plotting method, since basicSettings is read there without a
    ''' Nothing check.
    ''' </summary>
    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        Me.basicSettings = commonSettings
    End Sub
    Public Property drawingID() As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(ByVal Value As Integer)
            data.txtIDrawingID = Value
        End Set
    End Property

    ''' <summary>
    ''' Omitted bands give 0; otherwise an own row height of 0.0001 or more wins over the default.
    ''' Row height 0 with default 10 gives 10, and row height 6 gives 6.
    ''' </summary>
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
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
    ''' Each non-blank heading with a height above 0.001 is measured in the heading style, and the
    ''' wider one is kept. A skipped heading counts as width 0, so two blank headings give 0. ht1 is
    ''' shared and its value is not used.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        'for normal profiles works out the width of the text.
        Dim wd1, wd2, ht1 As Double
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
        Else
            If Not Trim(data.txtsHeading1) = "" And data.txtDHeadingHeight > 0.001 Then
                Call clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, wd1, ht1)
            End If
            If Not Trim(data.txtsHeading2) = "" And data.txtDHeadingHeight > 0.001 Then
                Call clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, wd2, ht1)
            End If
            headingWidth = Math.Max(wd1, wd2)
        End If
    End Sub

    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(ByVal Value As Double)
            headingWidth = Value
        End Set
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS
    End Sub
    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(ByVal Value As Double)
            _bandHeight = Value
        End Set
    End Property
    ''' <summary>
    ''' Bands under 0.002 collapse to zero height. Bottom 50 with band 12 gives top 62; band 0.001
    ''' gives top 50.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then 'allow for small rounding errors.
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If

    End Sub
    ''' <summary>
    ''' Hands the incoming position straight back, so this item takes up no space in that sequence.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        computeVCGradeAndLengPositions = lastPosition
    End Function
    Public Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(value As Boolean)
            _firstPlotted = value
        End Set
    End Property
    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(value As Boolean)
            _lastPlotted = value
        End Set
    End Property
    ''' <summary>
    ''' The check is case-insensitive, and only "1" counts as omitted.
    ''' </summary>
    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If basicSettingSection.data.chkOmitBands = "1" Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub maximumYatChainagePositions(ByVal chainage As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions
    End Sub
    ''' <summary>
    ''' The translation is the sum of corner offset, page offset and the given offset. With usage
    ''' "X" or "P" (any case, under Option Compare Text), the local sheet's left origin is added
    ''' too. For example, corner 10, page 200, offset 5 and sheet left 3 give xTrans 218.
    ''' </summary>
    Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawTitleBlock As Boolean,
                       cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

        With cornerAdjust
            If _CurrentUsage = "X" Or _CurrentUsage = "P" Then 'physical base and level plotting
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettingsSection.sheetforxy.xleft
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettingsSection.sheetforxy.yleft
            Else
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
            End If

        End With


        ' Extended data built from the driveway ID and this item's drawing ID is attached to the
        ' collection before it joins the plotting list.
        Dim stru As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = stru.makeString
        plotting.Add(plotobjects)
    End Sub
    ''' <summary>
    ''' Always reads 0, and any value assigned is ignored.
    ''' </summary>
    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0
        End Get
        Set(ByVal Value As Double)
        End Set
    End Property
    Public Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand
    End Sub
    Public Sub plotTopBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand
    End Sub
    ''' <summary>
    ''' The band's text height is reported as the data text height.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight

        Return data.txtDTextHeight
    End Function
    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub
    Public Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub
    ''' <summary>
    ''' Swaps in the caller's section, global, local and basic settings, replacing the constructor's
    ''' instances.
    ''' </summary>
    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettingsSection = xsectGlobals
        localSettingsSection = xsectlocal
        basicSettingSection = formBasics
    End Sub
    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage
        'Indicates whether  editing[N]
        'creating physical data[X] or just plotting 
        'the plot item [P] 
        Get
            Return _CurrentUsage
        End Get
        Set(ByVal Value As String)
            _CurrentUsage = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing, so callers collecting layers must allow for a missing list.
    ''' </summary>
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers
        'This is used to pass back a list of layers where plotted items are being stored.
        'it is used in a crude bit of error checking for xrefs and layer equivalents.
        'It is used on an item by item basis and populates a large lisy of layer 
        'names.
        returnLayers = Nothing
    End Function
    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        'used to record the date and time of the last edit
        'used to record the last edit for a plot item and to ensure
        ' that all parts of a plotitem are included.
        'This is set on the main form FRMSectionProfile 
        'at the end of modification
        'this can be used to check if an item has been drawn on the page.

        Get
            Return _editDateTime
        End Get
        Set(ByVal Value As String)
            _editDateTime = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads bandHeight, so it belongs after setdefaultbandheight. Three styles are built: text
    ''' with the shared above/below offset, line-only with zero text sizes and empty names, and
    ''' leftTextStyle through addPlotSettingsRight. Both text and line-only styles use the text
    ''' layer as their last argument.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        'each plot item places labels and lines.  All items are repeated the same distance apart irrexpective of firstband and last band setting

        textStyle = New clsPlotDrawAllItems

        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1,
                                  bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)

        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer)
        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1,
                                  bandHeight, data.cboTextLayer, data.cboTextStyle)

    End Sub
    ''' <summary>
    ''' Returns False and leaves miny as passed, so this item supplies no datum.
    ''' </summary>
    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum
        returnDatum = False
    End Function
    Public Property bandLocation() As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(ByVal Value As Integer)
            _bandLocation = Value
        End Set
    End Property
    Public Function addXsectData(ByVal thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData
    End Function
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
    ''' Only stored and returned; no method here reads it.
    ''' </summary>
    Public Property drawTopDownLeaders() As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(ByVal value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property
    Public Function isActive() As Integer Implements IMultiPlotting.isActive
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
    Public Sub setUpClone(ByVal dataEntryObject As IMultiPlotting, ByVal parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone
    End Sub
    Public Sub createPlotLists(ByVal globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists
    End Sub
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName
    End Function
End Class

''' <summary>
''' Plain holder with public fields named like those makeString writes and breakString reads. There
''' is no validation, so any string or number is accepted.
''' </summary>
Public Class clsraw65Data

    Public txtsHeading1 As String
    Public txtsHeading2 As String
    Public txtIDrawingID As Integer
    'called drawing order in the form
    Public cboTextLayer As String
    Public cboTextStyle As String
    Public txtDTextHeight As Double
    'optional prefix and suffix to be used for the 1st distance cell only!
    Public txtSTextPrefix As String
    ''' <summary>
    ''' Kept as text, such as "3", rather than as a number.
    ''' </summary>
    Public cboDecimals As String
    Public txtSTextSuffix As String


    'The original height entered by the user. 
    Public txtDRowHeight As Double


    'Heading
    Public cboHeadingLayer As String
    Public cboHeadingStyle As String
    Public txtDHeadingHeight As Double

    ''' <summary>
    ''' No defaults are set here; strings start as Nothing and numbers as 0 until assigned.
    ''' </summary>
    Public Sub New()
    End Sub


End Class

' Defines a plotting band for profile drawings that contributes a heading block, a horizontal
' frame and vertical chainage lines, plus a record class holding the band's settings. Settings
' travel as a pipe-delimited string: makeString writes the identifier followed by thirteen fields,
' and breakString reads them back by position. A host drives the band through IMultiPlotting.
' setCommonSettings and passInSectionClasses supply shared settings, then setdefaultbandheight and
' computeRowPositions fix the band's vertical extent above RowPositionBottom.
' plotVerticalFrameAndText adds lines to plotobjects and plotHeadingsAndHorFrame passes it to the
' shared heading routine; drawTheDataNow then sets the translation and hands the collection to the
' caller's list. Option Compare Text makes this file's string equality tests case-insensitive.
Option Compare Text

Imports torriRia.ACAD
Imports torriRia.objectPlottingFunctions

''' <summary>
''' Band for option 47 of the IMultiPlotting contract; members the band has no use for have empty
''' bodies or return fixed values, so the host can call every interface member uniformly.
''' </summary>
Public Class clsraw47
    Implements IMultiPlotting

    ''' <summary>
    ''' These start as fresh defaults from New and are replaced by the objects passed to
    ''' passInSectionClasses; basicSettingSection supplies chkOmitBands, the cranking distances and
    ''' the text offset.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2

    ''' <summary>
    ''' Width of the wider heading line, measured by computeHeadingTextWidth or set through
    ''' HeadingTextWidthValue; it is 0 when bands are omitted.
    ''' </summary>
    Private headingWidth As Double
    ''' <summary>
    ''' Shared plot settings, Nothing until setCommonSettings runs; plotVerticalFrameAndText and
    ''' plotHeadingsAndHorFrame read it without a check, so that call must come first.
    ''' </summary>
    Dim basicSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Chosen by setdefaultbandheight; computeRowPositions adds it to bottomLineY to place the top
    ''' line.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' Band edges in plot units, exposed as RowPositionBottom and RowPositionTop; the host sets the
    ''' bottom and computeRowPositions derives the top.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Dim datum As Double

    ''' <summary>
    ''' Accumulates this band's geometry; drawTheDataNow gives it a translation and XDATA and
    ''' appends it to the caller's list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection


    ''' <summary>
    ''' clearance between plot and heading frame
    ''' </summary>
    Dim headingCLearance As Double
    ''' <summary>
    ''' Position flags set by the host; lastPlotted decides whether vertical lines run up to the
    ''' profile or stop at the band's top line.
    ''' </summary>
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean
    Public data As clsRaw47Data
    ''' <summary>
    ''' Usage code; drawTheDataNow adds the sheet corner only when it is X or P.
    ''' </summary>
    Dim _CurrentUsage As String
    Public section As clsSection2
    Dim _editDateTime As String
    ''' <summary>
    ''' Built by createDefaultLabelStyles from the text settings and the current band height.
    ''' </summary>
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems

    ''' <summary>
    ''' A value of 2 makes plotHeadingsAndHorFrame flag the heading as a top section.
    ''' </summary>
    Private _bandLocation As Integer

    Private _drawDownTopLeaders As Boolean


    ''' <summary>
    ''' Writes FID then each field with a pipe after it, so index 0 holds the FID, indices 1 to 13
    ''' the fields in this order, and a trailing empty element follows the last pipe; breakString
    ''' relies on these positions, so new fields must be appended at the end in both methods.
    ''' </summary>
    Function makeString() As String Implements IMultiPlotting.makeString
        Dim txt As String
        txt = FID & "|"
        txt = txt & data.txtsHeading1 & "|"
        txt = txt & data.txtsHeading2 & "|"
        txt = txt & data.txtIDrawingID & "|"
        txt = txt & data.cboTextLayer & "|"
        txt = txt & data.cboTextStyle & "|"
        txt = txt & data.txtDTextHeight & "|"
        txt = txt & data.txtSTextPrefix & "|"
        txt = txt & data.cboDecimals & "|"
        txt = txt & data.txtSTextSuffix & "|"
        txt = txt & data.txtDRowHeight & "|"

        txt = txt & data.cboHeadingLayer & "|"
        txt = txt & data.cboHeadingStyle & "|"
        txt = txt & data.txtDHeadingHeight & "|"
        makeString = txt

    End Function
    ''' <summary>
    ''' Reads fields by position and skips index 0, the FID. On Error Resume Next means a missing
    ''' index or a value that fails conversion leaves that field as it was and moves on, so a record
    ''' with fewer fields keeps the defaults for the rest; a string with no pipe changes nothing.
    ''' </summary>
    Sub breakString(param As String) Implements IMultiPlotting.breakString
        Dim temp() As String
        temp = Split(param, "|")

        On Error Resume Next
        data.txtsHeading1 = temp(1)

        data.txtsHeading2 = temp(2)

        ' Val turns non-numeric text into 0 instead of raising an error.
        data.txtIDrawingID = Val(temp(3))


        data.cboTextLayer = temp(4)

        data.cboTextStyle = temp(5)

        data.txtDTextHeight = temp(6)


        data.txtSTextPrefix = temp(7)

        data.cboDecimals = temp(8)

        data.txtSTextSuffix = temp(9)

        data.txtDRowHeight = temp(10)

        data.cboHeadingLayer = temp(11)

        data.cboHeadingStyle = temp(12)

        data.txtDHeadingHeight = temp(13)
    End Sub
    ''' <summary>
    ''' Fixed identifier written first by makeString; breakString does not compare it.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString47"
        End Get
    End Property
    ''' <summary>
    ''' List label: heading 1 is appended straight after the number with no space, then two spaces
    ''' and heading 2; headings "A" and "B" give "Option 47A  B".
    ''' </summary>
    Function makeFormString() As String Implements IMultiPlotting.makeFormString

        Dim txt As String

        txt = "Option " & (47)
        txt = txt & data.txtsHeading1 & "  "
        txt = txt & data.txtsHeading2

        Return txt

    End Function
    ''' <summary>
    ''' Draws one vertical line per chainage position; where cranking has moved a position sideways
    ''' and this is the last band, the line becomes a dog-leg running from the cranked position in
    ''' the band up to the true position at the profile.
    ''' </summary>
    Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim plotHorLine As clsAutocadLine

        Dim sTemp As clsAutocadText
        Dim splist As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        ' Uses the shared chainage positions when the common settings have them, otherwise the
        ' section's local list.
        If basicSettings.plotOffsetsSearchSortedDict Is Nothing Then
            splist = localSettingsSection.plotOffsetsSearchSortedDict
        Else
            splist = basicSettings.plotOffsetsSearchSortedDict
        End If

        For Each kvp As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In splist

            ' A shift over 0.01 plot units counts as cranked; And evaluates both sides, which is
            ' harmless here because both are plain values.
            If Math.Abs(kvp.Value.crankedScalePosition - kvp.Value.originalScaledPosition) > 0.01 And lastPlotted Then

                ' The bend points sit at fixed distances above the band's top line, taken from the
                ' cranking settings.
                Dim middleYValue As Double = topLineY + basicSettingSection.data.txtDCrankingDistance1
                Dim ninetypercentofHeight As Double = topLineY + basicSettingSection.data.txtdCrankingDistance2

                ' If the upper bend would rise past the profile, it is clamped to the profile and
                ' the lower bend moves halfway; topLineY 100, distance 10 and profile 106 give an
                ' upper bend at 106 and a lower bend at 103.
                If ninetypercentofHeight > kvp.Value.maximumScaledYValue Then
                    ninetypercentofHeight = (kvp.Value.maximumScaledYValue)
                    middleYValue = (topLineY + 0.5 * (ninetypercentofHeight - topLineY))
                End If

                ' First leg: vertical at the cranked position from the band bottom to the lower
                ' bend.
                plotHorLine = New clsAutocadLine
                With plotHorLine
                    .x1 = (kvp.Value.crankedScalePosition)
                    .x2 = .x1
                    .y1 = (bottomLineY)
                    .y2 = (middleYValue)
                    .lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                End With
                plotobjects.linesADD(plotHorLine)

                ' Second leg: slanted from the cranked position at the lower bend to the true
                ' position at the upper bend.
                plotHorLine = New clsAutocadLine
                With plotHorLine
                    .x1 = (kvp.Value.crankedScalePosition)
                    .y1 = (middleYValue)
                    .x2 = (kvp.Value.originalScaledPosition)
                    .y2 = (ninetypercentofHeight)
                    .lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                End With
                plotobjects.linesADD(plotHorLine)
                ' Third leg: vertical at the true position from the upper bend up to the profile.
                plotHorLine = New clsAutocadLine
                With plotHorLine
                    .x1 = (kvp.Value.originalScaledPosition)
                    .y1 = (ninetypercentofHeight)
                    .x2 = (kvp.Value.originalScaledPosition)
                    .y2 = (kvp.Value.maximumScaledYValue)
                    .lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                End With
                plotobjects.linesADD(plotHorLine)

            Else

                ' Uncranked, or not the last band: one straight line, reaching the profile only
                ' for the last band and otherwise stopping at the top line.
                plotHorLine = New clsAutocadLine
                With plotHorLine
                    .x1 = (kvp.Value.crankedScalePosition)
                    .x2 = .x1
                    .y1 = (bottomLineY)
                    If lastPlotted Then
                        .y2 = (kvp.Value.maximumScaledYValue)
                    Else
                        .y2 = topLineY
                    End If

                    .lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                End With
                plotobjects.linesADD(plotHorLine)

            End If


        Next

    End Sub
    ''' <summary>
    ''' Does nothing when bands are omitted; otherwise packs heading text, frame extents and layers
    ''' into one value object for the shared drawing routine.
    ''' </summary>
    Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        If plottedInBands = False Then Exit Sub
        Dim values As New clsProfilePlotHeadingValues
        With values
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ._MaxXValue = basicSettings.maximumXValuePlotted

            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2

            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettings.maximumXValuePlotted
            'drawing lines inverted - so top is bottom section
            If bandLocation = 2 Then .topSection = True
        End With
        ' The frame's right edge and the maximum X both come from the common settings'
        ' maximumXValuePlotted.
        modSectionProfileDrawing.drawHeadingAndFrame(values, Nothing, 1, 1, globalSettingsSection.topsettings)
    End Sub
    Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
    End Sub
    ''' <summary>
    ''' Top edge of the band; computeRowPositions overwrites it, so a value set here lasts only
    ''' until that call.
    ''' </summary>
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return (topLineY)
        End Get
        Set(ByVal Value As Double)
            topLineY = Value
        End Set
    End Property
    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return (bottomLineY)
        End Get
        Set(ByVal Value As Double)
            bottomLineY = Value
        End Set
    End Property
    Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub
    ''' <summary>
    ''' Fills data with defaults and creates placeholder settings sections so the object is usable
    ''' before passInSectionClasses supplies the real ones; formatting is passed only to the local
    ''' section.
    ''' </summary>
    Sub New(formatting As String)
        data = New clsRaw47Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0
            .txtsHeading1 = "Option 47"
            .txtsHeading2 = ""

            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
        End With


        ' Copied once from the shared clearance value; later changes to that value do not reach
        ' this band.
        headingCLearance = profilePlotHeadingClearance


        plotobjects = New clsMyObjectCollection
        ' Both update flags are switched on here so the collection's lines and text are marked for
        ' update.
        plotobjects.updateLines = True
        plotobjects.updateText = True

        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1
        localSettingsSection = New clsXsectLocal2(formatting)

    End Sub
    ''' <summary>
    ''' Functions with empty bodies return their type's default: False here, 0 for the Integer
    ''' members, Nothing for lists and strings.
    ''' </summary>
    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function
    Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function
    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function
    ''' <summary>
    ''' This band declares no alignment, layer or surface dependency, so these checks return False.
    ''' </summary>
    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed
        Return False
    End Function
    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed
        Return False
    End Function
    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed
        Return False
    End Function
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False
    End Function
    ''' <summary>
    ''' Keeps a reference to the shared settings read by the plot methods.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub
    ''' <summary>
    ''' Stored in data so it round-trips through makeString and is written into the XDATA in
    ''' drawTheDataNow.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(ByVal Value As Integer)

            data.txtIDrawingID = Value
        End Set
    End Property
    ''' <summary>
    ''' Omitted bands get height 0; otherwise a row height below 0.0001 falls back to the passed
    ''' default. Row height 0 with default 8 gives 8; row height 12 gives 12 whatever the default.
    ''' </summary>
    Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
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
    ''' Measures each heading line in the heading style and height and keeps the wider; a blank line
    ''' or a height of 0.001 or less is skipped and counts as width 0.
    ''' </summary>
    Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim width1 As Double
        Dim width2 As Double
        Dim dummy As Double

        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
        Else


            If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, width1, dummy)
            End If
            If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, width2, dummy)
            End If
            ' Both widths start at 0, so with both lines skipped headingWidth is 0.
            headingWidth = Math.Max(width1, width2)
        End If

    End Sub
    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(ByVal Value As Double)
            headingWidth = Value
        End Set
    End Property
    Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS


    End Sub
    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            bandHeight = _bandHeight
        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property
    ''' <summary>
    ''' Needs bottomLineY and _bandHeight set first; a height under 0.002 collapses the band so top
    ''' equals bottom, and bottom 50 with height 8 gives top 58.
    ''' </summary>
    Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If

    End Sub
    ''' <summary>
    ''' Returns the position unchanged, so this band takes no extra space in that stacking.
    ''' </summary>
    Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions

        Return lastPosition          'doesn't use up as much space here

    End Function
    Public Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(ByVal Value As Boolean)
            _firstPlotted = Value

        End Set
    End Property
    Public Property lastPlotted As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(ByVal Value As Boolean)
            _lastPlotted = Value
        End Set
    End Property
    ''' <summary>
    ''' Mirrors chkOmitBands: "1" means no band is drawn and headings are skipped.
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If basicSettingSection.data.chkOmitBands = "1" Then
                Return False
            Else
                Return True

            End If
        End Get
    End Property
    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets


    End Sub
    Public Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions


    End Sub
    ''' <summary>
    ''' Translation is corner offset plus page offset plus the caller's offset, so corner 10, page
    ''' 100 and offset 5 give 115; for usage X or P the sheet's left corner is added as well.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        With cornerAdjust
            If _CurrentUsage = "X" Or _CurrentUsage = "P" Then
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettingsSection.sheetforxy.xleft
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettingsSection.sheetforxy.yleft
            Else
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
            End If
        End With
        ' Tags the collection with the driveway and this band's drawing ID before handing it to
        ' the caller.
        Dim X As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = X.makeString
        plotting.Add(plotobjects)
    End Sub
    ''' <summary>
    ''' Always reports 0 and discards any value set.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0
        End Get
        Set(ByVal value As Double)

        End Set
    End Property
    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub
    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub
    ''' <summary>
    ''' Vertical text in the band uses the ordinary text height.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return (data.txtDTextHeight)

    End Function
    Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine


    End Sub
    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets


    End Sub
    Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub
    Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection


    End Sub
    ''' <summary>
    ''' Replaces the placeholder settings from New with the host's objects and keeps the section
    ''' reference.
    ''' </summary>
    Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettingsSection = xsectGlobals
        localSettingsSection = xsectlocal
        basicSettingSection = formBasics

    End Sub
    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(ByVal Value As String)
            _CurrentUsage = Value
        End Set
    End Property
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function
    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(ByVal value As String)
            _editDateTime = value
        End Set
    End Property
    ''' <summary>
    ''' Uses bandHeight, so setdefaultbandheight should run first; otherwise the styles get whatever
    ''' height is stored at the time.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        With data
            textStyle.addPlotSettings(.txtDTextHeight,
                                      basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1,
                                      bandHeight, .cboTextLayer, .cboTextStyle, .cboTextLayer)
        End With

        lineOnlyStyle = New clsPlotDrawAllItems
        ' The frame style carries no text height or style, only the layer.
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer) 'cbotextlayer is used for frame layer

        leftTextStyle = New clsPlotDrawAllItems
        With data
            leftTextStyle.addPlotSettingsRight(.txtDTextHeight,
                                      basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1,
                                      bandHeight, .cboTextLayer, .cboTextStyle)
        End With

    End Sub
    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum


    End Function
    ''' <summary>
    ''' Band position code; 2 is the only value this class acts on.
    ''' </summary>
    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(ByVal value As Integer)
            _bandLocation = value

        End Set
    End Property
    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData


    End Function
    ''' <summary>
    ''' These numbered members return 0 and have no effect.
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

    ''' <summary>
    ''' Stored and returned as is; nothing in this class reads it.
    ''' </summary>
    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property

    ''' <summary>
    ''' Returns 0.
    ''' </summary>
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

    ''' <summary>
    ''' Cloning, plot list creation and list naming do nothing for this band.
    ''' </summary>
    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function

End Class

''' <summary>
''' Holds the same fields that makeString writes and breakString reads, with matching names and
''' types: strings for text, layers and styles, Integer for the drawing ID, Double for heights.
''' </summary>
Public Class clsraw48Data
    Public txtsHeading1 As String
    Public txtsHeading2 As String
    Public txtIDrawingID As Integer


    Public cboTextLayer As String
    Public cboTextStyle As String

    Public txtDTextHeight As Double

    Public txtSTextPrefix As String


    Public cboDecimals As String

    Public txtSTextSuffix As String
    ''' <summary>
    ''' A value below 0.0001 means use the host's default band height.
    ''' </summary>
    Public txtDRowHeight As Double


    Public cboHeadingLayer As String
    Public cboHeadingStyle As String
    Public txtDHeadingHeight As Double

End Class

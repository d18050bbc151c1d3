' Defines one band of a profile or section plot. It holds its settings in a data object and saves
' them to and loads them from a pipe-delimited string. It works out its own height and top and
' bottom lines, then adds frame lines and headings to one shared object collection. That
' collection goes to the caller with translation offsets. The caller must first supply the common
' settings and the bottom line, then call setdefaultbandheight and computeRowPositions, and only
' then call the plotting methods. Option Compare Text makes the string tests on usage codes and
' the omit-bands flag case-insensitive.
Option Compare Text

Public Class clsraw79
Implements IMultiPlotting

    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2
    ''' <summary>
    ''' Widest heading line width, set by computeHeadingTextWidth or HeadingTextWidthValue, and
    ''' passed on to the heading and frame drawing; 0 when bands are omitted.
    ''' </summary>
    Private headingWidth As Double
    Private basicSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Band height in drawing units, chosen by setdefaultbandheight; 0 when bands are omitted,
    ''' which makes computeRowPositions put the top line on the bottom line.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double

    ''' <summary>
    ''' Bottom and top Y of this band; bottom is set by the caller through RowPositionBottom, top is
    ''' derived from it in computeRowPositions.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double

    Private datum As Double

    ''' <summary>
    ''' Accumulates every line this band draws; drawTheDataNow hands this same instance to the
    ''' caller's list, so anything added later still appears there.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection

    ''' <summary>
    ''' Gap between heading text and frame, fixed in the constructor and passed through to the
    ''' heading drawing.
    ''' </summary>
    Private headingCLearance As Double

    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean

    Public data As clsraw79Data

    ''' <summary>
    ''' Usage code checked in drawTheDataNow: "X" or "P" adds the local sheet's origin to the
    ''' translation.
    ''' </summary>
    Private _CurrentUsage As String
    Public section As clsSection2

    Private _editDateTime As String

    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems

    Public leftTextStyle As clsPlotDrawAllItems

    ''' <summary>
    ''' Position of the band in the stack; only the value 2 is acted on here, marking the heading as
    ''' a top section.
    ''' </summary>
    Private _bandLocation As Integer
    ''' <summary>
    ''' Serialises the settings in a fixed order, with FID as element 0, so breakString reads the
    ''' same order from index 1; for example, headings "A" and "B" start the string as
    ''' "profileBasicIDString79|A|B|". The trailing "|" leaves an empty last element after a split.
    ''' </summary>
    Function makeString() As String Implements IMultiPlotting.makeString
        Dim ss As String = FID & "|"

        ss += data.txtsHeading1 & "|"
        ss += data.txtsHeading2 & "|"
        ss += data.txtIDrawingID & "|"

        ss += data.cboTextLayer & "|"
        ss += data.cboTextStyle & "|"
        ss += data.txtDTextHeight & "|"
        ss += data.txtSTextPrefix & "|"
        ss += data.cboDecimals & "|"
        ss += data.txtSTextSuffix & "|"

        ss += data.txtDRowHeight & "|"

        ss += data.cboHeadingLayer & "|"
        ss += data.cboHeadingStyle & "|"
        ss += data.txtDHeadingHeight & "|"

        Return ss
    End Function

    ''' <summary>
    ''' Reads back the layout written by makeString; element 0 (the FID) is skipped.
    ''' </summary>
    Sub breakString(param As String) Implements IMultiPlotting.breakString
        Dim vb() = Split(param, "|")

        ' With Resume Next, a short string or a value that will not convert raises an error that
        ' is passed over, so that field keeps its previous value and loading goes on with the next
        ' one.
        On Error Resume Next
        data.txtsHeading1 = vb(1)
        data.txtsHeading2 = vb(2)
        ' Val takes the leading number of the text and gives 0 when there is none, so a bad
        ' drawing ID becomes 0 rather than an error.
        data.txtIDrawingID = Val(vb(3))

        data.cboTextLayer = vb(4)
        data.cboTextStyle = vb(5)
        data.txtDTextHeight = vb(6)
        data.txtSTextPrefix = vb(7)
        data.cboDecimals = vb(8)
        data.txtSTextSuffix = vb(9)

        data.txtDRowHeight = vb(10)

        data.cboHeadingLayer = vb(11)
        data.cboHeadingStyle = vb(12)
        data.txtDHeadingHeight = vb(13)

    End Sub

    ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            ' Fixed record tag that starts each string from makeString.
            FID = "profileBasicIDString79"
        End Get
    End Property

    ''' <summary>
    ''' Builds the list label; the heading follows "Option 79" with no separator, so headings "Kerb"
    ''' and "Left" give "Option 79Kerb  Left".
    ''' </summary>
    Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim ss As String = "Option 79"

        ss = ss & data.txtsHeading1 & "  "
        ss = ss & data.txtsHeading2

        Return ss
    End Function

    ''' <summary>
    ''' Draws one vertical tick per chainage position into plotobjects. It uses the common settings'
    ''' dictionary when there is one and otherwise the local section's. Entries come in the sorted
    ''' order of their string keys.
    ''' </summary>
    Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim pt1 As clsAutocadLine
        Dim valueText As clsAutocadText

        Dim workdict As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        If Not basicSettings.plotOffsetsSearchSortedDict Is Nothing Then
            workdict = basicSettings.plotOffsetsSearchSortedDict
        Else
            workdict = localSettingsSection.plotOffsetsSearchSortedDict
        End If

        For Each valuePoint As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In workdict
            'crank it provided the crank back is above the top line no more that the offset to the original alignment level

            If Math.Abs(valuePoint.Value.crankedScalePosition - valuePoint.Value.originalScaledPosition) > 0.01 And lastPlotted Then
                Dim top1 As Double = Me.topLineY + basicSettingSection.data.txtDCrankingDistance1
                Dim top2 As Double = Me.topLineY + basicSettingSection.data.txtdCrankingDistance2
                If top2 > valuePoint.Value.maximumScaledYValue Then
                    top2 = valuePoint.Value.maximumScaledYValue
                    top1 = Me.topLineY + 0.5 * (top2 - Me.topLineY)
                End If

                ' First leg: vertical at the cranked X from the band bottom to the lower bend.
                pt1 = New clsAutocadLine
                pt1.x1 = valuePoint.Value.crankedScalePosition
                pt1.x2 = pt1.x1
                pt1.y1 = bottomLineY
                pt1.y2 = top1
                pt1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                Me.plotobjects.linesADD(pt1)

                ' Second leg: diagonal from the cranked X at the lower bend to the true X at the
                ' upper bend.
                pt1 = New clsAutocadLine
                pt1.x1 = valuePoint.Value.crankedScalePosition
                pt1.y1 = top1
                pt1.x2 = valuePoint.Value.originalScaledPosition
                pt1.y2 = top2
                pt1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                Me.plotobjects.linesADD(pt1)

                ' Third leg: vertical at the true X from the upper bend up to the profile's
                ' highest point.
                pt1 = New clsAutocadLine
                pt1.x1 = valuePoint.Value.originalScaledPosition
                pt1.y1 = top2
                pt1.x2 = valuePoint.Value.originalScaledPosition
                pt1.y2 = valuePoint.Value.maximumScaledYValue
                pt1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                Me.plotobjects.linesADD(pt1)
            Else
                pt1 = New clsAutocadLine
                pt1.x1 = valuePoint.Value.crankedScalePosition
                pt1.x2 = pt1.x1
                pt1.y1 = bottomLineY
                ' Only the last plotted band carries the tick up to the profile's maximum Y; other
                ' bands stop at their own top line.
                If lastPlotted Then
                    pt1.y2 = valuePoint.Value.maximumScaledYValue
                Else
                    pt1.y2 = topLineY
                End If

                pt1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                Me.plotobjects.linesADD(pt1)
            End If

        Next
    End Sub

    ''' <summary>
    ''' Does nothing when bands are omitted. Otherwise it copies the band's geometry, heading text
    ''' and layers into a heading value object and passes it to the shared drawHeadingAndFrame
    ''' routine with the global top settings. The lines drawn go into this band's plotobjects.
    ''' </summary>
    Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

        If Not plottedInBands Then Exit Sub

        Dim ghinfo As New clsProfilePlotHeadingValues
        With ghinfo
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            ' plotting text

            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle

            ' horizontal lines plotting

            .bottomLineY = bottomLineY
            .topLineY = topLineY


            .plotobjects = Me.plotobjects

            ' The right edge of the frame is the largest X plotted across the whole profile, taken
            ' from the common settings.
            ._MaxXValue = basicSettings.maximumXValuePlotted

            ._lastPlotted = _lastPlotted


            .txtSHeadingLine1 = Me.data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = Me.basicSettings.basicClass.data.cboBasicLineWorkLayer
            ' heading and frame
            .rightXOffset = basicSettings.maximumXValuePlotted

            ' Band location 2 sets topSection on the heading values; other locations leave it at
            ' its default.
            If bandLocation = 2 Then

                .topSection = True

            End If
        End With


        'NOv 2021 - changed to standard method of plotting
        drawHeadingAndFrame(ghinfo, Nothing, 1, 1, globalSettingsSection.topsettings)

    End Sub

    Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine


    End Sub
    ''' <summary>
    ''' Top Y of the band; normally derived by computeRowPositions rather than set directly.
    ''' </summary>
    Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(value As Double)
            topLineY = value
        End Set
    End Property
    ''' <summary>
    ''' The caller sets the bottom Y before computeRowPositions, which derives the top from it.
    ''' </summary>
    Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(value As Double)
            bottomLineY = value
        End Set
    End Property
    Sub setUpData() Implements IMultiPlotting.setUpData
    End Sub

    ''' <summary>
    ''' Fills the settings with defaults and creates placeholder settings objects, which
    ''' passInSectionClasses later replaces. The formatting text is passed only to the local section
    ''' settings.
    ''' </summary>
    Sub New(formatting As String)
        data = New clsraw79Data
        With data

            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = 3
            .txtSTextSuffix = ""
            ' A row height of 0 means use the default band height passed to setdefaultbandheight.
            .txtDRowHeight = 0

            .txtsHeading1 = "Option 79"

            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"

            .txtDHeadingHeight = 3.5

        End With
        headingCLearance = profilePlotHeadingClearance


        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True

        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1
        localSettingsSection = New clsXsectLocal2(formatting)

    End Sub
    Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList
    End Function

    Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList


    End Function

    Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function

    Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function

    Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function

    Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function
    ''' <summary>
    ''' Returns False and leaves the ByRef extents unchanged, so this band adds nothing to the
    ''' plot's extents.
    ''' </summary>
    Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function
    Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False
    End Function
    ''' <summary>
    ''' Must be called before plotVerticalFrameAndText or plotHeadingsAndHorFrame, both of which
    ''' read these common settings.
    ''' </summary>
    Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub
    Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property

    ''' <summary>
    ''' Picks the band height. It is 0 when bands are omitted. Otherwise it is the band's own row
    ''' height if that is 0.0001 or more, else the caller's default. With a default of 8, a row
    ''' height of 0 gives 8 and a row height of 12 gives 12.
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
    ''' Sets headingWidth to the wider of the two heading lines as measured by clsACW.textSize. A
    ''' blank line, or a heading height of 0.001 or less, is not measured and counts as 0 because
    ''' the locals start at 0. The walk value is not used afterwards.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim mminternalWidth As Double
        Dim minternalwidth As Double
        Dim walk As Double
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
        Else

            If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then

                clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, minternalwidth, walk)
            End If
            If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, mminternalWidth, walk)
            End If
            headingWidth = Math.Max(minternalwidth, mminternalWidth)
        End If
    End Sub

    Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth


        End Get
        Set(value As Double)
            headingWidth = value
        End Set
    End Property
    Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub
    Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight

        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property
    ''' <summary>
    ''' Puts the top line one band height above the bottom line. A height below 0.002 collapses the
    ''' band, so top equals bottom. For example, bottom 50 with height 8 gives top 58.
    ''' </summary>
    Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions


        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub
    Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition
    End Function
    Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(value As Boolean)
            _firstPlotted = value
        End Set
    End Property
    Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(value As Boolean)
            _lastPlotted = value
        End Set
    End Property
    ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get

            If basicSettingSection.data.chkOmitBands = "1" Then
                Return False
            Else
                Return True
            End If

        End Get
    End Property

    Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets


    End Sub

    Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub
    ''' <summary>
    ''' Sets the collection's translation to the sum of the corner and page offsets and the given
    ''' offsets. For usage "X" or "P" it also adds the local sheet's left origin. It then tags the
    ''' collection with extended data built from the driveway and drawing IDs and adds it to the
    ''' caller's list.
    ''' </summary>
    Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        If _CurrentUsage = "X" Or _CurrentUsage = "P" Then
            plotobjects.xTrans = cornerAdjust.xCornerOffset + cornerAdjust.xPageOffset + xoffset + localSettingsSection.sheetforxy.xleft
            plotobjects.yTrans = cornerAdjust.yCornerOffset + cornerAdjust.yPageOffset + yoffset + localSettingsSection.sheetforxy.yleft
        Else
            plotobjects.xTrans = cornerAdjust.xCornerOffset + cornerAdjust.xPageOffset + xoffset
            plotobjects.yTrans = cornerAdjust.yCornerOffset + cornerAdjust.yPageOffset + yoffset
        End If

        Dim xd As New clsDriveXDATA(drivewayID, data.txtIDrawingID)

        plotobjects.setOutXData = xd.makeString

        plotting.Add(plotobjects)

    End Sub
    Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
        Get

        End Get
        Set(value As Double)

        End Set
    End Property
    Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub
    Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub
    ''' <summary>
    ''' Height used for this band's vertical text.
    ''' </summary>
    Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return data.txtDTextHeight

    End Function
    Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub
    Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub
    Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub
    Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub
    ''' <summary>
    ''' Replaces the settings objects created in the constructor with the caller's shared ones; the
    ''' section list argument is not kept.
    ''' </summary>
    Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettingsSection = xsectGlobals
        localSettingsSection = xsectlocal
        basicSettingSection = formBasics
    End Sub
    Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(value As String)
            _CurrentUsage = value
        End Set
    End Property
    Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers
    End Function
    Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property
    ''' <summary>
    ''' Builds three label styles from the current bandHeight, so setdefaultbandheight should run
    ''' first or the height passed is 0. The text style and right-aligned style use the band's text
    ''' layer, style and height. The line-only style has zero text sizes and empty style names.
    ''' </summary>
    Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems

        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)

        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer)

        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle)


    End Sub
    Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum
    End Function
    ''' <summary>
    ''' Read by plotHeadingsAndHorFrame, where 2 marks a top section.
    ''' </summary>
    Property bandLocation() As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Integer)
            _bandLocation = value
        End Set
    End Property
    Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData
    End Function
    Function imultiFunction11() As Integer Implements IMultiPlotting.imultiFunction11
    End Function
    Function imultiFunction12() As Integer Implements IMultiPlotting.imultiFunction12
    End Function
    Function imultiFunction13() As Integer Implements IMultiPlotting.imultiFunction13
    End Function
    Function imultiFunction14() As Integer Implements IMultiPlotting.imultiFunction14
    End Function
    Function imultiFunction15() As Integer Implements IMultiPlotting.imultiFunction15
    End Function
    Function imultiFunction16() As Integer Implements IMultiPlotting.imultiFunction16
    End Function
    Function imultiFunction17() As Integer Implements IMultiPlotting.imultiFunction17
    End Function
    Function imultiFunction18() As Integer Implements IMultiPlotting.imultiFunction18
    End Function
    Function imultiFunction19() As Integer Implements IMultiPlotting.imultiFunction19
    End Function
    ''' <summary>
    ''' Stored and returned only; no code here reads it otherwise.
    ''' </summary>
    Private _drawDownTopLeaders As Boolean
    Property drawTopDownLeaders() As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property
    Function isActive() As Integer Implements IMultiPlotting.isActive
    End Function
    Function imultiFunction3() As Integer Implements IMultiPlotting.imultiFunction3
    End Function
    Function imultiFunction4() As Integer Implements IMultiPlotting.imultiFunction4
    End Function
    Function imultiFunction5() As Integer Implements IMultiPlotting.imultiFunction5
    End Function
    Function imultiFunction6() As Integer Implements IMultiPlotting.imultiFunction6
    End Function
    Function imultiFunction7() As Integer Implements IMultiPlotting.imultiFunction7
    End Function
    Function imultiFunction8() As Integer Implements IMultiPlotting.imultiFunction8
    End Function
    Function imultiFunction9() As Integer Implements IMultiPlotting.imultiFunction9
    End Function
    Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone
    End Sub
    Sub createPlotLists(Globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub
    Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName
    End Function
End Class

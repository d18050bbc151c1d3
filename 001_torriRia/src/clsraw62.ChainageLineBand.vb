' Draws a vertical chainage-line band for a profile or cross-section plot, implementing
' IMultiPlotting so a host plotter can size it, position it, and have it add lines and headings to
' its own clsMyObjectCollection. Its settings live in data and round-trip through a pipe-delimited
' string via makeString and breakString. The methods share state through fields, so the order of
' calls matters. The common settings must be set before any plot call. The band height and
' bottomLineY must be set before computeRowPositions derives the top. drawTheDataNow comes last,
' setting the collection's translation and handing it to the host. Option Compare Text makes every
' string comparison here case-insensitive.
Option Compare Text
Imports rendaRo

Public Class clsraw62
    Implements IMultiPlotting


    ''' <summary>
    ''' The chkOmitBands value "1" in this section switches the band off: band height, heading width
    ''' and plottedInBands all key off it.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2


    ''' <summary>
    ''' Width reserved for heading text, set by computeHeadingTextWidth or the HeadingTextWidthValue
    ''' setter; it is zero when bands are omitted.
    ''' </summary>
    Dim headingWidth As Double
    ''' <summary>
    ''' Shared plot data, set only through setCommonSettings; the plot methods dereference it
    ''' without a check, so it must be assigned before they run.
    ''' </summary>
    Dim basicSettings As clsFrmProfilePlotCommonData
    Dim _bandHeight As Double
    Dim _datumLevel As Double
    ''' <summary>
    ''' Vertical extent of the band in scaled plot units; the host sets the bottom through
    ''' RowPositionBottom and computeRowPositions derives the top from it.
    ''' </summary>
    Dim bottomLineY As Double
    Dim topLineY As Double
    Dim datum As Double
    ''' <summary>
    ''' Every line this band draws is added here; drawTheDataNow sets its translation and appends it
    ''' to the host's list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Dim headingCLearance As Double
    Dim _firstPlotted As Boolean
    ''' <summary>
    ''' When set, vertical lines run up to each chainage's maximumScaledYValue and cranked labels
    ''' get leaders; otherwise they stop at the band top.
    ''' </summary>
    Dim _lastPlotted As Boolean
    Public data As clsraw62Data

    Private _CurrentUsage As String
    ''' <summary>
    ''' Writes FID followed by the thirteen data fields, each closed by "|". The field order here is
    ''' the order breakString reads back, so a new field must go in at the same position in both.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim result As String = FID & "|"
        With data
            result = result & .txtsHeading1 & "|"
            result = result & .txtsHeading2 & "|"
            result = result & .txtIDrawingID & "|"
            result = result & .cboTextLayer & "|"
            result = result & .cboTextStyle & "|"
            result = result & .txtDTextHeight & "|"

            result = result & .txtSTextPrefix & "|"
            result = result & .cboDecimals & "|"
            result = result & .txtSTextSuffix & "|"
            result = result & .txtDRowHeight & "|"
            result = result & .cboHeadingLayer & "|"
            result = result & .cboHeadingStyle & "|"
            result = result & .txtDHeadingHeight & "|"

        End With
        Return result
    End Function
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        ' Element 0 holds FID and is skipped; the trailing "|" from makeString yields an extra
        ' empty last element that is never read.
        Dim strarr() As String = Split(param, "|", , CompareMethod.Text)
        ' With errors ignored, a string with fewer fields leaves the remaining data values as they
        ' were, and a value that cannot convert to its numeric field is skipped rather than
        ' raising.
        On Error Resume Next
        With data
            .txtsHeading1 = strarr(1)
            .txtsHeading2 = strarr(2)
            ' Val returns 0 for text that does not start with a number, so a bad ID becomes 0
            ' instead of an error.
            .txtIDrawingID = Val(strarr(3))
            .cboTextLayer = strarr(4)
            .cboTextStyle = strarr(5)
            .txtDTextHeight = strarr(6)

            .txtSTextPrefix = strarr(7)
            .cboDecimals = strarr(8)
            .txtSTextSuffix = strarr(9)
            .txtDRowHeight = strarr(10)
            .cboHeadingLayer = strarr(11)
            .cboHeadingStyle = strarr(12)
            .txtDHeadingHeight = strarr(13)


        End With

    End Sub
    ''' <summary>
    ''' Constant tag written as the first field by makeString, marking which option a saved string
    ''' belongs to.
    ''' </summary>
    ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString62"
        End Get

    End Property
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim result As String = "Option 62"
        ' No separator follows "Option 62", so headings "A" and "B" give "Option 62A  B".
        result = result & data.txtsHeading1 & "  "
        result = result & data.txtsHeading2

        Return result
    End Function


    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim cLine As clsAutocadLine
        Dim ctext As clsAutocadText
        Dim thelist As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        ' Offsets from the common settings take priority; the local cross-section settings are
        ' used only when the common dictionary is Nothing.
        If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            thelist = basicSettings.plotOffsetsSearchSortedDict
        Else
            thelist = localSettingsSection.plotOffsetsSearchSortedDict
        End If
        ' Entries are visited in the dictionary's sorted key order, and each yields either one
        ' straight line or a three-segment cranked leader.
        For Each chainage As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In thelist

            ' A label counts as cranked when its shifted position differs from its true scaled
            ' position by more than 0.01. Both operands of And are always evaluated, and cranked
            ' leaders are drawn only for the last plotted band.
            If Math.Abs(chainage.Value.crankedScalePosition - chainage.Value.originalScaledPosition) > 0.01 And _lastPlotted Then 'has the label been cranked?
                Dim crankfirstheight As Double = topLineY + basicSettingSection.data.txtDCrankingDistance1
                Dim crankSecondHeight As Double = topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' The second bend may not rise above the chainage's maximum Y. If it would, it is
                ' clamped there and the first bend moves halfway between topLineY and it. Example:
                ' topLineY 10, distances 2 and 5, maximum 13 gives a second bend at 13 instead of
                ' 15 and a first bend at 11.5 instead of 12.
                If crankSecondHeight > chainage.Value.maximumScaledYValue Then
                    crankSecondHeight = chainage.Value.maximumScaledYValue
                    crankfirstheight = topLineY + 0.5 * (crankSecondHeight - topLineY)
                End If
                'firstly, the vertical line
                cLine = New clsAutocadLine
                ' The leader is a vertical from the band bottom to the first bend at the cranked
                ' x. A sloped segment then runs to the true x at the second bend, and a vertical
                ' continues up to the maximum Y.
                cLine.x1 = chainage.Value.crankedScalePosition
                cLine.x2 = cLine.x1
                cLine.y1 = bottomLineY
                cLine.y2 = crankfirstheight
                cLine.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(cLine)

                cLine = New clsAutocadLine
                cLine.x1 = chainage.Value.crankedScalePosition
                cLine.y1 = crankfirstheight
                cLine.x2 = chainage.Value.originalScaledPosition
                cLine.y2 = crankSecondHeight
                cLine.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(cLine)

                cLine = New clsAutocadLine
                cLine.x1 = chainage.Value.originalScaledPosition
                cLine.y1 = crankSecondHeight
                cLine.x2 = chainage.Value.originalScaledPosition
                cLine.y2 = chainage.Value.maximumScaledYValue
                cLine.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(cLine)

            Else
                ' Uncranked labels, and every label in a band that is not last plotted, get a
                ' single vertical at the cranked position.
                cLine = New clsAutocadLine
                cLine.x1 = chainage.Value.crankedScalePosition
                cLine.x2 = cLine.x1
                cLine.y1 = bottomLineY
                ' Only the last plotted band extends the line up to the chainage maximum; other
                ' bands draw it across their own height only.
                If _lastPlotted Then
                    cLine.y2 = chainage.Value.maximumScaledYValue
                Else
                    cLine.y2 = topLineY
                End If
                cLine.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(cLine)
            End If
        Next
    End Sub
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        ' With bands omitted nothing is drawn, matching the zero width and height set by
        ' computeHeadingTextWidth and setdefaultbandheight.
        If plottedInBands = False Then Exit Sub
        Dim myVales As clsProfilePlotHeadingValues
        myVales = New clsProfilePlotHeadingValues
        ' The heading values object carries this band's geometry, heading text and layers to
        ' drawHeadingAndFrame, and it is given plotobjects so that call's output lands in this
        ' band's collection.
        With myVales
            .headingWidth = headingWidth
            .headingCLearance = Me.headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = Me.bottomLineY
            .topLineY = Me.topLineY
            .plotobjects = plotobjects
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettings.maximumXValuePlotted
            ' Only a bandLocation of 2 marks the band as a top section; any other value leaves
            ' topSection at its default.
            If bandLocation = 2 Then .topSection = True
        End With
        drawHeadingAndFrame(myVales, Nothing, 1, 1, globalSettingsSection.topsettings)
    End Sub
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine


    End Sub
    ''' <summary>
    ''' Normally derived by computeRowPositions; setting it directly bypasses the band height.
    ''' </summary>
    Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(ByVal value As Double)
            topLineY = value
        End Set
    End Property

    Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(ByVal value As Double)
            bottomLineY = value
        End Set
    End Property

    Public Sub setUpData() Implements IMultiPlotting.setUpData


    End Sub
    ''' <summary>
    ''' Sets default text and heading settings and a fresh collection with line and text updates on.
    ''' The three settings sections created here are replaced when passInSectionClasses runs.
    ''' </summary>
    Public Sub New(ByVal formatting As String)
        data = New clsraw62Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0
            .txtsHeading1 = "Option 62"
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


    Public Function addAlignmentToList(list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList


    End Function

    Public Function addLayerToList(list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList


    End Function

    Public Function addSUrfaceToList(list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList


    End Function

    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed


    End Function

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed


    End Function

    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed


    End Function

    ''' <summary>
    ''' Has no body, so it returns False and leaves the four ByRef values as the caller passed them.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals


    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled


    End Function

    ''' <summary>
    ''' Keeps a reference to the host's common data rather than copying its values.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub

    ''' <summary>
    ''' Reads and writes the ID held in data, so it is saved by makeString and tagged onto the
    ''' output in drawTheDataNow.
    ''' </summary>
    Public Property drawingID() As Integer Implements IMultiPlotting.drawingID 'unique ID Number
        Get
            Return Me.data.txtIDrawingID
        End Get
        Set(ByVal value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property
    ''' <summary>
    ''' A chkOmitBands value of "1" forces zero height; otherwise a row height of 0.0001 or more
    ''' overrides the host default. Example: row height 0 with default 12 gives 12, and row height 8
    ''' gives 8.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight 'default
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
    ''' Measures each non-blank heading line with the heading style and height, keeping the larger
    ''' of the values returned in textSize's fourth argument. A blank line, or a heading height of
    ''' 0.001 or less, leaves its value at 0, so two blank lines give a width of 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
            Exit Sub
        End If
        Dim heightLine1 As Double
        Dim heightLIne2 As Double
        Dim width As Double
        If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, heightLine1, width)
        End If
        If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, heightLIne2, width)
        End If
        headingWidth = Math.Max(heightLine1, heightLIne2)

    End Sub
    ''' <summary>
    ''' Lets the host read the measured width or impose its own before plotHeadingsAndHorFrame
    ''' passes it on.
    ''' </summary>
    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(ByVal value As Double)
            headingWidth = value
        End Set
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    ''' <summary>
    ''' Holds the result of setdefaultbandheight, which computeRowPositions and
    ''' createDefaultLabelStyles then read.
    ''' </summary>
    Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(ByVal value As Double)
            _bandHeight = value
        End Set
    End Property

    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        ' Heights under 0.002 collapse the band so top equals bottom. Otherwise a bottom of 40
        ' with height 12 puts the top at 52.
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub

    ''' <summary>
    ''' Returns the position passed in unchanged, so this band adds no grade or length rows.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        computeVCGradeAndLengPositions = lastPosition
    End Function

    Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(ByVal value As Boolean)
            _firstPlotted = value
        End Set
    End Property

    Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(ByVal value As Boolean)
            _lastPlotted = value
        End Set
    End Property

    ''' <summary>
    ''' True unless chkOmitBands is "1", the same test that zeroes band height and heading width.
    ''' </summary>
    ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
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

    'Drawing commands
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As System.Collections.Generic.List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        ' Under Option Compare Text, "x" and "p" match too. For those usages the left corner of
        ' the local settings' sheet is added to the translation.
        If _CurrentUsage = "X" Or _CurrentUsage = "P" Then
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


        ' The XDATA string built from the driveway and drawing IDs is attached to the collection
        ' before it joins the host's list.
        Dim xdata As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = xdata.makeString
        plotting.Add(plotobjects)
    End Sub

    ''' <summary>
    ''' Always reports 0 and ignores assignments.
    ''' </summary>
    Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0
        End Get
        Set(ByVal value As Double)

        End Set
    End Property

    Public Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, yoffset As Double, ByVal plotting As System.Collections.Generic.List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand
    End Sub

    Public Sub plotTopBand(ByVal drivewayID As Integer, xoffset As Double, yoffset As Double, ByVal plotting As System.Collections.Generic.List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand
    End Sub
    ''' <summary>
    ''' Height of the band's vertical text, taken from the text height setting.
    ''' </summary>
    Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return data.txtDTextHeight
    End Function

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub
    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub

    Public section As clsSection2
    ''' <summary>
    ''' Replaces the settings sections created in the constructor with the host's shared instances;
    ''' sectionlist is not kept.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        Me.globalSettingsSection = xsectGlobals
        Me.localSettingsSection = xsectlocal
        Me.basicSettingSection = formBasics

    End Sub

    ''' <summary>
    ''' Read by drawTheDataNow to decide whether the sheet corner offset is added.
    ''' </summary>
    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(ByVal value As String)
            _CurrentUsage = value
        End Set
    End Property

    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function

    Private _editDateTime As String
    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(ByVal value As String)
            _editDateTime = value
        End Set
    End Property
    ''' <summary>
    ''' Builds three label styles from the current text settings and band height, so it belongs
    ''' after the band height is final; lineOnlyStyle gets zero text height and empty style names.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems 'contains test position
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)
        lineOnlyStyle = New clsPlotDrawAllItems 'lineOnly
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer)
        leftTextStyle = New clsPlotDrawAllItems 'contains test position
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle)


    End Sub
    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum
    End Function
    ''' <summary>
    ''' Read by plotHeadingsAndHorFrame, where the value 2 selects the top-section heading.
    ''' </summary>
    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Integer)
            _bandLocation = value
        End Set
    End Property
    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData
    End Function
    Private _bandLocation As Integer
    Public Property textStyle As clsPlotDrawAllItems
    Public Property lineOnlyStyle As clsPlotDrawAllItems
    Public Property leftTextStyle As clsPlotDrawAllItems
    Private _drawDownTopLeaders As Boolean
    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property

    Public Function isActive() As Integer Implements IMultiPlotting.isActive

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

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
End Class
''' <summary>
''' Settings record with the same field names that makeString and breakString use on data: layers,
''' styles and text affixes as strings, heights as Double and the drawing ID as Integer.
''' </summary>
Public Class clsraw63Data
    Public txtsHeading1 As String
    Public txtsHeading2 As String
    Public txtIDrawingID As Integer
    Public cboTextLayer As String
    Public cboTextStyle As String
    Public txtDTextHeight As Double
    Public txtSTextPrefix As String
    Public cboDecimals As String
    Public txtSTextSuffix As String
    Public txtDRowHeight As Double

    Public cboHeadingLayer As String
    Public cboHeadingStyle As String
    Public txtDHeadingHeight As Double

End Class

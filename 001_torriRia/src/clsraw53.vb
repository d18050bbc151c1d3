' Holds the settings of one plotting band and turns them into vertical frame lines and a heading
' frame through the IMultiPlotting interface. The settings live in data and round-trip through
' makeString and breakString as a pipe-separated record headed by FID. topLineY is derived from
' bottomLineY and the band height, so RowPositionBottom and setdefaultbandheight have to run
' before computeRowPositions, and that before the plotting methods, which read both lines.
' drawTheDataNow then sets the translation and XData of plotobjects and adds it to the caller's
' list. Many of the other interface members have empty bodies and return their type's default.
' Option Compare Text makes the string comparisons here, such as the usage and omit-band checks,
' case-insensitive.
Option Compare Text

Imports torriRia.modConstants
Imports System.Math

Public Class clsraw53

    Implements IMultiPlotting

    ''' <summary>
    ''' Form-level basic settings, read for the omit-bands flag, the cranking distances and the text
    ''' offset; the instance made in the constructor is replaced by passInSectionClasses.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    ''' <summary>
    ''' Global section settings; only its topsettings are used, passed on when the heading frame is
    ''' drawn.
    ''' </summary>
    Public globalSettingsSection As clsXsectGlobals1
    ''' <summary>
    ''' Local section settings, built from the constructor's formatting string until
    ''' passInSectionClasses replaces them; they supply fallback offsets and the sheet origin for
    ''' usages X and P.
    ''' </summary>
    Public localSettingsSection As clsXsectLocal2

#Region "class variables"
    ''' <summary>
    ''' Longest heading line length from computeHeadingTextWidth, or set through
    ''' HeadingTextWidthValue; 0 when bands are omitted.
    ''' </summary>
    Private headingWidth As Double
    ''' <summary>
    ''' Common plot data given by setCommonSettings; the two plotting methods read it directly, so
    ''' it has to be set before they run.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Set to 0 when bands are omitted; computeRowPositions treats anything under 0.002 as having
    ''' no band at all.
    ''' </summary>
    Private _bandHeight As Double 'This may be zero
    Private _datumLevel As Double
    ''' <summary>
    ''' Bottom Y of the band, set through RowPositionBottom; every vertical frame line starts here.
    ''' </summary>
    Private bottomLineY As Double
    ''' <summary>
    ''' Top Y of the band, computed from bottomLineY and the band height; it equals bottomLineY for
    ''' a band with no height.
    ''' </summary>
    Private topLineY As Double
    Private datum As Double
    ''' <summary>
    ''' Receives every line this band draws; drawTheDataNow gives it a translation and XData and
    ''' hands it to the caller.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    ''' <summary>
    ''' Gap taken from modConstants and passed to the heading drawing with the heading width.
    ''' </summary>
    Private headingCLearance As Double
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean
    Public data As New clsraw53Data
    ''' <summary>
    ''' Usage code; X or P makes drawTheDataNow add the local sheet origin to the translation.
    ''' </summary>
    Private _CurrentUsage As String
    Public section As clsSection2
    Private _editDateTime As String

    ''' <summary>
    ''' The three styles stay Nothing until createDefaultLabelStyles builds them.
    ''' </summary>
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems

    Private _drawDownTopLeaders As Boolean

    ''' <summary>
    ''' Writes FID and then thirteen data fields, each followed by a pipe, so the record ends in a
    ''' separator and splitting it yields an empty fourteenth chunk. breakString reads the same
    ''' positions, so a field added or moved here must be moved there too.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString

        Dim prevData As String = FID & "|"
        prevData = prevData & data.txtsHeading1 & "|"
        prevData = prevData & data.txtsHeading2 & "|"
        prevData = prevData & CStr(data.txtIDrawingID) & "|"
        prevData = prevData & data.cboTextLayer & "|"
        prevData = prevData & data.cboTextStyle & "|"
        prevData = prevData & CStr(data.txtDTextHeight) & "|"
        prevData = prevData & data.txtSTextPrefix & "|"
        prevData = prevData & data.cboDecimals & "|"
        prevData = prevData & data.txtSTextSuffix & "|"
        prevData = prevData & CStr(data.txtDRowHeight) & "|"
        prevData = prevData & data.cboHeadingLayer & "|"
        prevData = prevData & data.cboHeadingStyle & "|"
        prevData = prevData & CStr(data.txtDHeadingHeight) & "|"
        Return prevData

    End Function

    ''' <summary>
    ''' Reads chunks 1 to 13 in makeString's order; chunk 0 holds FID and is not read.
    ''' </summary>
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString

        Dim chunks() As String
        chunks = Split(param, "|")
        ' With errors resumed, a short record stops nothing: each missing index or unconvertible
        ' value is skipped and that field keeps its current value, so for the record FID|A|B only
        ' the two headings change.
        On Error Resume Next

        data.txtsHeading1 = chunks(1)
        data.txtsHeading2 = chunks(2)
        ' Val reads the leading number and gives 0 for empty text or text that does not start with
        ' a digit.
        data.txtIDrawingID = Val(chunks(3))
        data.cboTextLayer = chunks(4)
        data.cboTextStyle = chunks(5)
        ' The string goes to a Double by implicit conversion; non-numeric text raises an error
        ' that is skipped, leaving the previous height.
        data.txtDTextHeight = chunks(6)
        data.txtSTextPrefix = chunks(7)
        data.cboDecimals = chunks(8)
        data.txtSTextSuffix = chunks(9)
        data.txtDRowHeight = chunks(10)
        data.cboHeadingLayer = chunks(11)
        data.cboHeadingStyle = chunks(12)
        data.txtDHeadingHeight = chunks(13)

    End Sub

    ''' <summary>
    ''' Fixed key written as the first chunk of every makeString record.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString53"
        End Get
    End Property


    ''' <summary>
    ''' The label is joined to the first heading with no separator, then two spaces and the second
    ''' heading; with the constructor defaults the result is "Option 53Option 53" followed by two
    ''' spaces.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString

        Dim prevData As String

        prevData = "Option 53"
        prevData = prevData & data.txtsHeading1 & "  "
        prevData = prevData & data.txtsHeading2

        Return prevData
    End Function


    ''' <summary>
    ''' Adds one vertical frame line, or a three-part cranked line, per chainage position in the
    ''' sorted dictionary's key order, all on the basic linework layer.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText

        'Draws all the vertical bars.
        Dim newline As clsAutocadLine
        Dim newText As clsAutocadText

        Dim sortedOffsets As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        ' The local section's offsets are used only when the common dictionary is Nothing; an
        ' empty common dictionary is still used and then draws nothing.
        If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            sortedOffsets = basicSettings.plotOffsetsSearchSortedDict
        Else
            sortedOffsets = localSettingsSection.plotOffsetsSearchSortedDict
        End If

        For Each chainages As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In sortedOffsets


            ' A cranked line is drawn only on the last plotted band and only when the cranked and
            ' original positions differ by more than 0.01; And evaluates both sides. Any other
            ' case draws one straight line at the cranked position.
            If Abs(chainages.Value.crankedScalePosition - chainages.Value.originalScaledPosition) > 0.01 And lastPlotted Then

                ' The cranking distances come from the form basics, not from basicSettings, and
                ' both are measured up from the band's top line.
                Dim linetop As Double = topLineY + basicSettingSection.data.txtDCrankingDistance1
                Dim linetoBAR As Double = topLineY + basicSettingSection.data.txtdCrankingDistance2

                ' When the bend's upper point would pass the chainage's maximum Y, it is clamped
                ' there and the lower point moved halfway up: topLineY 10, distances 2 and 6,
                ' maximum 14 give linetoBAR 14 and linetop 12.
                If linetoBAR > chainages.Value.maximumScaledYValue Then

                    linetoBAR = chainages.Value.maximumScaledYValue
                    linetop = topLineY + 0.5 * (linetoBAR - topLineY)

                End If

                'bottom of original line
                newline = New clsAutocadLine
                newline.x1 = chainages.Value.crankedScalePosition
                newline.x2 = newline.x1
                newline.y1 = bottomLineY
                newline.y2 = linetop

                newline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(newline)

                'bottom of shifted to top of the band
                newline = New clsAutocadLine
                newline.x1 = chainages.Value.crankedScalePosition
                newline.y1 = linetop

                ' The slanted leg joins the vertical leg at the cranked position to the vertical
                ' leg at the original position.
                newline.x2 = chainages.Value.originalScaledPosition
                newline.y2 = linetoBAR

                newline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(newline)

                'top bar onwards to top of screen
                newline = New clsAutocadLine
                ' This last leg carries the line at the original position from the bend up to the
                ' chainage's maximum Y.
                newline.x1 = chainages.Value.originalScaledPosition
                newline.y1 = linetoBAR

                newline.x2 = chainages.Value.originalScaledPosition
                newline.y2 = chainages.Value.maximumScaledYValue

                newline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(newline)

            Else

                newline = New clsAutocadLine
                newline.x1 = chainages.Value.crankedScalePosition
                newline.x2 = newline.x1
                newline.y1 = bottomLineY
                ' Only the last plotted band extends the line up to the chainage's maximum Y;
                ' other bands stop at their own top line.
                If lastPlotted = True Then
                    newline.y2 = chainages.Value.maximumScaledYValue
                Else
                    newline.y2 = topLineY

                End If
                newline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(newline)

            End If


        Next


    End Sub

    ''' <summary>
    ''' Fills a heading object with this band's geometry, heading text, layers and maximum plotted
    ''' X, then passes it to drawHeadingAndFrame; nothing is drawn when bands are omitted.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

        If plottedInBands = False Then Exit Sub

        Dim headingdata As New clsProfilePlotHeadingValues
        With headingdata

            .headingWidth = headingWidth

            .headingCLearance = headingCLearance


            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle

            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ' The maximum plotted X is passed both as the maximum X value and as the right-hand
            ' offset.
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted

            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2

            ._bandHeight = _bandHeight  ' may be 0
            .txtDHeadingHeight = data.txtDHeadingHeight  'text is placed in the middle of the band regardlessof band height.


            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettings.maximumXValuePlotted
            ' Only bandLocation 2 marks the heading as a top section; any other value leaves
            ' topSection as the new object has it.
            If bandLocation = 2 Then
                .topSection = True


            End If

        End With

        drawHeadingAndFrame(headingdata, Nothing, 1, 1, globalSettingsSection.topsettings)

    End Sub

    ''' <summary>
    ''' This band draws no profile line.
    ''' </summary>
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub

    ''' <summary>
    ''' Written by computeRowPositions as well as through this setter.
    ''' </summary>
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY

        End Get
        Set(value As Double)
            topLineY = value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before computeRowPositions, which builds the top line from it.
    ''' </summary>
    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY

        End Get
        Set(value As Double)
            bottomLineY = value
        End Set
    End Property

    Public Sub setUpData() Implements IMultiPlotting.setUpData



    End Sub

    ''' <summary>
    ''' Sets the defaults for a new item; row height 0 makes setdefaultbandheight fall back to the
    ''' default it is given.
    ''' </summary>
    Public Sub New(formatting As String)

        'All the default settings used if creating a new profile process
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0
            .txtsHeading1 = "Option 53"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
        End With

        headingCLearance = modConstants.profilePlotHeadingClearance


        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True

        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1
        ' The formatting string is used only to build the local settings section.
        localSettingsSection = New clsXsectLocal2(formatting)

    End Sub

    ''' <summary>
    ''' An empty function body returns False, the Boolean default; the list and used checks below
    ''' behave the same way.
    ''' </summary>
    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function

    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList


    End Function

    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList


    End Function

    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed


    End Function

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function

    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed


    End Function

#Region "maximinValues"

    ''' <summary>
    ''' Reports no extents: returns False and leaves the ByRef values unchanged; the scaled version
    ''' below does the same.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False

    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False

    End Function


#End Region


    ''' <summary>
    ''' Has to run before plotVerticalFrameAndText and plotHeadingsAndHorFrame, which read
    ''' basicSettings for offsets, layers and the maximum X.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub


    ''' <summary>
    ''' The same value is written into the XData by drawTheDataNow together with the driveway ID.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return CInt(data.txtIDrawingID)
        End Get
        Set(value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property

    ''' <summary>
    ''' Band height is 0 when bands are omitted, else the item's own row height, or the passed
    ''' default when that row height is under 0.0001; default 8 with row height 0 gives 8, and row
    ''' height 5 gives 5.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setDefaultBandHeight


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
    ''' Measures each heading line at the heading height in the heading style and keeps the longer
    ''' length; a line that is blank, or whose heading height is at most 0.001, counts as 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim txtoneL As Double, txttwoL As Double
        Dim thwidthW As Double

        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
            Exit Sub
        End If

        If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then

            clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, txtoneL, thwidthW)


        End If

        If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then

            clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, txttwoL, thwidthW)



        End If

        ' Headings of lengths 40 and 25 give a width of 40; with no measured heading the width
        ' stays 0.
        headingWidth = Max(txtoneL, txttwoL)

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


    ''' <summary>
    ''' Setting this directly bypasses the omit-bands rule applied in setdefaultbandheight.
    ''' </summary>
    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property

    ''' <summary>
    ''' Band heights under 0.002 collapse the band: bottom 100 with height 0 gives top 100, and with
    ''' height 8 gives 108.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

        'works out the bandHeight top line, may be same as bottom

        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else

            topLineY = bottomLineY + _bandHeight
        End If


    End Sub

    ''' <summary>
    ''' Takes no vertical room of its own: returns lastPosition unchanged.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions


        Return lastPosition

    End Function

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
    ''' True unless the omit-bands flag is the string "1"; any other value, empty included, counts
    ''' as plotting in bands.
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


#Region "MaxAndMinScaledValues"

    Public Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) _
        Implements IMultiPlotting.maximumYatChainagePositions


    End Sub

#End Region

    ''' <summary>
    ''' Sets the collection's translation and XData from the driveway ID and drawing ID, then adds
    ''' plotobjects to the caller's list.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) _
    Implements IMultiPlotting.drawTheDataNow

        ' For usage X or P, matched case-insensitively, the local sheet origin is added; corner 5,
        ' page 100, xoffset 20 and sheet xleft 50 give xTrans 175, against 125 for other usages.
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

        Dim newXDAta As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = newXDAta.makeString
        plotting.Add(plotobjects)

    End Sub

    ''' <summary>
    ''' Always 0; the setter discards the value.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0
        End Get
        Set(value As Double)
        End Set
    End Property


    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub

    ''' <summary>
    ''' Vertical text in the band uses the item's text height, not the heading height.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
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


    ''' <summary>
    ''' Replaces the three sections made in the constructor with the caller's; sectionlist is not
    ''' kept.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses

        'this allows access to the section data as required
        Me.section = section

        globalSettingsSection = xsectGlobals
        localSettingsSection = xsectlocal
        basicSettingSection = formBasics

    End Sub

    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(value As String)
            _CurrentUsage = value
        End Set
    End Property

    'should have one of these functions to return a list of the layers used in the dataEntry item
    '   all others subsequently call this function which should return the appropriate list
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers
        ' Returns Nothing rather than an empty list.
        Return Nothing
    End Function

    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the three styles from the current text settings and bandHeight, so it belongs after
    ''' the band height is set; the line-only style passes zero sizes and empty style names.
    ''' </summary>
    Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles


        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)

        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer)

        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle)


    End Sub

    ''' <summary>
    ''' Empty body returns False and leaves miny unchanged.
    ''' </summary>
    Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function


#End Region

#Region "new functions"

    ''' <summary>
    ''' Auto-implemented; the value 2 makes plotHeadingsAndHorFrame draw the heading as a top
    ''' section.
    ''' </summary>
    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation

    ''' <summary>
    ''' Adds nothing to the list and returns 0.
    ''' </summary>
    Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

    End Function

#End Region

    ''' <summary>
    ''' These numbered interface functions have empty bodies and return 0, the Integer default.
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

    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property

    ''' <summary>
    ''' Empty body, so it returns 0.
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

#Region "copying and pasting and cloning"

    ''' <summary>
    ''' Copies nothing from the given item.
    ''' </summary>
    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    ''' <summary>
    ''' Returns Nothing, the String default.
    ''' </summary>
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function

#End Region

End Class

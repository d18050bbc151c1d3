' Option Compare Text makes every string test below ignore case, including the usage codes and the
' omit-bands flag. The class is one band of a profile or section plot that works through
' IMultiPlotting. It keeps its settings in data and saves and restores them as a pipe-delimited
' string. From shared settings it sizes its band and heading, adds vertical frame lines at each
' chainage position to plotobjects, and hands that collection to the plotting list. Band height
' must be set before computeRowPositions and createDefaultLabelStyles read it, and the bottom row
' position must be set before the top is derived.
Option Compare Text
Imports devDept.Geometry
Imports Microsoft.VisualBasic.Devices
Public Class clsraw66
    Implements IMultiPlotting
    ''' <summary>
    ''' The three settings sections start as new objects in the constructor and are swapped for the
    ''' caller's shared ones by passInSectionClasses. chkOmitBands on the basic section turns the
    ''' band off.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2
    ''' <summary>
    ''' Widest heading text, set by computeHeadingTextWidth and forced to zero when bands are
    ''' omitted.
    ''' </summary>
    Private headingWidth As Double
    ''' <summary>
    ''' Common plot data, set only through setCommonSettings. The frame, heading and line-layer
    ''' reads all dereference it, so it must be supplied before plotting.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Chosen by setdefaultbandheight and then used by computeRowPositions to place topLineY above
    ''' bottomLineY.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' Vertical extent of the band in drawing units, read and written through RowPositionBottom and
    ''' RowPositionTop.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double
    ''' <summary>
    ''' Collects every line this band draws. drawTheDataNow sets its translation and queues it on
    ''' the plotting list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean
    ''' <summary>
    ''' Settings written by makeString and read back by breakString, with starting values from the
    ''' constructor.
    ''' </summary>
    Public data As clsraw66Data
    ''' <summary>
    ''' Usage code tested in drawTheDataNow to decide whether sheet offsets are added.
    ''' </summary>
    Private _CurrentUsage As String

    ''' <summary>
    ''' Writes FID and then the thirteen settings, each followed by a pipe. After Split, field n
    ''' lands at index n, which is the layout breakString expects. For example, heading "A" with an
    ''' empty second heading begins "profileBasicIDString66|A||".
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString

        Dim response As String = FID & "|"
        With data
            response &= .txtsHeading1 & "|"
            response &= .txtsHeading2 & "|"
            response &= .txtIDrawingID & "|"
            response &= .cboTextLayer & "|"
            response &= .cboTextStyle & "|"
            response &= .txtDTextHeight & "|"
            response &= .txtSTextPrefix & "|"
            response &= .cboDecimals & "|"
            response &= .txtSTextSuffix & "|"
            response &= .txtDRowHeight & "|"

            response &= .cboHeadingLayer & "|"
            response &= .cboHeadingStyle & "|"
            response &= .txtDHeadingHeight & "|"

        End With

        Return response


    End Function
    ''' <summary>
    ''' Index 0 holds the identifier and is skipped, and indexes 1 to 13 are copied back into data
    ''' in the order makeString wrote them.
    ''' </summary>
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        Dim parts() As String = Split(param, "|")


        ' With errors ignored, a short string leaves the later fields at their current values. A
        ' numeric field whose text fails to convert also keeps its old value, and loading carries
        ' on.
        On Error Resume Next
        With data
            .txtsHeading1 = parts(1)
            .txtsHeading2 = parts(2)
            ' Val takes the leading number of the text and gives 0 when there is none, so a bad
            ' drawing ID becomes 0 rather than an error.
            .txtIDrawingID = Val(parts(3))
            .cboTextLayer = parts(4)
            .cboTextStyle = parts(5)
            .txtDTextHeight = parts(6)
            .txtSTextPrefix = parts(7)
            .cboDecimals = parts(8)
            .txtSTextSuffix = parts(9)
            .txtDRowHeight = parts(10)

            .cboHeadingLayer = parts(11)
            .cboHeadingStyle = parts(12)
            .txtDHeadingHeight = parts(13)

        End With



    End Sub
    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString66"
        End Get
    End Property
    ''' <summary>
    ''' Builds the label for this item: the fixed text, then the first heading directly after it,
    ''' two spaces, and the second heading.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString

        Dim response As String = "Option 66"
        response &= data.txtsHeading1 & "  "
        response &= data.txtsHeading2

        Return response


    End Function
    ''' <summary>
    ''' Draws one vertical line, or one three-segment cranked line, per chainage position, on the
    ''' basic line-work layer. Lines start at bottomLineY and reach either this band's top or the
    ''' position's maximum scaled Y.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        ' uses basic text and basic frame but none unique
        ' basic text includes offsets
        '   basic   frame includes scales
        Dim line As clsAutocadLine
        Dim text As clsAutocadText


        ' Prefers the offset positions held in the common settings and falls back to asking the
        ' local section settings when those are Nothing.
        Dim place2 As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        If Not basicSettings.plotOffsetsSearchSortedDict Is Nothing Then
            place2 = basicSettings.plotOffsetsSearchSortedDict
        Else
            place2 = localSettingsSection.plotOffsetsSearchSortedDict()
        End If
        ' Positions are visited in the sorted dictionary's key order.
        For Each kvpc As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In place2

            ' A crank is drawn only when the cranked and original scaled positions differ by more
            ' than 0.01 and this band is the last plotted. Otherwise the line stays straight at
            ' the cranked position.
            If Math.Abs(kvpc.Value.crankedScalePosition - kvpc.Value.originalScaledPosition) > 0.01 And lastPlotted Then
                ' Both crank heights are measured up from this band's top line by the two cranking
                ' distances in the basic settings.
                Dim crankY1 As Double = topLineY + basicSettingSection.data.txtDCrankingDistance1
                Dim crankY2 As Double = topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' A crank that would rise past the position's maximum is squeezed. For example,
                ' top 100, distances 5 and 15 and maximum 110 give crankY2 115, which becomes 110,
                ' and crankY1 becomes 100 + 0.5 × 10 = 105.
                If crankY2 > kvpc.Value.maximumScaledYValue Then
                    crankY2 = kvpc.Value.maximumScaledYValue
                    crankY1 = topLineY + 0.5 * (crankY2 - topLineY)
                End If

                ' The first segment rises straight from the band bottom at the cranked position up
                ' to crankY1.
                line = New clsAutocadLine
                line.x1 = kvpc.Value.crankedScalePosition
                line.x2 = line.x1
                line.y1 = bottomLineY
                line.y2 = crankY1
                line.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)


                ' The diagonal runs from the cranked position at crankY1 across to the original
                ' position at crankY2.
                line = New clsAutocadLine
                line.x1 = kvpc.Value.crankedScalePosition
                line.y1 = crankY1
                line.x2 = kvpc.Value.originalScaledPosition
                line.y2 = crankY2
                line.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)


                ' The last segment continues up at the original position to the maximum scaled Y
                ' there.
                line = New clsAutocadLine
                line.x1 = kvpc.Value.originalScaledPosition
                line.y1 = crankY2
                line.x2 = kvpc.Value.originalScaledPosition
                line.y2 = kvpc.Value.maximumScaledYValue
                line.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)

            Else


                line = New clsAutocadLine
                line.x1 = kvpc.Value.crankedScalePosition
                line.x2 = line.x1
                line.y1 = bottomLineY
                ' Only the last plotted band carries its lines up to the maximum scaled Y. Earlier
                ' bands stop at their own top line.
                If lastPlotted = True Then
                    line.y2 = kvpc.Value.maximumScaledYValue
                Else
                    line.y2 = topLineY
                End If

                line.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)
            End If
        Next



    End Sub
    ''' <summary>
    ''' Does nothing when bands are omitted. Otherwise it fills a heading helper with this band's
    ''' geometry, headings and layers and passes it to drawHeadingAndFrame, which adds to the same
    ''' plotobjects.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        If plottedInBands = False Then Exit Sub
        ' uses basic text and basic frame but none unique
        Dim tripHead As New clsProfilePlotHeadingValues
        With tripHead
            ' Both the right edge and the maximum X come from the common settings'
            ' maximumXValuePlotted.
            .headingWidth = headingWidth ' = maximum size of heading text or entry and a clearance zone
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
            ' Band location 2 marks the heading as the top section. Other values leave topSection
            ' unset here.
            If bandLocation = 2 Then .topSection = True
        End With
        modSectionProfileDrawing.drawHeadingAndFrame(tripHead, Nothing, 1, 1, globalSettingsSection.topsettings)
    End Sub
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
    End Sub
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(ByVal value As Double)
            topLineY = value
        End Set
    End Property

    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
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
    ''' Fills data with defaults. A row height of 0 makes setdefaultbandheight use the band height
    ''' it is given instead. The formatting text is passed only to the local section settings.
    ''' </summary>
    Public Sub New(formatting As String)
        data = New clsraw66Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0.0
            .txtsHeading1 = "Option 66"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
        End With

        ' The heading clearance is copied into the heading helper in plotHeadingsAndHorFrame.
        headingCLearance = profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True


        ' Fresh sections let the band be built and queried before passInSectionClasses supplies
        ' the shared ones.
        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1
        localSettingsSection = New clsXsectLocal2(formatting)
    End Sub

    ''' <summary>
    ''' Functions with empty bodies return their type's default: False for Boolean, 0 for Integer
    ''' and Nothing for strings and lists.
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
    ''' <summary>
    ''' Returning False reports that this band contributes no extents, and the ByRef bounds stay as
    ''' the caller passed them.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False
    End Function

    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub

    ''' <summary>
    ''' The drawing ID lives in data, so it is saved by makeString and used for the extended data in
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
    ''' Omitted bands get height 0. Otherwise a row height under 0.0001 counts as unset. For
    ''' example, row height 0 with default 10 gives 10, and row height 12 gives 12 whatever the
    ''' default.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight

        If basicSettingSection.data.chkOmitBands = "1" Then
            _bandHeight = 0.0
        Else
            If data.txtDRowHeight < 0.0001 Then
                _bandHeight = bandHeight
            Else
                _bandHeight = data.txtDRowHeight
            End If
        End If
    End Sub

    ''' <summary>
    ''' Measures both heading lines at the heading height and style through clsACW.textSize and
    ''' keeps the wider one. With bands omitted the width is 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth

        Dim textWidth1 As Double
        Dim textWidth2 As Double
        Dim twoThirds As Double ' not used as text is on one line
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0.0
        Else
            ' Blank headings, and heading heights not above 0.001, are not measured, so their
            ' width stays at the local's initial 0. The second output of textSize is thrown away.
            If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, textWidth1, twoThirds)
            If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, textWidth2, twoThirds)
            headingWidth = Math.Max(textWidth1, textWidth2)
        End If

    End Sub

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
    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property


    ''' <summary>
    ''' Reads bottomLineY and _bandHeight, so both must be set first. A height under 0.002 collapses
    ''' the band so that top equals bottom; for example, bottom 50 with band 10 gives top 60.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub

    ''' <summary>
    ''' The running position passes through unchanged, so this band takes no space in that sequence.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition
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
    ''' False exactly when the basic settings' omit-bands flag is "1". plotHeadingsAndHorFrame uses
    ''' this to skip drawing.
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
    ''' Sets the collection's translation from the corner and page offsets plus the given offsets,
    ''' attaches extended data and queues the collection. For example, corner 10, page 200 and
    ''' xoffset 5 give xTrans 215, or 235 with a sheet xleft of 20 under usage X or P.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double,
                                  plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean,
                                  cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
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
        ' The extended data string is built from the driveway ID and this band's drawing ID and
        ' set on the collection before it is added.
        Dim varXData As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        ' this is a bit of processing that is not quite right so 
        ' includes some checking and setting of variables belonging to other sections
        ' BUT it could not be done elsewhere
        ' it also includes code for the case when there is no data collect structure as the plotting has a section id i.e. no drivewayID
        plotobjects.setOutXData = varXData.makeString

        plotting.Add(plotobjects)
    End Sub

    ''' <summary>
    ''' Always reads 0, and anything written to it is discarded.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0.0
        End Get
        Set(value As Double)

        End Set
    End Property

    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double,
                                  plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub
    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double,
        plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub

    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return data.txtDTextHeight 'for this band all text is the same height (i.e. smallest gap between intervals)

    End Function
    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
    End Sub

    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets
        ' nothing needs done here for points
    End Sub

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
        ' not needed for points
    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection
        ' not needed for points
    End Sub

    ''' <summary>
    ''' Replaces the three settings sections created in the constructor with the caller's, and keeps
    ''' the section object in the public section field.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2,
                                    sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section ' this gives access to chainage, offset,level of section on horizontal axis
        globalSettingsSection = xsectGlobals
        localSettingsSection = xsectlocal
        basicSettingSection = formBasics
    End Sub

    Public section As clsSection2
    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(value As String)
            _CurrentUsage = value
        End Set
    End Property

    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function
    Private _editDateTime As String
    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property

    ''' <summary>
    ''' Drawing styles built by createDefaultLabelStyles from this band's text settings.
    ''' </summary>
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems

    ''' <summary>
    ''' Reads the bandHeight property, so the band height must already be chosen. The text style and
    ''' the right-set style use the text height, the text style and the basic section's above/below
    ''' offset. The line-only style has zero text height and blank style names. All three use the
    ''' text layer.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        With textStyle
            .addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1.0, 1.0, bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)
        End With
        lineOnlyStyle = New clsPlotDrawAllItems
        With lineOnlyStyle
            .addPlotSettings(0, 0.0, 0, 0, bandHeight, "", "", data.cboTextLayer)
        End With
        leftTextStyle = New clsPlotDrawAllItems
        With leftTextStyle
            .addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1.0, 1.0, bandHeight, data.cboTextLayer, data.cboTextStyle)
        End With
    End Sub

    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function
    ''' <summary>
    ''' Compared with 2 in plotHeadingsAndHorFrame to flag the top section.
    ''' </summary>
    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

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
''' Holds thirteen values, declared in the same order as the fields makeString writes and
''' breakString reads.
''' </summary>
Public Class clsraw67Data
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

' Supplies one band row, headed "Option 71" by default, for a banded profile or section plot. It
' keeps heading and text settings in data, turns them into a pipe-delimited string and back, and
' draws heading text, a horizontal frame and vertical chainage lines into its own plotobjects
' collection. The plot methods read basicSettings, _bandHeight, bottomLineY and topLineY, so
' setCommonSettings, setdefaultbandheight, RowPositionBottom and computeRowPositions must run
' before any drawing. drawTheDataNow then sets the collection's translation and appends it to the
' caller's list. Option Compare Text makes string comparisons such as chkOmitBands = "1" ignore
' case.
Option Compare Text
Public Class clsraw71
    Implements IMultiPlotting

    ''' <summary>
    ''' Created empty in the constructor and replaced by passInSectionClasses; its chkOmitBands flag
    ''' switches off bands, heading width and heading drawing, and its cranking distances shape the
    ''' dog-leg lines.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2
    ''' <summary>
    ''' Widest heading text, set by computeHeadingTextWidth or HeadingTextWidthValue; it is 0 when
    ''' bands are omitted or both headings are blank.
    ''' </summary>
    Dim headingWidth As Double
    ''' <summary>
    ''' Shared plot settings, set only through setCommonSettings; both plot methods dereference it,
    ''' so it must be assigned before they run.
    ''' </summary>
    Dim basicSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Row height used for this band: 0 when bands are omitted, otherwise txtDRowHeight or the
    ''' default passed to setdefaultbandheight.
    ''' </summary>
    Dim _bandHeight As Double
    Dim _datumLevel As Double
    Dim bottomLineY As Double 'dimensions for the bottom and top lines in the frame containing the reduced levels plus the headings to left 
    Dim topLineY As Double
    Dim datum As Double

    ''' <summary>
    ''' Receives every line this row draws; drawTheDataNow sets its translation and hands the same
    ''' instance to the caller's plotting list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Dim headingCLearance As Double
    Dim _firstPlotted As Boolean
    Dim _lastPlotted As Boolean
    Public data As New clsraw71Data
    ''' <summary>
    ''' The field order must match the indexes read in breakString. Every field, the last included,
    ''' is followed by "|", so a split yields FID at index 0, the fields at 1 to 13 and an empty
    ''' trailing element.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        'used in plotting in bands
        Dim strLine As String
        strLine = FID & "|"
        strLine = strLine & data.txtsHeading1 & "|"
        strLine = strLine & data.txtsHeading2 & "|"
        strLine = strLine & data.txtIDrawingID & "|"
        strLine = strLine & data.cboTextLayer & "|"
        strLine = strLine & data.cboTextStyle & "|"
        strLine = strLine & data.txtDTextHeight & "|"
        strLine = strLine & data.txtSTextPrefix & "|"
        strLine = strLine & data.cboDecimals & "|"
        strLine = strLine & data.txtSTextSuffix & "|"
        strLine = strLine & data.txtDRowHeight & "|"
        strLine = strLine & data.cboHeadingLayer & "|"
        strLine = strLine & data.cboHeadingStyle & "|"
        strLine = strLine & data.txtDHeadingHeight & "|"
      
        Return strLine
    End Function
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        ' Index 0 holds FID and is not read back. On Error Resume Next skips any line whose index
        ' is missing or whose text will not convert, and that field keeps its current value. For
        ' example, a string holding only FID and two headings sets txtsHeading1 and txtsHeading2
        ' and leaves the rest as they were.
        Dim strBreaker() As String = Split(param, "|", , vbText)
        On Error Resume Next


        data.txtsHeading1 = strBreaker(1)
        data.txtsHeading2 = strBreaker(2)
        ' Val reads the leading number of the text, so "12abc" gives 12 and text with no leading
        ' number gives 0.
        data.txtIDrawingID = Val(strBreaker(3))
        data.cboTextLayer = strBreaker(4)
        data.cboTextStyle = strBreaker(5)
        data.txtDTextHeight = strBreaker(6)
        data.txtSTextPrefix = strBreaker(7)
        data.cboDecimals = strBreaker(8)
        data.txtSTextSuffix = strBreaker(9)
        data.txtDRowHeight = strBreaker(10)
        data.cboHeadingLayer = strBreaker(11)
        data.cboHeadingStyle = strBreaker(12)
        data.txtDHeadingHeight = strBreaker(13)
    
    End Sub
    ''' <summary>
    ''' Constant tag written first by makeString, marking the saved string as belonging to this row
    ''' type.
    ''' </summary>
    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString71"
        End Get
    End Property
    ''' <summary>
    ''' The headings are appended straight after "Option 71" with no separator, so headings "A" and
    ''' "B" give "Option 71A  B".
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim str As String = "Option 71"
        str = str & data.txtsHeading1 & "  "
        str = str & data.txtsHeading2
        Return str
    End Function
    ''' <summary>
    ''' Draws one vertical line per chainage entry, in the dictionary's sorted key order. The shared
    ''' dictionary in basicSettings is used when it exists; otherwise the section's own dictionary
    ''' is used.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText

        Dim level As clsAutocadLine
        Dim txtLevel As clsAutocadText
        Dim dictionarySearch As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            dictionarySearch = basicSettings.plotOffsetsSearchSortedDict
        Else
          
            dictionarySearch = localSettingsSection.plotOffsetsSearchSortedDict()
        End If

        For Each chain As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In dictionarySearch
            ' A dog-leg is drawn only when the cranked and original x differ by more than 0.01 and
            ' this is the last plotted row; all other cases take the single straight line in the
            ' Else branch.
            If Math.Abs(chain.Value.crankedScalePosition - chain.Value.originalScaledPosition) > 0.01 And lastPlotted = True Then
                Dim kneeY As Double
                ' The knee and the top of the diagonal sit at fixed distances above this row's top
                ' line. For example, with topLineY 100, distance1 5 and distance2 15, the knee is
                ' at 105 and the diagonal ends at 115.
                kneeY = (topLineY) + basicSettingSection.data.txtDCrankingDistance1
                Dim maxY As Double
                maxY = topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' If the diagonal would end above the chainage's maximum Y, it is clamped there
                ' and the knee moves halfway up. For example, with topLineY 100 and a maximum of
                ' 110, maxY becomes 110 and kneeY 105.
                If maxY > chain.Value.maximumScaledYValue Then
                    maxY = chain.Value.maximumScaledYValue
                    kneeY = topLineY + 0.5 * (maxY - topLineY)
                End If
                ' First segment: vertical at the cranked x, from the row's bottom line up to the
                ' knee.
                level = New clsAutocadLine
                level.x1 = chain.Value.crankedScalePosition
                level.x2 = level.x1
                level.y1 = bottomLineY
                level.y2 = kneeY
                level.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(level)
                ' Second segment: diagonal from the knee at the cranked x to maxY at the original
                ' x.
                level = New clsAutocadLine
                level.x1 = chain.Value.crankedScalePosition
                level.y1 = kneeY
                level.x2 = chain.Value.originalScaledPosition
                level.y2 = maxY
                level.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(level)
                ' Third segment: vertical at the original x, from maxY up to the chainage's
                ' maximum Y. It has zero length when maxY was clamped.
                level = New clsAutocadLine
                level.x1 = chain.Value.originalScaledPosition
                level.y1 = maxY
                level.x2 = chain.Value.originalScaledPosition
                level.y2 = chain.Value.maximumScaledYValue
                level.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(level)
            Else
                level = New clsAutocadLine
                level.x1 = chain.Value.crankedScalePosition
                level.x2 = level.x1
                level.y1 = bottomLineY
                ' The last plotted row extends the line up to the chainage's maximum Y; other rows
                ' stop at their own top line.
                If lastPlotted = True Then
                    level.y2 = chain.Value.maximumScaledYValue
                Else

                    level.y2 = topLineY
                End If
                level.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(level)
            End If

        Next
    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        ' Nothing is drawn when bands are omitted.
        If plottedInBands = False Then Exit Sub
        ' Gathers this row's heading text, layers, frame lines and band height into one object for
        ' drawHeadingAndFrame; the maximum plotted x is passed as both _MaxXValue and
        ' rightXOffset.
        Dim chainageHeadingValues As New clsProfilePlotHeadingValues
        With chainageHeadingValues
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
            ' Only bandLocation 2 marks the heading as a top section; any other value leaves
            ' topSection at its default.
            If bandLocation = 2 Then
                .topSection = True
            End If
        End With
        drawHeadingAndFrame(chainageHeadingValues, Nothing, 1, 1, globalSettingsSection.topsettings)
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
    ''' Fills data with default layers, styles and heights, and creates empty settings sections so
    ''' that members such as plottedInBands can be read before passInSectionClasses supplies the
    ''' real ones. A txtDRowHeight of 0 means the default band height is used.
    ''' </summary>
    Public Sub New(formatting As String)
    
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""

            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0
    
            .txtsHeading1 = "Option 71"
            .txtsHeading2 = ""
  
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
      
        End With
        headingCLearance = profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection
        ' Both update flags are set on the collection that every plotted line goes into.
        plotobjects.updateLines = True
        plotobjects.updateText = True
        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1
        ' The formatting argument is used only here, to build the local section settings.
        localSettingsSection = New clsXsectLocal2(formatting)

    End Sub
    Public Function addAlignmentToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function
    Public Function addLayerToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function


    Public Function addSUrfaceToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function

    Public Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function


    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function

    Public Function surfaceUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function
    ''' <summary>
    ''' Neither this nor returnMaxMinValsScaled assigns anything, so each returns False and leaves
    ''' the ByRef values as the caller passed them.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals

    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function
    ''' <summary>
    ''' Must be called before plotVerticalFrameAndText or plotHeadingsAndHorFrame, which both read
    ''' the stored reference.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(ByVal value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property


    ''' <summary>
    ''' When bands are omitted the height is 0. Otherwise a row height below 0.0001 counts as unset:
    ''' with a default of 10, a row height of 0 gives 10 and a row height of 8 gives 8.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        If basicSettingSection.data.chkOmitBands = "1" Then
            _bandHeight = 0
            Exit Sub
        End If
        If data.txtDRowHeight < 0.0001 Then
            _bandHeight = bandHeight

        Else
            _bandHeight = data.txtDRowHeight
        End If

    End Sub

    ''' <summary>
    ''' Measures each heading that is not blank, provided the heading height is above 0.001, and
    ''' keeps the wider one. A skipped heading contributes 0, so two blank headings give a width of
    ''' 0. textHeight is overwritten by the second measurement.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
            Exit Sub
        End If
        Dim textWidth1 As Double
        Dim textWidth2 As Double
        Dim textHeight As Double
        'find the maximum heading width to align the text
        If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, textWidth1, textHeight)
        End If
        If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, textWidth2, textHeight)
        End If
        headingWidth = Math.Max(textWidth1, textWidth2)
    End Sub
    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(ByVal value As Double)
            headingWidth = value
        End Set
    End Property
    ''' <summary>
    ''' Does nothing, so this row gathers no profile or level data.
    ''' </summary>
    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub
    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(ByVal value As Double)
            _bandHeight = value
        End Set
    End Property

    ''' <summary>
    ''' Reads bottomLineY and _bandHeight, so RowPositionBottom and setdefaultbandheight must come
    ''' first. A band under 0.002 gives a zero-height row. For example, bottom 50 with band 10 gives
    ''' top 60.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If

    End Sub
    ''' <summary>
    ''' Returns the position unchanged, so this row adds no vertical offset in that sequence of
    ''' calls.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return (lastPosition)

    End Function
    Public Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(ByVal value As Boolean)
            _firstPlotted = value
        End Set
    End Property


    Public Property lastPlotted As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(ByVal value As Boolean)
            _lastPlotted = value
        End Set
    End Property

    ''' <summary>
    ''' Returns False only when chkOmitBands is "1"; any other value, including blank, means the row
    ''' is plotted in bands.
    ''' </summary>
    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If basicSettingSection.data.chkOmitBands = "1" Then
                Return False
            End If
            Return True
        End Get
    End Property
    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets
    End Sub

    Public Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub
    ''' <summary>
    ''' For usage "X" or "P" (case ignored under Option Compare Text), the sheet's left corner from
    ''' the local section settings is added to the offsets. Every other usage, including an unset
    ''' value, uses only the corner, page and passed offsets.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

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
        ' Tags the collection with a string built from the driveway and this row's drawing ID
        ' before it is appended to the caller's list.
        Dim outX As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = outX.makeString

        plotting.Add(plotobjects)
    End Sub

    ''' <summary>
    ''' Always reads 0, and assigned values are discarded.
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
    ''' Returns the band text height, not the heading height.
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
    ''' Replaces the three settings sections made by the constructor with the caller's instances and
    ''' keeps the section reference.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettingsSection = xsectGlobals
        localSettingsSection = xsectlocal
        basicSettingSection = formBasics

    End Sub
    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(ByVal value As String)
            _CurrentUsage = value
        End Set
    End Property
    Dim _CurrentUsage As String
    Public section As clsSection2
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function

    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property

    Dim _editDateTime As String

    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    ''' <summary>
    ''' Reads _bandHeight, so setdefaultbandheight must run first. textStyle and leftTextStyle use
    ''' the same text height, offset and layers, built through addPlotSettings and
    ''' addPlotSettingsRight respectively; lineOnlyStyle passes zero sizes and an empty style,
    ''' keeping only the band height and layer.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, _bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)
        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, _bandHeight, "", "", data.cboTextLayer)


        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, _bandHeight, data.cboTextLayer, data.cboTextStyle)
    End Sub
    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum


    End Function
    ''' <summary>
    ''' Read by plotHeadingsAndHorFrame, where only the value 2 changes the heading drawing.
    ''' </summary>
    Public Property bandLocation() As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(ByVal value As Integer)
            _bandLocation = value
        End Set
    End Property

    Dim _bandLocation As Integer
    Public Function addXsectData(theList As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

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

    Dim _drawDownTopLeaders As Boolean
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

' Holds the settings for one plotted band, "Option 51", in a drawing of profile or cross-section
' sheets, and turns them into frame lines and headings. A caller stores the settings with
' makeString and restores them with breakString, hands over shared settings through
' setCommonSettings and passInSectionClasses, then sets the band height and row positions before
' drawing. plotVerticalFrameAndText and plotHeadingsAndHorFrame add lines and text to plotobjects.
' drawTheDataNow then sets that collection's translation and appends it to the caller's output
' list. Option Compare Text makes string comparisons such as _CurrentUsage = "X" ignore case, so
' "x" also matches.
Option Compare Text

Public Class clsraw51
    Implements IMultiPlotting


    Public basicSettingSection As clsfrmProfBasics  'form: FRMprofileSectionSheetBasics   'profile and section
    Public globalSettingsSection As clsXsectGlobals1  'form: frmXSectSectionSheetGlobals all section sheets  'section
    Public localSettingsSection As clsXsectLocal2  'form; frmOneFullSheet3Full1

    ''' <summary>
    ''' Width of the widest heading line, set by computeHeadingTextWidth or through
    ''' HeadingTextWidthValue; it is zero when bands are omitted.
    ''' </summary>
    Private headingWidth As Double
    ''' <summary>
    ''' Shared profile-plot settings from setCommonSettings; plotVerticalFrameAndText and
    ''' plotHeadingsAndHorFrame read them, so setCommonSettings must be called before either.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Band height chosen by setdefaultbandheight; computeRowPositions and createDefaultLabelStyles
    ''' both depend on it.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double

    ''' <summary>
    ''' The band spans from bottomLineY up to topLineY, which is derived from bottomLineY in
    ''' computeRowPositions.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double

    ''' <summary>
    ''' Every line and text item built by the plot methods goes into this one collection, which
    ''' drawTheDataNow positions and hands on.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection     'this would include items to be plotted between frames when forming levels
    Private headingCLearance As Double

    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean


    Public data As clsraw51Data

    Private _CurrentUsage As String   '(i.e. profile or section)
    Public section As clsSection2        '(only used for section frames)
    Private _editDateTime As String    '(date time of last edit for EACH class so that lists can be distinguished)


    Public lineOnlyStyle As clsPlotDrawAllItems '(PlotValues object with zero for the character heights)
    'the drawing routine can then be based on this
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems

    ''' <summary>
    ''' Only the value 2 is tested, in plotHeadingsAndHorFrame, where it marks the heading as a top
    ''' section.
    ''' </summary>
    Private _bandLocation As Int32   'either top or middle or bottom
    Private _drawDownTopLeaders As Boolean

    ''' <summary>
    ''' Writes the identifier and then the thirteen data fields, each followed by "|". The order
    ''' must match the indices in breakString. Because of the trailing separator, splitting the
    ''' result gives fifteen entries: index 0 is the identifier, 1 to 13 are fields and 14 is empty.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString   'This can exceed 255 characters
        Dim ret As String
        ret = FID & "|"
        With data
            ret = ret & .txtsHeading1 & "|"
            ret = ret & .txtsHeading2 & "|"
            ret = ret & .txtIDrawingID & "|"
            ret = ret & .cboTextLayer & "|"
            ret = ret & .cboTextStyle & "|"
            ret = ret & .txtDTextHeight & "|"
            ret = ret & .txtSTextPrefix & "|"
            ret = ret & .cboDecimals & "|"
            ret = ret & .txtSTextSuffix & "|"
            ret = ret & .txtDRowHeight & "|"
            ret = ret & .cboHeadingLayer & "|"
            ret = ret & .cboHeadingStyle & "|"
            ret = ret & .txtDHeadingHeight & "|"
        End With
        Return ret
    End Function

    ''' <summary>
    ''' Index 0 holds the identifier and is skipped, so fields are read from index 1 onward in the
    ''' order makeString writes them.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim list() As String
        list = Split(param, "|", -1, CompareMethod.Text)

        ' From here, any failed conversion or missing index moves on to the next line and leaves
        ' that field at its previous value. For example, a height of "abc" or a string with only
        ' five entries leaves the remaining fields unchanged.
        On Error Resume Next
        With data
            .txtsHeading1 = list(1)
            .txtsHeading2 = list(2)
            ' Val reads any leading number and yields 0 for text with none, so the drawing ID
            ' becomes 0 rather than raising an error.
            .txtIDrawingID = CInt(Val(list(3)))
            .cboTextLayer = list(4)
            .cboTextStyle = list(5)
            .txtDTextHeight = CDbl(list(6))
            .txtSTextPrefix = list(7)
            .cboDecimals = list(8)
            .txtSTextSuffix = list(9)
            .txtDRowHeight = CDbl(list(10))
            .cboHeadingLayer = list(11)
            .cboHeadingStyle = list(12)
            .txtDHeadingHeight = CDbl(list(13))
        End With
    End Sub


    ''' <summary>
    ''' makeString writes this fixed identifier as entry 0.
    ''' </summary>
    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString51"
        End Get
    End Property

    ''' <summary>
    ''' The label and the first heading are joined without a separator. With the constructor
    ''' defaults the result is "Option 51Option 51  ".
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        makeFormString = "Option 51"
        makeFormString = makeFormString & data.txtsHeading1 & "  "
        makeFormString = makeFormString & data.txtsHeading2
    End Function

    ''' <summary>
    ''' Draws one vertical frame line per chainage position, taking positions from the common
    ''' settings when they have any and otherwise from the local section settings.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim line As clsAutocadLine
        Dim text As clsAutocadText
        Dim chainagelines As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)

        If Not basicSettings.plotOffsetsSearchSortedDict Is Nothing Then
            chainagelines = basicSettings.plotOffsetsSearchSortedDict
        Else
            chainagelines = localSettingsSection.plotOffsetsSearchSortedDict()
        End If

        For Each kvp As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In chainagelines

            ' A line is cranked when its cranked x differs from its original x by more than 0.01
            ' and this is the last band. It is then drawn in three segments: straight up at the
            ' cranked x, diagonally across to the original x, then up to the ground value.
            If Math.Abs(kvp.Value.crankedScalePosition - kvp.Value.originalScaledPosition) > 0.01 And lastPlotted Then
                'this has shifted vertically downwards and is a cranked line
                Dim rotateTopY = topLineY + basicSettingSection.data.txtDCrankingDistance1
                Dim rotateBottomY As Double

                rotateBottomY = topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' The crank must not end above the ground value, so both bend points are pulled
                ' down. With topLineY 100, distances 5 and 15 and a maximum of 110, rotateBottomY
                ' is 115 and becomes 110, and rotateTopY becomes 100 + 0.5 × 10 = 105.
                If rotateBottomY > kvp.Value.maximumScaledYValue Then  'can not exceed ground line 
                    rotateBottomY = kvp.Value.maximumScaledYValue
                    rotateTopY = topLineY + 0.5 * (rotateBottomY - topLineY)
                End If


                line = New clsAutocadLine()
                line.x1 = kvp.Value.crankedScalePosition
                line.x2 = line.x1
                line.y1 = bottomLineY
                line.y2 = rotateTopY
                line.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)

                line = New clsAutocadLine()
                line.x1 = kvp.Value.crankedScalePosition
                line.y1 = rotateTopY
                line.x2 = kvp.Value.originalScaledPosition
                line.y2 = rotateBottomY
                line.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)

                line = New clsAutocadLine()
                line.x1 = kvp.Value.originalScaledPosition
                line.y1 = rotateBottomY
                line.x2 = kvp.Value.originalScaledPosition
                line.y2 = kvp.Value.maximumScaledYValue
                line.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)
            Else
                ' An uncranked line in the last band runs up to the ground value at that chainage;
                ' in any other band it stops at the band top.
                line = New clsAutocadLine()
                line.x1 = kvp.Value.crankedScalePosition
                line.x2 = line.x1
                line.y1 = bottomLineY
                If lastPlotted Then
                    line.y2 = kvp.Value.maximumScaledYValue
                Else
                    line.y2 = topLineY
                End If

                line.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)
            End If
        Next


    End Sub

    ''' <summary>
    ''' Draws nothing when bands are omitted. Otherwise it copies the heading text, styles, band
    ''' edges, right-hand extent and the shared plotobjects collection into a value object, so the
    ''' shared drawing routine adds its items to this band's collection.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        If plottedInBands() = False Then
            Exit Sub
        End If

        Dim headingvalues As New clsProfilePlotHeadingValues
        With headingvalues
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

            ' A band location of 2 sets topSection; every other value leaves it at its default.
            If bandLocation = 2 Then
                .topSection = True
            End If

        End With
        Call modSectionProfileDrawing.drawHeadingAndFrame(headingvalues, Nothing, 1, 1, globalSettingsSection.topsettings)

    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub

    ''' <summary>
    ''' The top row position is normally overwritten by computeRowPositions, so a value set here
    ''' lasts only until that is next called.
    ''' </summary>
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(value As Double)
            topLineY = value
        End Set
    End Property

    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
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
    ''' Sets default text and heading styles and heights, and creates fresh section settings
    ''' objects. passInSectionClasses may later replace these with shared ones. The row height
    ''' defaults to 0, which setdefaultbandheight treats as using the default band height.
    ''' </summary>
    Public Sub New(ByVal formatting As String)
        data = New clsraw51Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0
            .txtsHeading1 = "Option 51"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
        End With

        ' profilePlotHeadingClearance is read once here and passed on with the heading values.
        headingCLearance = profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection
        ' Both update flags are switched on for the collection before anything is added to it.
        plotobjects.updateLines = True
        plotobjects.updateText = True

        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1
        localSettingsSection = New clsXsectLocal2(formatting)

    End Sub
    ''' <summary>
    ''' These interface members return Nothing, which for Boolean means False and for Integer means
    ''' 0.
    ''' </summary>
    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList
        Return Nothing
    End Function
    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList
        Return Nothing
    End Function
    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList
        Return Nothing
    End Function
    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed
        Return Nothing
    End Function
    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed
        Return Nothing
    End Function
    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed
        Return Nothing
    End Function


    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double,
                                            ByRef miny As Double,
                                            ByRef maxx As Double,
                                            ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False
    End Function

    ''' <summary>
    ''' Keeps a reference to the shared settings; the later plotting steps read positions, layers
    ''' and the maximum x value from it.
    ''' </summary>
    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings

        basicSettings = commonSettings
    End Sub

    ''' <summary>
    ''' Reads and writes the same field that makeString stores at index 3 and drawTheDataNow puts
    ''' into the extended data.
    ''' </summary>
    Public Property drawingID() As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property


    ''' <summary>
    ''' When the omit-bands flag is "1" the band has no height. Otherwise a row height below 0.0001
    ''' counts as unset. For example, a row height of 0 with a default of 8 gives 8, while a row
    ''' height of 12 gives 12.
    ''' </summary>
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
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
    ''' Measures each non-blank heading line with the heading style and height and keeps the larger
    ''' width. A blank line, or a height of 0.001 or less, leaves that width at 0, and omitted bands
    ''' force the result to 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim height1 As Double
        Dim width1 As Double
        Dim width2 As Double

        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
            Exit Sub
        End If

        If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
            ' textSize fills width1 and height1 through ByRef arguments. The height is written to
            ' one shared variable and is not used afterwards.
            clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, width1, height1)
        End If
        If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, width2, height1)
        End If

        headingWidth = Math.Max(width1, width2)

    End Sub

    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(value As Double)
            headingWidth = value
        End Set

    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy,
                                                  profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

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
    ''' Must follow setting RowPositionBottom and setdefaultbandheight. A band height below 0.002
    ''' collapses the band to a line; otherwise, for example, a bottom of 50 and a band of 8 give a
    ''' top of 58.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY 'this should be the same point
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub

    ''' <summary>
    ''' Returns the position it receives unchanged, so this band takes no space for grade or length
    ''' values.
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

    ''' <summary>
    ''' The last band's flag decides whether vertical lines reach the ground value and whether
    ''' cranked lines are drawn.
    ''' </summary>
    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(value As Boolean)
            _lastPlotted = value
        End Set
    End Property

    ''' <summary>
    ''' Bands are drawn unless the omit-bands flag is exactly the string "1"; any other value,
    ''' including empty, counts as plotted.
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

    Public Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition,
                                            commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub

    ''' <summary>
    ''' Sets the collection's translation from the corner and page offsets plus the given offsets.
    ''' It tags the collection with extended data built from the driveway and drawing IDs, then
    ''' appends it to the output list.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer,
                                xoffset As Double,
                                yoffset As Double,
                                plotting As List(Of clsMyObjectCollection),
                                drawTitleBlock As Boolean,
                                cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        'figureoutDrawing position then simply draw
        'for the time being put we can do it on paper but should be fudged  to 1000 m scale - you could always set it up in centimetres

        'adding drivewayid so that you know which driveway to remove from a viwe list shoud this be done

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

        Dim outXdata As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = outXdata.makeString()

        plotting.Add(plotobjects)

    End Sub

    ''' <summary>
    ''' Always reports 0, and the setter discards what it is given.
    ''' </summary>
    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0
        End Get
        Set(value As Double)

        End Set
    End Property

    Public Sub plotMidBand(drivewayID As Integer,
                           xoffset As Double,
                           yoffset As Double,
                           plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotTopBand(drivewayID As Integer,
                           xoffset As Double,
                           yoffset As Double,
                           plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub

    ''' <summary>
    ''' Returns the band's text height, not a measured height.
    ''' </summary>
    Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return data.txtDTextHeight

    End Function

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub

    Public Sub returnOffsets(localSettings As clsXsectLocal2,
                              specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub

    ''' <summary>
    ''' Replaces the settings objects created in the constructor with the caller's, so later band
    ''' and heading checks read the shared form values. The section list argument is not stored.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics,
                                    section As clsSection2,
                                    xsectGlobals As clsXsectGlobals1,
                                    xsectlocal As clsXsectLocal2,
                                    sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses

        Me.section = section
        globalSettingsSection = xsectGlobals
        localSettingsSection = xsectlocal
        basicSettingSection = formBasics

    End Sub


    ''' <summary>
    ''' drawTheDataNow reads this value to decide whether to add the sheet's corner position.
    ''' </summary>
    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(value As String)
            _CurrentUsage = value

        End Set
    End Property

    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers
        Return Nothing
    End Function

    ''' <summary>
    ''' Held per instance so that otherwise identical entries in a list can be told apart.
    ''' </summary>
    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property

    ''' <summary>
    ''' Builds three styles from the band's text settings: normal text, lines only with zero text
    ''' heights, and text laid out through addPlotSettingsRight. They read bandHeight, so
    ''' setdefaultbandheight should run first.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight,
                                  basicSettingSection.data.txtDTextAboveBelowOffset,
                                  1,
                                  1,
                                  bandHeight,
                                  data.cboTextLayer,
                                  data.cboTextStyle,
                                  data.cboTextLayer)

        lineOnlyStyle = New clsPlotDrawAllItems
        ' Zero heights and offsets with empty style names give a style that carries only the band
        ' height and layer.
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer)

        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight,
                                           basicSettingSection.data.txtDTextAboveBelowOffset,
                                           1,
                                           1,
                                           bandHeight,
                                           data.cboTextLayer,
                                           data.cboTextStyle)


    End Sub

    ''' <summary>
    ''' Returns Nothing, which is False, and leaves miny unchanged.
    ''' </summary>
    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum
        Return Nothing
    End Function

    Public Property bandLocation() As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Integer)
            _bandLocation = value
        End Set
    End Property

    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData
        Return Nothing
    End Function

    Public Function imultiFunction11() As Integer Implements IMultiPlotting.imultiFunction11
        Return Nothing
    End Function

    Public Function imultiFunction12() As Integer Implements IMultiPlotting.imultiFunction12
        Return Nothing
    End Function

    Public Function imultiFunction13() As Integer Implements IMultiPlotting.imultiFunction13
        Return Nothing
    End Function

    Public Function imultiFunction14() As Integer Implements IMultiPlotting.imultiFunction14
        Return Nothing
    End Function

    Public Function imultiFunction15() As Integer Implements IMultiPlotting.imultiFunction15
        Return Nothing
    End Function

    Public Function imultiFunction16() As Integer Implements IMultiPlotting.imultiFunction16
        Return Nothing
    End Function

    Public Function imultiFunction17() As Integer Implements IMultiPlotting.imultiFunction17
        Return Nothing
    End Function

    Public Function imultiFunction18() As Integer Implements IMultiPlotting.imultiFunction18
        Return Nothing
    End Function

    Public Function imultiFunction19() As Integer Implements IMultiPlotting.imultiFunction19
        Return Nothing
    End Function

    ''' <summary>
    ''' Stores the flag only; nothing in this class reads it when drawing.
    ''' </summary>
    Public Property drawTopDownLeaders() As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders

        End Get
        Set(value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property

    Public Function isActive() As Integer Implements IMultiPlotting.isActive
        Return Nothing
    End Function

    Public Function imultiFunction3() As Integer Implements IMultiPlotting.imultiFunction3
        Return Nothing
    End Function

    Public Function imultiFunction4() As Integer Implements IMultiPlotting.imultiFunction4
        Return Nothing
    End Function

    Public Function imultiFunction5() As Integer Implements IMultiPlotting.imultiFunction5
        Return Nothing
    End Function

    Public Function imultiFunction6() As Integer Implements IMultiPlotting.imultiFunction6
        Return Nothing
    End Function

    Public Function imultiFunction7() As Integer Implements IMultiPlotting.imultiFunction7
        Return Nothing
    End Function

    Public Function imultiFunction8() As Integer Implements IMultiPlotting.imultiFunction8
        Return Nothing
    End Function

    Public Function imultiFunction9() As Integer Implements IMultiPlotting.imultiFunction9
        Return Nothing
    End Function

    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName
        Return Nothing
    End Function
End Class

''' <summary>
''' Holds the same heading, text and row-height fields that this file's band reads from its data
''' object and stores through makeString.
''' </summary>
Public Class clsraw52Data
    Public txtsHeading1 As String
    Public txtsHeading2 As String
    ''' <summary>
    ''' Whole-number drawing ID, which breakString fills through Val and therefore sets to 0 for
    ''' non-numeric text.
    ''' </summary>
    Public txtIDrawingID As Int32

    Public cboTextLayer As String
    Public cboTextStyle As String
    Public txtDTextHeight As Double
    Public txtSTextPrefix As String
    Public cboDecimals As String
    Public txtSTextSuffix As String
    ''' <summary>
    ''' A value below 0.0001 counts as unset, and the default band height is used in its place.
    ''' </summary>
    Public txtDRowHeight As Double

    Public cboHeadingLayer As String
    Public cboHeadingStyle As String
    Public txtDHeadingHeight As Double

End Class

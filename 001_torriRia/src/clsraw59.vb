' Draws the vertical frame lines and the heading frame for one plotting option on a profile or
' cross-section sheet, and saves and reloads that option's settings. Settings live in the data
' object: makeString writes them as a pipe-delimited record and breakString reads them back. The
' caller supplies shared state through setCommonSettings and passInSectionClasses, sets the band
' height and the bottom row position, and then computeRowPositions derives the top line before the
' frame and heading routines add lines to plotobjects. drawTheDataNow then sets the collection's
' translation and appends it to the caller's plotting list. Option Compare Text makes every string
' comparison here case-insensitive.
Option Compare Text

Public Class clsraw59
    Implements IMultiPlotting
    ''' <summary>
    ''' The constructor creates fresh settings objects, but passInSectionClasses replaces all three
    ''' with the caller's instances, so flags such as chkOmitBands come from whichever object was
    ''' set last.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2
    ''' <summary>
    ''' Width of the heading column, set by computeHeadingTextWidth or by the HeadingTextWidthValue
    ''' setter, and passed to the heading frame.
    ''' </summary>
    Private headingWidth As Double
    ''' <summary>
    ''' Parent common plot data, assigned only by setCommonSettings; the vertical frame and heading
    ''' routines read it, so it has to be set before they run.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Band height in drawing units: zero when bands are omitted, otherwise the row height or the
    ''' caller's default, as chosen in setdefaultbandheight.
    ''' </summary>
    Dim _bandHeight As Double
    Dim _datumLevel As Double

    ''' <summary>
    ''' Row extents: the caller sets the bottom through RowPositionBottom, and computeRowPositions
    ''' derives the top from it.
    ''' </summary>
    Dim bottomLineY As Double
    Dim topLineY As Double
    Dim datum As Double

    ''' <summary>
    ''' Collects every line this option creates; drawTheDataNow sets its translation and hands this
    ''' same instance to the caller's list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    '
    ' just used for profiles...
    '
    Private headingCLearance As Double

    ''' <summary>
    ''' Flags set by the caller; lastPlotted decides whether vertical lines run up to the
    ''' interaction maximum and is passed on to the heading frame.
    ''' </summary>
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean

    Public data As clsraw59Data
    ''' <summary>
    ''' Usage code compared with "X" or "P" in drawTheDataNow to decide whether sheet origin offsets
    ''' are added.
    ''' </summary>
    Private _CurrentUsage As String
    Public section As clsSection2
    Private _editDateTime As String
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    Private _bandLocation As Integer
    Private _drawDownTopLeaders As Boolean
    '
    ' converts all data to string for saving
    '
    Function makeString() As String Implements IMultiPlotting.makeString
        ' Field order matters, because breakString reads the same positions back and ignores the
        ' identifier at index 0. Example with the defaults and a drawing ID of 4:
        ' profileBasicIDString59|Option 59||4|0|Standard|2.5||3||0|0|Standard|3.5| where the
        ' trailing separator yields an empty final element on split.
        makeString = FID & "|"
        makeString = makeString & data.txtsHeading1 & "|"
        makeString = makeString & data.txtsHeading2 & "|"
        makeString = makeString & data.txtIDrawingID & "|"
        makeString = makeString & data.cboTextLayer & "|"
        makeString = makeString & data.cboTextStyle & "|"
        makeString = makeString & data.txtDTextHeight & "|"
        makeString = makeString & data.txtSTextPrefix & "|"
        makeString = makeString & data.cboDecimals & "|"
        makeString = makeString & data.txtSTextSuffix & "|"
        makeString = makeString & data.txtDRowHeight & "|"
        makeString = makeString & data.cboHeadingLayer & "|"
        makeString = makeString & data.cboHeadingStyle & "|"
        makeString = makeString & data.txtDHeadingHeight & "|"

    End Function
    '
    ' breaks the string down after opening...
    '
    Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim bits() As String = Split(param, "|")
        ' Under resume-next handling, a short record or a field that fails CDbl conversion skips
        ' only that assignment. The existing value stays in place, which is the constructor
        ' default for a new object, and no error reaches the caller.
        On Error Resume Next
        data.txtsHeading1 = bits(1)
        data.txtsHeading2 = bits(2)
        ' Val reads the leading numeric part, so a non-numeric field becomes 0 instead of raising
        ' an error, unlike the CDbl fields.
        data.txtIDrawingID = Val(bits(3))
        data.cboTextLayer = bits(4)
        data.cboTextStyle = bits(5)
        data.txtDTextHeight = CDbl(bits(6))
        data.txtSTextPrefix = bits(7)
        data.cboDecimals = bits(8)
        data.txtSTextSuffix = bits(9)
        data.txtDRowHeight = CDbl(bits(10))
        data.cboHeadingLayer = bits(11)
        data.cboHeadingStyle = bits(12)
        data.txtDHeadingHeight = CDbl(bits(13))

    End Sub
    ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            FID = "profileBasicIDString59"
        End Get
    End Property
    ' 
    ' form string
    ''
    Function makeFormString() As String Implements IMultiPlotting.makeFormString
        ' No separator follows the prefix, so with the default headings the result is "Option
        ' 59Option 59" followed by two spaces.
        makeFormString = "Option 59"
        makeFormString = makeFormString & data.txtsHeading1 & "  "
        makeFormString = makeFormString & data.txtsHeading2
    End Function
    '
    ' plot the general profile frames
    '
    Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim line1 As clsAutocadLine
        Dim text1 As clsAutocadText
        Dim fromSectionProfileDictionary As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)

        ' Offsets from the common data take precedence; the local section settings are used only
        ' when the common data has no dictionary.
        If basicSettings.plotOffsetsSearchSortedDict Is Nothing Then
            fromSectionProfileDictionary = localSettingsSection.plotOffsetsSearchSortedDict

        Else
            fromSectionProfileDictionary = basicSettings.plotOffsetsSearchSortedDict

        End If
        '
        ' from the lowest to the highest...
        '
        For Each ele In fromSectionProfileDictionary
            '
            ' need to see if the drive interacts with other sections on either side of it's maximum Y value
            ' line on left...
            If Math.Abs(ele.Value.crankedScalePosition - ele.Value.originalScaledPosition) > 0.01 And lastPlotted Then
                '
                ' need two lines here ... first go up half way to the clearance height....
                '
                Dim offsetToLine2 As Double = topLineY + basicSettingSection.data.txtDCrankingDistance1
                Dim offsetToTOp As Double = topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' If the upper cranking height would overshoot the interaction maximum, the
                ' diagonal ends at the maximum and its start drops to halfway between the top line
                ' and that maximum. With topLineY 10 and maximum 14, the top becomes 14 and the
                ' knee becomes 12.
                If offsetToTOp > ele.Value.maximumScaledYValue Then
                    offsetToTOp = ele.Value.maximumScaledYValue
                    offsetToLine2 = topLineY + (0.5 * (offsetToTOp - topLineY))
                End If


                line1 = New clsAutocadLine
                line1.x1 = ele.Value.crankedScalePosition
                line1.x2 = line1.x1
                line1.y1 = bottomLineY
                line1.y2 = offsetToLine2


                ' Every frame line goes on the basic linework layer from the common data.
                line1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line1)
                '
                ' need two lineshere .. starting at the clearance height....
                '
                line1 = New clsAutocadLine
                line1.x1 = ele.Value.crankedScalePosition
                line1.y1 = offsetToLine2
                line1.x2 = ele.Value.originalScaledPosition
                line1.y2 = offsetToTOp
                line1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line1)
                '
                ' finally one line from the clearance height to the maximum point on the inrearcion.
                '
                line1 = New clsAutocadLine
                line1.x1 = ele.Value.originalScaledPosition
                line1.y1 = offsetToTOp
                line1.x2 = ele.Value.originalScaledPosition
                line1.y2 = ele.Value.maximumScaledYValue
                line1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line1)

            Else
                '
                ' just one lien here
                '
                line1 = New clsAutocadLine
                ' Positions that are not cranked, or bands that are not last, get a single
                ' vertical at the cranked x. It runs up to the interaction maximum for the last
                ' band and only to the band's top line otherwise.
                line1.x1 = ele.Value.crankedScalePosition
                line1.x2 = line1.x1
                line1.y1 = bottomLineY
                If lastPlotted Then
                    line1.y2 = ele.Value.maximumScaledYValue
                Else
                    line1.y2 = topLineY
                End If
                line1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line1)
            End If

        Next
    End Sub
    '
    ' plots the headings and the frame at the top
    '

    Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        ' Nothing is drawn when the omit-bands flag is "1". Otherwise the values below are copied
        ' into a heading object, so computeRowPositions and computeHeadingTextWidth need to have
        ' run first for the row lines and width to be current.
        If plottedInBands = False Then Exit Sub
        Dim profileHeadings As New clsProfilePlotHeadingValues
        With profileHeadings
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle

            .bottomLineY = bottomLineY
            .topLineY = topLineY

            .plotobjects = plotobjects
            ' Both the maximum x and the right offset take the largest plotted x from the common
            ' data.
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2
            ._bandHeight = _bandHeight
            '
            ' missing bits
            '
            .txtDHeadingHeight = data.txtDHeadingHeight     ' size of text heading
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettings.maximumXValuePlotted

            ' Only band location 2 marks the heading as a top section; any other value leaves the
            ' object's default.
            If bandLocation = 2 Then
                .topSection = True
            End If

        End With
        '
        ' this routine is a public function in modSectionProfileDrawing
        '
        drawHeadingAndFrame(profileHeadings, Nothing, 1, 1, globalSettingsSection.topsettings)
    End Sub

    Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
    End Sub

    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(ByVal value As Double)
            topLineY = value
        End Set
    End Property

    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(ByVal value As Double)
            bottomLineY = value
        End Set
    End Property
    '
    ' a dummy sub to implement the methods in sub
    '
    Sub setUpData() Implements IMultiPlotting.setupdata
    End Sub

    ''' <summary>
    ''' formatting goes straight to the local section settings. The defaults below are what
    ''' breakString leaves in place for any field it cannot read.
    ''' </summary>
    Sub New(ByVal formatting As String)
        '
        ' create storage
        '
        data = New clsraw59Data
        ' 
        ' set up defaults
        '
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0
            .txtsHeading1 = "Option 59"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
        End With

        ' Heading clearance is taken from a shared value at construction and passed to each
        ' heading frame.
        headingCLearance = profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection
        ' Both update flags are switched on for the collection that receives this option's lines.
        plotobjects.updateLines = True
        plotobjects.updateText = True
        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1
        localSettingsSection = New clsXsectLocal2(formatting)
    End Sub
    Function addAlignmentToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function
    '
    ' adds the layers used by this class to an external list
    '
    Function addLayerToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function
    Function addSUrfaceToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function
    Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function
    Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function
    Function surfaceUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function
    Function returnMaxMinVals(ByRef minx As Double,
                              ByRef miny As Double,
                              ByRef maxx As Double,
                              ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals

        ' Reports no extents: returns False and leaves all four ByRef values as the caller passed
        ' them.
        Return False

    End Function
    Function returnMaxMinValsScaled(ByRef minx As Double,
                                    ByRef miny As Double,
                                    ByRef maxx As Double,
                                    ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

        Return False

    End Function
    '
    ' supplies link to parent storage
    '
    Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        ' Stores the parent data read by the vertical frame and heading routines; call this before
        ' either of them.
        basicSettings = commonSettings
    End Sub
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            ' The drawing ID lives in the data object, so it is saved and restored with the other
            ' fields.
            Return data.txtIDrawingID
        End Get
        Set(ByVal value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property

    Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        ' Omitted bands force a height of zero. Otherwise a row height below 0.0001 means the
        ' caller's default is used. Example: row height 0 with default 8 gives 8, and row height
        ' 12 gives 12.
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
    '
    ' computes the widt of the vertical band .... 
    '
    Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth

        ' Width is the wider of the two heading lines, measured with the heading style and height.
        ' A blank line, or a height of 0.001 or less, is not measured and counts as 0, so two
        ' blank headings give a width of 0.
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
        Else
            Dim width1 As Double
            Dim width2 As Double
            Dim height1 As Double
            If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, width1, height1)
            If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, width2, height1)
            headingWidth = Math.Max(width1, width2)
        End If
    End Sub

    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get

        Set(ByVal value As Double)
            headingWidth = value
        End Set
    End Property

    Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    '
    ' height of the band
    '
    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(ByVal value As Double)
            _bandHeight = value
        End Set
    End Property

    Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        ' Band heights below 0.002 collapse the row so the top equals the bottom. Example: bottom
        ' 50 and height 8 give a top of 58. Run this after setdefaultbandheight and after the
        ' bottom position is set.
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub
    '
    ' only plot data once ... if in profile - only once;
    ' in xsects, once for top band and once for bottom band
    '
    Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        ' Takes no space in that layout: the incoming position is returned unchanged.
        Return lastPosition
    End Function
    '
    ' only plot date once ...
    '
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
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            '
            ' only plot once if in sections....
            '
            If basicSettingSection.data.chkOmitBands = "1" Then
                Return False
            Else

                Return True
            End If

        End Get

    End Property
    Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub
    Sub maximumYatChainagePositions(ByVal chainage As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions


    End Sub
    '
    ' trans all the objects here
    '
    Sub drawTheDataNow(ByVal drivewayID As Integer,
                            ByVal xoffset As Double,
                            ByVal yoffset As Double,
                            ByVal plotting As List(Of clsMyObjectCollection),
                            ByVal drawTitleBlock As Boolean,
                            ByVal cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

        ' Under Option Compare Text, lower-case "x" or "p" also match. For these usages the local
        ' sheet's left corner is added. Example: corner 10, page 200, offset 5 and sheet left 30
        ' give an x translation of 245, or 215 for other usages.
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

        '
        ' set storage id
        '
        Dim temPstorageX As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = temPstorageX.makeString
        '
        ' store for plotting
        '
        plotting.Add(plotobjects)

    End Sub

    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            ' Always reports 0; values written to the setter are discarded.
            Return 0
        End Get
        Set(ByVal value As Double)

        End Set
    End Property

    Sub plotMidBand(ByVal drivewayID As Integer,
                          ByVal xoffset As Double,
                          ByVal yoffset As Double,
                          ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Sub plotTopBand(ByVal drivewayID As Integer,
                          ByVal xoffset As Double,
                          ByVal yoffset As Double,
                          ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub

    Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        ' The band's vertical text height is the option's text height, which defaults to 2.5.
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

    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        ' Replaces the section and all three settings objects created in the constructor; the
        ' section list argument is not kept.
        Me.section = section
        globalSettingsSection = xsectGlobals
        localSettingsSection = xsectlocal
        basicSettingSection = formBasics
    End Sub

    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(ByVal value As String)
            ' Read by drawTheDataNow, so set it before drawing to get the right origin offsets.
            _CurrentUsage = value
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

    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        ' All three styles take bandHeight when they are created, so run this after the band
        ' height is settled.
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight,
                                  basicSettingSection.data.txtDTextAboveBelowOffset,
                                  1.0,
                                  1.0,
                                  bandHeight,
                                  data.cboTextLayer,
                                  data.cboTextStyle,
                                  data.cboTextLayer)
        lineOnlyStyle = New clsPlotDrawAllItems
        ' The line-only style has zero text sizes and empty layer and style names, and keeps only
        ' the band height and the text layer.
        lineOnlyStyle.addPlotSettings(0.0,
                                  0.0,
                                  0.0,
                                  0.0,
                                  bandHeight,
                                  "",
                                  "",
                                  data.cboTextLayer)

        leftTextStyle = New clsPlotDrawAllItems
        ' Same text settings as textStyle, but set up through the right-hand variant, which takes
        ' no trailing layer argument.
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight,
                                  basicSettingSection.data.txtDTextAboveBelowOffset,
                                  1.0,
                                  1.0,
                                  bandHeight,
                                  data.cboTextLayer,
                                  data.cboTextStyle)

    End Sub

    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function

    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(ByVal value As Integer)
            ' Stored as given; in plotHeadingsAndHorFrame only the value 2 changes behaviour.
            _bandLocation = value
        End Set
    End Property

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

    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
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

    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
End Class

' Defines one band row of a profile or cross-section plot behind the IMultiPlotting interface, and
' a plain data holder at the end. The row keeps its heading and text settings in data, writes them
' to a pipe-separated string that starts with FID, and reads them back by position. Before
' plotting, setCommonSettings must store the shared settings, RowPositionBottom must be set, and
' setdefaultbandheight must run before computeRowPositions so that topLineY can be derived.
' plotVerticalFrameAndText and plotHeadingsAndHorFrame then fill plotobjects with lines, and
' drawTheDataNow sets its translation and appends it to the caller's list. Option Compare Text
' makes string comparisons here, such as the _CurrentUsage checks, ignore case.
Option Compare Text

Public Class clsraw61
    Implements IMultiPlotting

    ''' <summary>
    ''' Built fresh in New and replaced by passInSectionClasses; its chkOmitBands value of "1" turns
    ''' off band height, heading width and heading drawing.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2

    Dim headingWidth As Double
    ''' <summary>
    ''' Set only by setCommonSettings, so it is Nothing until then; both plotting routines read it
    ''' without a check.
    ''' </summary>
    Dim basicSettings As clsFrmProfilePlotCommonData


    ''' <summary>
    ''' Left at 0 when bands are omitted; computeRowPositions adds it to bottomLineY to get
    ''' topLineY.
    ''' </summary>
    Dim _bandHeight As Double
    Dim _datumLevel As Double
    ''' <summary>
    ''' Bottom and top of this row's band in plot units, set through RowPositionBottom and
    ''' RowPositionTop or derived by computeRowPositions.
    ''' </summary>
    Dim bottomLineY As Double
    Dim topLineY As Double
    Dim datum As Double 'datum for level plot.

    ''' <summary>
    ''' Receives every line added by this row; New enables updateLines and updateText, and
    ''' drawTheDataNow appends this same object to the output list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Dim headingCLearance As Double
    Dim _firstPlotted As Boolean
    ''' <summary>
    ''' When True, vertical lines run up to each chainage's maximum scaled Y and cranked leaders are
    ''' drawn; otherwise lines stop at topLineY.
    ''' </summary>
    Dim _lastPlotted As Boolean
    Public data As clsraw61Data
    ''' <summary>
    ''' A value of "X" or "P" (either case) makes drawTheDataNow add the sheet origin from
    ''' localSettingsSection.
    ''' </summary>
    Dim _CurrentUsage As String
    Public section As clsSection2
    Dim _editDateTime As String
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    ''' <summary>
    ''' A value of 2 marks the heading as a top section in plotHeadingsAndHorFrame.
    ''' </summary>
    Dim _bandLocation As Integer
    Dim _drawDownTopLeaders As Boolean

    ''' <summary>
    ''' Field order must match the indices read by breakString: FID is index 0 and the 13 settings
    ''' are 1 to 13, each followed by "|". With the constructor defaults this gives
    ''' "profileBasicIDString61|Option 61||0|0|Standard|2.5||3||0|0|Standard|3.5|". Numbers are
    ''' turned into text by VB conversion, so their decimal separator follows the current culture.
    ''' </summary>
    Function makeString() As String Implements IMultiPlotting.makeString
        Dim theString As String = FID & "|"
        theString = theString & data.txtsHeading1 & "|"
        theString = theString & data.txtsHeading2 & "|"
        theString = theString & data.txtIDrawingID & "|"
        theString = theString & data.cboTextLayer & "|"
        theString = theString & data.cboTextStyle & "|"
        theString = theString & data.txtDTextHeight & "|"
        theString = theString & data.txtSTextPrefix & "|"
        theString = theString & data.cboDecimals & "|"
        theString = theString & data.txtSTextSuffix & "|"
        theString = theString & data.txtDRowHeight & "|"

        theString = theString & data.cboHeadingLayer & "|"
        theString = theString & data.cboHeadingStyle & "|"
        theString = theString & data.txtDHeadingHeight & "|"

        Return theString
    End Function
    ''' <summary>
    ''' Index 0 holds the FID and is skipped. Element positions must agree with makeString.
    ''' </summary>
    Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim theList() As String = Split(param, "|")
        ' If the string holds fewer fields, or a numeric field cannot be converted, that
        ' assignment is skipped and the field keeps its previous value instead of raising an
        ' error.
        On Error Resume Next

        data.txtsHeading1 = theList(1)
        data.txtsHeading2 = theList(2)
        ' Val reads the leading number and gives 0 for non-numeric text, so a bad drawing ID
        ' becomes 0 rather than an error.
        data.txtIDrawingID = Val(theList(3))
        data.cboTextLayer = theList(4)
        data.cboTextStyle = theList(5)
        data.txtDTextHeight = theList(6)
        data.txtSTextPrefix = theList(7)
        data.cboDecimals = theList(8)
        data.txtSTextSuffix = theList(9)
        data.txtDRowHeight = theList(10)

        data.cboHeadingLayer = theList(11)
        data.cboHeadingStyle = theList(12)
        data.txtDHeadingHeight = theList(13)
    End Sub

    ''' <summary>
    ''' Constant tag written as the first field of makeString's output.
    ''' </summary>
    ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString61"
        End Get
    End Property

    ''' <summary>
    ''' The heading lines are appended directly after "Option 61" with no separator, so with
    ''' defaults the result is "Option 61Option 61  ".
    ''' </summary>
    Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim theString As String = "Option 61"

        theString &= data.txtsHeading1 & "  "
        theString &= data.txtsHeading2

        Return theString
    End Function



    ''' <summary>
    ''' Draws one vertical line per chainage position through this band, or a three-segment cranked
    ''' leader where the cranked and original positions differ on the last plotted row. It needs
    ''' setCommonSettings to have run first.
    ''' </summary>
    Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText


        Dim ln As clsAutocadLine
        Dim us As clsAutocadText

        Dim newDictionary As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)

        ' The shared search dictionary from the common settings takes precedence; the local
        ' section's dictionary is used only when the shared one is Nothing.
        If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then

            'create the search dictionary requested
            newDictionary = basicSettings.plotOffsetsSearchSortedDict

        Else
            newDictionary = localSettingsSection.plotOffsetsSearchSortedDict
        End If

        ' SortedDictionary returns entries in key order, which sets only the order in which lines
        ' are added to plotobjects.
        For Each chainage As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In newDictionary


            'find vertical lines

            If Math.Abs(chainage.Value.crankedScalePosition - chainage.Value.originalScaledPosition) > 0.01 And lastPlotted Then
                ' midY is where the crank starts and botToMid is where it ends, both measured up
                ' from topLineY. Example: topLineY 10, distances 3 and 6, maximum Y 14 gives
                ' botToMid 16, which is clamped to 14, and midY becomes 10 + 0.5 * 4 = 12.
                Dim midY As Double = topLineY + basicSettingSection.data.txtDCrankingDistance1
                Dim botToMid As Double = topLineY + basicSettingSection.data.txtdCrankingDistance2
                If botToMid > chainage.Value.maximumScaledYValue Then
                    botToMid = chainage.Value.maximumScaledYValue
                    midY = topLineY + 0.5 * (botToMid - topLineY)
                End If


                ' First segment: vertical at the cranked position from the band bottom up to midY.
                ln = New clsAutocadLine
                ln.x1 = chainage.Value.crankedScalePosition
                ln.x2 = ln.x1
                ln.y1 = bottomLineY
                ln.y2 = midY
                ln.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer

                plotobjects.linesADD(ln)

                ' Second segment: the diagonal from the cranked position at midY across to the
                ' original position at botToMid.
                ln = New clsAutocadLine
                ln.x1 = chainage.Value.crankedScalePosition
                ln.y1 = midY
                ln.x2 = chainage.Value.originalScaledPosition
                ln.y2 = botToMid
                ln.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(ln)


                ' Third segment: vertical at the original position from botToMid up to the
                ' chainage's maximum Y.
                ln = New clsAutocadLine
                ln.x1 = chainage.Value.originalScaledPosition
                ln.y1 = botToMid
                ln.x2 = chainage.Value.originalScaledPosition
                ln.y2 = chainage.Value.maximumScaledYValue
                ln.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(ln)

            Else
                ' Without a crank, one vertical is drawn at the cranked position. It runs to the
                ' maximum Y on the last plotted row and otherwise stops at the band top, even
                ' where the positions differ.
                ln = New clsAutocadLine
                ln.x1 = chainage.Value.crankedScalePosition
                ln.x2 = ln.x1
                ln.y1 = bottomLineY
                If lastPlotted = True Then
                    ln.y2 = chainage.Value.maximumScaledYValue
                Else
                    ln.y2 = topLineY
                End If
                ln.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer

                plotobjects.linesADD(ln)
            End If

        Next 'For Each chainage

        Return
    End Sub

    ''' <summary>
    ''' Does nothing when bands are omitted. Otherwise it packs the row geometry, heading text and
    ''' layers into a clsProfilePlotHeadingValues and passes it with plotobjects to
    ''' drawHeadingAndFrame. Both _MaxXValue and rightXOffset take the largest plotted X from the
    ''' common settings.
    ''' </summary>
    Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

        If plottedInBands = False Then Exit Sub

        Dim newHeading As New clsProfilePlotHeadingValues
        With newHeading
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

            ' Any other band location leaves topSection at the heading object's default.
            If bandLocation = 2 Then .topSection = True
        End With

        drawHeadingAndFrame(newHeading, Nothing, 1, 1, globalSettingsSection.topsettings)


        Return
    End Sub
    Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
        Return
    End Sub

    Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(value As Double)
            topLineY = value
        End Set
    End Property

    Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(value As Double)
            bottomLineY = value
        End Set
    End Property

    Sub setUpData() Implements IMultiPlotting.setUpData
        Return
    End Sub

    ''' <summary>
    ''' Gives the row its default text, heading and layer settings, and a new line collection. The
    ''' three settings sections built here are used until passInSectionClasses supplies others;
    ''' formatting is passed only to the local section.
    ''' </summary>
    Public Sub New(ByVal formatting As String)
        data = New clsraw61Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5

            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""

            .txtDRowHeight = 0

            .txtsHeading1 = "Option 61"
            .txtsHeading2 = ""

            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5


        End With

        ' The heading clearance comes from profilePlotHeadingClearance and is passed on unchanged
        ' in plotHeadingsAndHorFrame.
        Me.headingCLearance = profilePlotHeadingClearance

        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True

        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1
        localSettingsSection = New clsXsectLocal2(formatting)
    End Sub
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
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals


    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function
    ''' <summary>
    ''' Must be called before plotVerticalFrameAndText or plotHeadingsAndHorFrame, which read
    ''' basicSettings.
    ''' </summary>
    Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub

    Property drawingID() As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(ByVal value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property

    ''' <summary>
    ''' Order of precedence: omitted bands give 0; a row height below 0.0001 falls back to the
    ''' passed default; otherwise the row's own height is used. Example: row height 0 with default 8
    ''' gives 8, and row height 12 gives 12.
    ''' </summary>
    Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight

        If basicSettingSection.data.chkOmitBands = "1" Then
            _bandHeight = 0
            Return
        End If

        If data.txtDRowHeight < 0.0001 Then
            _bandHeight = bandHeight
            Return
        End If

        _bandHeight = data.txtDRowHeight

        Return
    End Sub
    ''' <summary>
    ''' Measures each heading line only when it is non-blank and the heading height exceeds 0.001,
    ''' so a skipped line keeps a width of 0. The wider line sets headingWidth, and the measured
    ''' height h is discarded.
    ''' </summary>
    Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim lineWidth As Double
        Dim lineWidth2 As Double
        Dim h As Double

        ' With bands omitted no heading is drawn, so its width is forced to 0.
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
            Return
        End If

        If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, lineWidth, h)
        If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, lineWidth2, h)

        headingWidth = Math.Max(lineWidth, lineWidth2)

    End Sub

    Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(ByVal value As Double)
            headingWidth = value
        End Set
    End Property
    Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS
        Return
    End Sub
    Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(ByVal value As Double)
            _bandHeight = value
        End Set
    End Property
    ''' <summary>
    ''' Needs bottomLineY and _bandHeight to be set first. Example: bottom 100 and band 8 give top
    ''' 108; a band under 0.002, such as 0 when bands are omitted, gives a zero-height row with top
    ''' equal to bottom.
    ''' </summary>
    Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

        If _bandHeight < 0.002 Then topLineY = bottomLineY Else topLineY = bottomLineY + _bandHeight
        Return
    End Sub
    Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition
    End Function

    Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(ByVal value As Boolean)
            _firstPlotted = value
        End Set
    End Property
    Property lastPlotted As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(ByVal value As Boolean)
            _lastPlotted = value
        End Set
    End Property
    ''' <summary>
    ''' Derived only from chkOmitBands; any value other than "1" counts as plotted in bands.
    ''' </summary>
    ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get

            If basicSettingSection.data.chkOmitBands = "1" Then Return False

            Return True
        End Get
    End Property
    Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub

    Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub
    ''' <summary>
    ''' Sets the collection's translation from the corner and page offsets plus the caller's
    ''' offsets. Example: for usage "x", corner 5, page 0, xoffset 20 and sheet xleft 3 give xTrans
    ''' 28; other usages leave out the sheet origin. The collection is then tagged with the driveway
    ''' and drawing IDs and appended to plotting.
    ''' </summary>
    Sub drawTheDataNow(ByVal drivewayID As Integer, xoffset As Double, yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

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

        ' The XDATA string combines drivewayID with this row's drawing ID, so the same row drawn
        ' for different driveways is tagged differently.
        Dim dv As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = dv.makeString

        plotting.Add(plotobjects)

        Return
    End Sub
    Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
        Get

        End Get
        Set(ByVal rowValue As Double)


        End Set
    End Property

    Sub plotMidBand(ByVal drivewayID As Integer, xoffset As Double, yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand
        Return
    End Sub
    Sub plotTopBand(ByVal drivewayID As Integer, xoffset As Double, yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand
        Return
    End Sub
    ''' <summary>
    ''' Returns the band text height from data, 2.5 unless changed.
    ''' </summary>
    Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return data.txtDTextHeight
    End Function

    Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
        Return
    End Sub
    Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub
    Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
        Return
    End Sub
    Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection
        Return
    End Sub

    ''' <summary>
    ''' Replaces the section and the three settings sections given to New, so later band-height,
    ''' heading and origin calculations read the caller's objects.
    ''' </summary>
    Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        Me.globalSettingsSection = xsectGlobals
        Me.localSettingsSection = xsectlocal
        Me.basicSettingSection = formBasics

    End Sub

    Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(value As String)
            _CurrentUsage = value
        End Set
    End Property

    Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers


    End Function

    Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the three text and line styles from the current band height, so it should run after
    ''' setdefaultbandheight. textStyle passes the text layer twice; lineOnlyStyle has zero text
    ''' sizes and empty style names and only a layer; leftTextStyle uses addPlotSettingsRight.
    ''' </summary>
    Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

        textStyle = New clsPlotDrawAllItems
        With basicSettingSection.data

            textStyle.addPlotSettings(data.txtDTextHeight, _
                                      basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, Me.bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)
        End With

        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, _
                                      Me.bandHeight, "", "", data.cboTextLayer)


        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, _
                                  basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, Me.bandHeight, data.cboTextLayer, data.cboTextStyle)
    End Sub
    Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum
    End Function


    Property bandLocation As Integer Implements IMultiPlotting.bandLocation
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

    Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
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

    Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists
    End Sub


    Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName
    End Function
End Class

''' <summary>
''' Plain holder with the same field names as the settings written by makeString. Fields starting
''' txtS or cbo are strings, txtD are doubles and txtI is an integer.
''' </summary>
Public Class clsraw62Data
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

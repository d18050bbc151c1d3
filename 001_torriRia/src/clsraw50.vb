' Draws one plotting band of a profile or section sheet through the IMultiPlotting interface, and
' keeps its form settings in data, which it can write to and read from a pipe-delimited string. A
' caller sets the bottom row position, calls setdefaultbandheight and then computeRowPositions to
' derive topLineY, and must call setCommonSettings before plotVerticalFrameAndText or
' plotHeadingsAndHorFrame, because both read basicSettings. Those plot methods add lines and
' headings to the shared plotobjects collection. drawTheDataNow then applies the sheet offsets to
' that collection and appends it to the caller's output list. Option Compare Text makes the string
' tests on chkOmitBands and CurrentUsage case-insensitive.
Option Compare Text
Imports TD_Mgd
Imports rendaRo



Public Class clsraw50
    Implements IMultiPlotting
    ''' <summary>
    ''' The section objects made in New are replaced by the instances handed to
    ''' passInSectionClasses. chkOmitBands, the cranking distances and the text offset are read from
    ''' basicSettingSection.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2
    ''' <summary>
    ''' Width of the wider heading line, set by computeHeadingTextWidth or HeadingTextWidthValue and
    ''' passed to the heading drawing; it is 0 when bands are omitted.
    ''' </summary>
    Private headingWidth As Double
    ''' <summary>
    ''' Stays Nothing until setCommonSettings runs.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData ' profile plot common settings basic settings object (clspbasicsettings)

    ''' <summary>
    ''' Height of this band, set by setdefaultbandheight or the bandHeight property;
    ''' computeRowPositions turns it into topLineY.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' Lower and upper band edges in scaled plot units; topLineY is derived from bottomLineY unless
    ''' it is set directly through RowPositionTop.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double


    ''' <summary>
    ''' Collects the frame lines and headings drawn by the plot methods; drawTheDataNow sets its
    ''' translation and adds it to the output list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double

    ''' <summary>
    ''' _lastPlotted decides whether vertical frame lines stop at this band's top or run up to each
    ''' position's maximum Y, and whether cranked doglegs are drawn.
    ''' </summary>
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean

    Public data As clsraw50Data ' settings for the plot form

    ''' <summary>
    ''' Writes FID and then every setting in a fixed order, each followed by "|". breakString reads
    ''' fields 1 to 13 by index, so this order must match it, and a text value containing "|" would
    ''' shift every later field. With constructor defaults and drawing ID 0 the result is
    ''' profileBasicIDString50|Option 50||0|0|Standard|2.5||3||0|0|Standard|3.5|.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim result As String
        result = FID & "|"
        result = result & data.txtsHeading1 & "|"
        result = result & data.txtsHeading2 & "|"
        result = result & CStr(data.txtIDrawingID) & "|"
        result = result & data.cboTextLayer & "|"
        result = result & data.cboTextStyle & "|"
        result = result & CStr(data.txtDTextHeight) & "|"
        result = result & data.txtSTextPrefix & "|"
        result = result & data.cboDecimals & "|"
        result = result & data.txtSTextSuffix & "|"
        result = result & CStr(data.txtDRowHeight) & "|"
        result = result & data.cboHeadingLayer & "|"
        result = result & data.cboHeadingStyle & "|"
        result = result & CStr(data.txtDHeadingHeight) & "|"
        Return result
    End Function

    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim parts() As String = Split(param, "|")
        ' Field 0 (the FID) is skipped. With Resume Next, a missing field in a short string, or a
        ' number CDbl cannot parse, just skips that assignment and keeps the earlier value; for
        ' example "profileBasicIDString50|A|B" sets only the two headings.
        On Error Resume Next
        data.txtsHeading1 = parts(1)
        data.txtsHeading2 = parts(2)
        ' Val, unlike CDbl, does not fail on text: it reads leading digits, so "12abc" gives 12
        ' and "abc" gives 0.
        data.txtIDrawingID = CInt(Val(parts(3)))
        data.cboTextLayer = parts(4)
        data.cboTextStyle = parts(5)
        data.txtDTextHeight = CDbl(parts(6))
        data.txtSTextPrefix = parts(7)
        data.cboDecimals = parts(8)
        data.txtSTextSuffix = parts(9)
        data.txtDRowHeight = CDbl(parts(10))
        data.cboHeadingLayer = parts(11)
        data.cboHeadingStyle = parts(12)
        data.txtDHeadingHeight = CDbl(parts(13))
    End Sub

    ''' <summary>
    ''' Constant tag written as field 0 by makeString.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString50"
        End Get
    End Property

    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        ' Heading1 is appended with no separator after the prefix, so the defaults give "Option
        ' 50Option 50  ".
        Dim result As String = "Option 50"
        result = result & data.txtsHeading1 & "  "
        result &= data.txtsHeading2
        Return result
    End Function

    ''' <summary>
    ''' formatting is passed only to the local section settings. txtDRowHeight starts at 0, which
    ''' makes setdefaultbandheight fall back to the caller's default band height; txtIDrawingID is
    ''' left at 0.
    ''' </summary>
    Public Sub New(ByVal formatting As String)


        data = New clsraw50Data ' settings for the plot form
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0.0#
            .txtsHeading1 = "Option 50"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
        End With

        ' The clearance is copied once here, so later changes to profilePlotHeadingClearance do
        ' not reach this instance.
        headingCLearance = profilePlotHeadingClearance ' the clearance between the heading line and the profile image
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True

        basicSettingSection = New clsfrmProfBasics()
        globalSettingsSection = New clsXsectGlobals1 ' global variables common to sections and profiles
        localSettingsSection = New clsXsectLocal2(formatting) ' xsect local variables and labels and section collected variables

    End Sub

    ''' <summary>
    ''' Draws one vertical frame line, or dogleg, per chainage position, starting at bottomLineY. It
    ''' needs basicSettings set and row positions computed first.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim aline As clsAutocadLine
        Dim atext As clsAutocadText
        Dim csp As clsfrmprofilePlotChainagePosition
        Dim plotoffsetContainer As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        ' Positions from the common settings take priority; the local section settings supply them
        ' only when the common dictionary is Nothing.
        If Not basicSettings.plotOffsetsSearchSortedDict Is Nothing Then
            plotoffsetContainer = basicSettings.plotOffsetsSearchSortedDict
        Else : plotoffsetContainer = localSettingsSection.plotOffsetsSearchSortedDict()
        End If

        For Each keyvalue In plotoffsetContainer
            csp = keyvalue.Value
            ' On the last band, a position shifted by more than 0.01 in X gets a three-part
            ' dogleg. The first part runs vertically at the cranked X up to topTextY, the second
            ' slants across to the original X at bottomText, and the third runs vertically up to
            ' the position's maximum Y. And evaluates both sides; if either is false, the single
            ' line below is drawn instead.
            If Math.Abs(csp.crankedScalePosition - csp.originalScaledPosition) > 0.01 And _lastPlotted Then      ' within 10th of a mm is same position
                Dim topTextY As Double
                Dim bottomText As Double
                topTextY = topLineY + Me.basicSettingSection.data.txtDCrankingDistance1
                bottomText = topLineY + Me.basicSettingSection.data.txtdCrankingDistance2
                ' If the second cranking distance would reach above the position's maximum Y, the
                ' slant ends at that maximum and the bend moves halfway up. For example, topLineY
                ' 100, distances 5 and 15 and maximum 108 give bottomText 108 and topTextY 104.
                If bottomText > csp.maximumScaledYValue Then
                    bottomText = csp.maximumScaledYValue
                    topTextY = topLineY + 0.5 * (bottomText - topLineY)
                End If
                aline = New clsAutocadLine
                aline.x1 = csp.crankedScalePosition
                aline.x2 = aline.x1
                aline.y1 = bottomLineY
                aline.y2 = topTextY
                aline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer

                plotobjects.linesADD(aline)

                aline = New clsAutocadLine
                aline.x1 = csp.crankedScalePosition
                aline.y1 = topTextY
                aline.x2 = csp.originalScaledPosition
                aline.y2 = bottomText
                aline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer

                plotobjects.linesADD(aline)

                aline = New clsAutocadLine
                aline.x1 = csp.originalScaledPosition
                aline.y1 = bottomText
                aline.x2 = csp.originalScaledPosition
                aline.y2 = csp.maximumScaledYValue
                aline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer

                plotobjects.linesADD(aline)
            Else ' simple
                aline = New clsAutocadLine
                aline.x1 = csp.crankedScalePosition
                aline.x2 = aline.x1
                aline.y1 = bottomLineY
                ' Lower bands stop at their own top edge; only the last band extends up to the
                ' position's maximum Y.
                If _lastPlotted Then
                    aline.y2 = csp.maximumScaledYValue
                Else : aline.y2 = topLineY
                End If
                aline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer

                plotobjects.linesADD(aline)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Fills a clsProfilePlotHeadingValues with this band's geometry, heading settings and the
    ''' shared plotobjects, then hands it to drawHeadingAndFrame. Nothing is drawn when bands are
    ''' omitted.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame


        If Not plottedInBands Then Exit Sub

        Dim pv As New clsProfilePlotHeadingValues
        With pv
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ' Both the maximum X and the right offset take basicSettings.maximumXValuePlotted.
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettings.maximumXValuePlotted
            ' Only bandLocation 2 sets topSection; other values leave it as created.
            If bandLocation = 2 Then .topSection = True
        End With
        drawHeadingAndFrame(pv, Nothing, 1, 1, globalSettingsSection.topsettings)
    End Sub
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine


    End Sub

    ''' <summary>
    ''' A value set here is overwritten by the next computeRowPositions call.
    ''' </summary>
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(value As Double)
            topLineY = value
        End Set
    End Property

    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(value As Double)
            bottomLineY = value
        End Set
    End Property
    ''' <summary>
    ''' Returns at once; no data preparation is done.
    ''' </summary>
    Public Sub setUpData() Implements IMultiPlotting.setUpData
        Return

    End Sub
    ''' <summary>
    ''' Functions with empty bodies return their type's default: False here and in the other add and
    ''' used checks, 0 for Integer, and Nothing for strings and lists.
    ''' </summary>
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
    ''' Returns False and leaves all four ByRef values unchanged.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled


    End Function
    ''' <summary>
    ''' Must be called before the plot methods, which read basicSettings and its basicClass.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings

        basicSettings = commonSettings


    End Sub
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property
    ''' <summary>
    ''' Omitted bands get height 0. Otherwise a row height under 0.0001, such as the default 0,
    ''' means the passed default is used: default 10 with row height 0 gives 10, while row height 8
    ''' gives 8.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight

        If Me.basicSettingSection.data.chkOmitBands = "1" Then
            _bandHeight = 0.0#
            Exit Sub
        Else
            If data.txtDRowHeight < 0.0001 Then
                _bandHeight = bandHeight
            Else
                _bandHeight = data.txtDRowHeight
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each heading is measured only when it is non-blank and its height exceeds 0.001. Unmeasured
    ''' widths stay 0, so headingWidth is the wider measured line, or 0 when neither heading
    ''' qualifies or bands are omitted.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim headingtextwidth1 As Double
        Dim headingtextwidth2 As Double
        Dim headingTextHeight As Double
        If Me.basicSettingSection.data.chkOmitBands = "1" Then
            Me.headingWidth = 0.0#
            Exit Sub
        End If
        'PLOT THE TEXT and stuff
        With data
            If Trim(.txtsHeading1) <> "" And .txtDHeadingHeight > 0.001 Then
                clsACW.textSize(.txtsHeading1, .cboHeadingStyle, .txtDHeadingHeight, headingtextwidth1, headingTextHeight)
            End If

            If Trim(.txtsHeading2) <> "" And .txtDHeadingHeight > 0.001 Then
                clsACW.textSize(.txtsHeading2, .cboHeadingStyle, .txtDHeadingHeight, headingtextwidth2, headingTextHeight)
            End If
            headingWidth = Math.Max(headingtextwidth1, headingtextwidth2)
        End With

    End Sub
    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(value As Double)
            headingWidth = value
        End Set
    End Property


    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS


    End Sub
    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property
    ''' <summary>
    ''' A band under 0.002 collapses to zero height, with the top placed on the bottom; otherwise
    ''' bottom 50 and band 10 give top 60. bottomLineY and _bandHeight must be set first.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub
    ''' <summary>
    ''' Takes no space in the VC grade and length layout: it returns the position it was given.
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
    ''' False only when chkOmitBands is "1"; in that case plotHeadingsAndHorFrame draws nothing and
    ''' the heading width and band height are 0.
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If Me.basicSettingSection.data.chkOmitBands = "1" Then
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
    Private _CurrentUsage As String
    Public section As clsSection2
    Private _editDateTime As String
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems

    ''' <summary>
    ''' Sets the collection's translation from the corner and page offsets plus the given offsets,
    ''' tags it with the driveway and drawing ID, and appends it to plotting.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow


        With cornerAdjust
            ' Usage X or P, in either case, also adds the sheet's left X and Y from the local
            ' section settings.
            If CurrentUsage = "X" Or CurrentUsage = "P" Then
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettingsSection.sheetforxy.xleft
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettingsSection.sheetforxy.yleft


            Else
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
            End If
        End With

        Dim outXdataForPlotInfo As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = outXdataForPlotInfo.makeString()

        plotting.Add(plotobjects)

    End Sub

    ''' <summary>
    ''' Always reads 0; values written are discarded.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0.0#
        End Get
        Set(value As Double)

        End Set
    End Property
    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand



    End Sub
    ''' <summary>
    ''' Returns the text height from data.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return data.txtDTextHeight
    End Function

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub

    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub
    ''' <summary>
    ''' Exits at once, so this band draws no section headings.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

        Exit Sub
    End Sub
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection


    End Sub
    ''' <summary>
    ''' Replaces the section settings created in New with the caller's objects, so later reads of
    ''' chkOmitBands or sheet offsets use those objects. sectionlist is not kept.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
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
    ''' <summary>
    ''' Uses the current bandHeight, so the band height must be settled first. textStyle and
    ''' leftTextStyle take the text height, layer and style from data plus the text offset from
    ''' basicSettingSection; lineOnlyStyle has zero sizes and a blank style and keeps only the
    ''' layer.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1.0#, 1.0#,
                                  bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)
        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0.0#, 0.0#, 0.0#, 0.0#, bandHeight, "", "", data.cboTextLayer)

        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1.0#, 1.0#, bandHeight, data.cboTextLayer, data.cboTextStyle)

    End Sub
    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function

    Private _bandLocation As Integer
    ''' <summary>
    ''' Read by plotHeadingsAndHorFrame, where the value 2 marks the top section.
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
    ''' <summary>
    ''' These placeholder functions have empty bodies and return 0.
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

    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Private _drawDownTopLeaders As Boolean
    ''' <summary>
    ''' Only stored and returned here.
    ''' </summary>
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

    ''' <summary>
    ''' Does nothing; returnPlotListName below returns Nothing.
    ''' </summary>
    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function

End Class

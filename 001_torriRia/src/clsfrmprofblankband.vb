' Implements IMultiPlotting for a blank band in profile and cross-section plots: a band with
' headings, frame lines and optional vertical lines, but no data values. Its settings live in
' `data` and round-trip through makeString and breakString as a pipe-delimited string that starts
' with FID. The callers set things up in order: setdefaultbandheight fixes the band height, the
' bottom Y is set through RowPositionBottom, and computeRowPositions then derives the top Y. The
' plot methods add lines to plotobjects and to labelsPlotting, and drawTheDataNow translates both
' into the caller's list. Many interface members have empty bodies.
Option Compare Text

Imports torriRia.modConstants
Public Class clsfrmProfBlankBand
    Implements IMultiPlotting

    ''' <summary>
    ''' Field 0 is FID, and each later field is one setting in a fixed order that breakString reads
    ''' back by index. The trailing "|" adds one empty element after field 13 when the string is
    ''' split.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim totalstring As String = FID & "|"
        totalstring = totalstring & data.cboHeadingLayer & "|"
        totalstring = totalstring & data.cboHeadingStyle & "|"
        totalstring = totalstring & data.chkDrawLinesThroughBand & "|"
        totalstring = totalstring & data.txtDHeadingHeight & "|"
        totalstring = totalstring & data.txtDRowHeight & "|"
        totalstring = totalstring & data.txtIDrawingID & "|"
        totalstring = totalstring & data.txtSHeadingLine1 & "|"
        totalstring = totalstring & data.txtSHeadingLine2 & "|"
        totalstring = totalstring & data.cboAddToGroup & "|"
        totalstring = totalstring & data.txtdcrankdistance & "|"
        totalstring = totalstring & data.txtdTextDistFromCrank & "|"
        totalstring = totalstring & data.chkDrawNothing & "|"
        totalstring = totalstring & data.chkHeadingOnly & "|"
        makeString = totalstring


    End Function
    ''' <summary>
    ''' Reads fields 1 to 13 and skips field 0, the FID. The order must match makeString exactly, so
    ''' adding a setting means appending it to both methods at the same index.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString

        ' With On Error Resume Next, a field that is missing or fails to convert leaves its
        ' setting unchanged, and the remaining assignments still run. For example, an old string
        ' that ends after field 11 keeps the current values for fields 12 and 13.
        On Error Resume Next

        Dim returnedstring() As String
        returnedstring = Split(param, "|")
        data.cboHeadingLayer = returnedstring(1)
        data.cboHeadingStyle = returnedstring(2)
        data.chkDrawLinesThroughBand = returnedstring(3)
        ' Val reads the leading numeric part of the text with a period as the decimal point. "2.5"
        ' gives 2.5, and text that is not numeric gives 0.
        data.txtDHeadingHeight = Val(returnedstring(4))
        data.txtDRowHeight = Val(returnedstring(5))
        data.txtIDrawingID = Val(returnedstring(6))
        data.txtSHeadingLine1 = returnedstring(7)
        data.txtSHeadingLine2 = returnedstring(8)
        data.cboAddToGroup = returnedstring(9)
        data.txtdcrankdistance = Val(returnedstring(10))
        data.txtdTextDistFromCrank = Val(returnedstring(11))
        data.chkDrawNothing = returnedstring(12)
        data.chkHeadingOnly = returnedstring(13)


    End Sub
    ''' <summary>
    ''' Builds the style that plotVerticalFrameAndTextSection plots for each chainage, so it must
    ''' run before that method. It passes the band height in effect at the moment of the call, which
    ''' means it should run after setdefaultbandheight.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        lineOnlyStyle = New clsPlotDrawAllItems
        With lineOnlyStyle
            .addPlotSettings(0, 0, data.txtdcrankdistance, 0, bandHeight, "", "", basicSetting.data.cboBasicLineWorkLayer)
        End With
    End Sub


    ''' <summary>
    ''' These list queries, and the usage queries below, have empty bodies, so they always return
    ''' False.
    ''' </summary>
    Public Function addAlignmentToList(ByVal list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function

    Public Function addLayerToList(ByVal list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function

    Public Function addSUrfaceToList(ByVal list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function

    Public Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function


    ''' <summary>
    ''' Maps directly to data.txtIDrawingID. That same value becomes the row ID in the plot keys and
    ''' in the XData written by drawTheDataNow.
    ''' </summary>
    Public Property drawingID() As Integer Implements IMultiPlotting.drawingID
        Get
            drawingID = data.txtIDrawingID
        End Get
        Set(ByVal value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property

    ''' <summary>
    ''' Fixed band identifier that makeString writes as field 0.
    ''' </summary>
    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "profileBlank"
        End Get
    End Property

    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function

    ''' <summary>
    ''' For example, heading lines "ROAD" and "EDGE" give "Blank ROAD  EDGE", with two spaces
    ''' between them.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        makeFormString = "Blank " & data.txtSHeadingLine1 & "  " & data.txtSHeadingLine2
    End Function

    ''' <summary>
    ''' Profile path. It draws the vertical band lines and, only for the band marked lastPlotted,
    ''' draws leaders up to each chainage's maximum scaled Y. The chainage positions come from the
    ''' common settings when they have a dictionary, and otherwise from the local section settings.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        If Not plottedInBands Then Exit Sub
        Dim chainage As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition)

        Dim tline As clsAutocadLine

        Dim searchsortdict As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            searchsortdict = basicSettings.plotOffsetsSearchSortedDict
        Else
            searchsortdict = localSettings.plotOffsetsSearchSortedDict
        End If

        ' When "1", it draws one vertical line per chainage at its cranked position, spanning the
        ' band. Otherwise it draws only the two end frame lines.
        If data.chkDrawLinesThroughBand = "1" Then
            For Each chainage In searchsortdict
                tline = New clsAutocadLine
                tline.x1 = chainage.Value.crankedScalePosition
                tline.x2 = tline.x1
                tline.y1 = bottomLineY
                tline.y2 = topLineY
                tline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(tline)
            Next
        Else
            '---plot vertical frame lines at min and max chainages
            tline = New clsAutocadLine
            tline.x1 = 0
            tline.x2 = 0
            tline.y1 = bottomLineY
            tline.y2 = topLineY
            tline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            plotobjects.linesADD(tline)
            tline = New clsAutocadLine
            ' The right frame line sits at the largest X plotted, and the left one sits at 0.
            tline.x1 = basicSettings.maximumXValuePlotted
            tline.x2 = basicSettings.maximumXValuePlotted
            tline.y1 = bottomLineY
            tline.y2 = topLineY
            tline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            plotobjects.linesADD(tline)
        End If

        If lastPlotted Then
            For Each chainage In searchsortdict

                ' A chainage counts as cranked when its cranked and original X differ by more than
                ' 0.01. Its leader is then three segments: up at the cranked X, a diagonal across
                ' to the original X, then up to the maximum Y.
                If Math.Abs(chainage.Value.crankedScalePosition - chainage.Value.originalScaledPosition) > 0.01 And lastPlotted Then
                    '---need to crank the vertical line

                    Dim y1 As Double = topLineY + basicSetting.data.txtDCrankingDistance1
                    Dim y2 As Double = topLineY + basicSetting.data.txtdCrankingDistance2

                    ' Caps the diagonal's top at the chainage's maximum Y and puts the bend
                    ' halfway. For example, with topLineY 10, distances 2 and 5, and a maximum Y
                    ' of 13: y2 would be 15, so it becomes 13, and y1 becomes 10 + 0.5 × 3 = 11.5.
                    If y2 > chainage.Value.maximumScaledYValue Then
                        y2 = chainage.Value.maximumScaledYValue
                        y1 = topLineY + 0.5 * (y2 - topLineY)
                    End If

                    tline = New clsAutocadLine
                    tline.x1 = chainage.Value.crankedScalePosition
                    tline.x2 = tline.x1
                    tline.y1 = bottomLineY
                    tline.y2 = y1
                    tline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                    plotobjects.linesADD(tline)

                    tline = New clsAutocadLine
                    tline.x1 = chainage.Value.crankedScalePosition
                    tline.y1 = y1
                    tline.x2 = chainage.Value.originalScaledPosition
                    tline.y2 = y2
                    tline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                    plotobjects.linesADD(tline)

                    tline = New clsAutocadLine
                    tline.x1 = chainage.Value.originalScaledPosition
                    tline.y1 = y2
                    tline.x2 = chainage.Value.originalScaledPosition
                    tline.y2 = chainage.Value.maximumScaledYValue
                    tline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                    plotobjects.linesADD(tline)

                Else
                    tline = New clsAutocadLine
                    tline.x1 = chainage.Value.crankedScalePosition
                    tline.x2 = tline.x1
                    tline.y1 = topLineY
                    tline.y2 = chainage.Value.maximumScaledYValue
                    tline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer


                    ' A maximum Y at or below -1000000 draws no leader for that chainage.
                    If tline.y2 > -1000000 Then plotobjects.linesADD(tline)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Profile version of the heading and horizontal frame. It sends heading text, layers and band
    ''' extents to drawHeadingAndFrame with row and column fixed at 1. Unlike the section version,
    ''' it passes no left offset and no draw-nothing or heading-only flags.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        If Not plottedInBands Then Exit Sub

        drawHeadingAndFrame(New clsProfilePlotHeadingValues With {.headingWidth = headingWidth, _
                                                                  .headingCLearance = headingCLearance, _
                                                                  .cboHeadingLayer = data.cboHeadingLayer, _
                                                                  .cboHeadingStyle = data.cboHeadingStyle, _
                                                                  .bottomLineY = bottomLineY, _
                                                                  .topLineY = topLineY, _
                                                                  .plotobjects = plotobjects, _
                                                                  ._MaxXValue = basicSettings.maximumXValuePlotted, _
                                                                  ._lastPlotted = _lastPlotted, _
                                                                  .txtSHeadingLine1 = data.txtSHeadingLine1, _
                                                                  .txtSHeadingLine2 = data.txtSHeadingLine2, _
                                                                  ._bandHeight = _bandHeight, _
                                                                  .txtDHeadingHeight = data.txtDHeadingHeight, _
                                                                  .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer, _
                                                                  .rightXOffset = basicSettings.maximumXValuePlotted}, _
                                                               globalSettings.headingsSetting, 1, 1, globalSettings.topsettings)


    End Sub
    ''' <summary>
    ''' Empty. A blank band draws no profile line.
    ''' </summary>
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine


    End Sub
    ''' <summary>
    ''' Returns False and leaves the ByRef extents unchanged, so this band adds nothing to the
    ''' overall extents.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals

        Return Nothing
    End Function


    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function


    ''' <summary>
    ''' Public settings object. The constructor creates it, breakString fills it, and every plot
    ''' method reads it.
    ''' </summary>
    Public data As clsfrmProfBlankBandData

    ''' <summary>
    ''' Stores topLineY directly. computeRowPositions overwrites it from bottomLineY and the band
    ''' height.
    ''' </summary>
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            RowPositionTop = topLineY
        End Get
        Set(ByVal value As Double)
            topLineY = value
        End Set
    End Property

    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            RowPositionBottom = bottomLineY
        End Get
        Set(ByVal value As Double)
            bottomLineY = value
        End Set
    End Property

    ''' <summary>
    ''' basicSettings, of type clsFrmProfilePlotCommonData, is a separate field from basicSetting,
    ''' of type clsfrmProfBasics. The profile methods read the chainage dictionary, the maximum X
    ''' and the linework layer through it. The constructor does not set it, so this call must come
    ''' before those methods.
    ''' </summary>
    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub

    ''' <summary>
    ''' Empty. The band has no data to prepare.
    ''' </summary>
    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub

    Public Function surfaceUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function

    ''' <summary>
    ''' Stays 0 until computeHeadingTextWidth or the HeadingTextWidthValue setter changes it.
    ''' </summary>
    Private headingWidth As Double = 0

    Private headingCLearance As Double = modConstants.profilePlotHeadingClearance

    Private basicSettings As clsFrmProfilePlotCommonData
    Private _bandHeight As Double
    Private _datumLevel As Double

    ''' <summary>
    ''' Choice of band height. If bands are omitted, it is 0. If the row height is below 0.0001, the
    ''' default passed in is used. Otherwise the row height is used. For example, a row height of 0
    ''' with a default of 8 gives 8, and a row height of 12 gives 12.
    ''' </summary>
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        If basicSetting.data.chkOmitBands = "1" Then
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
    ''' The width is the larger of the two heading lines' measured widths. A line is measured only
    ''' when it is not blank and the heading height is above 0.001. For example, widths of 30 and 22
    ''' give 30, and two blank lines leave 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        If basicSetting.data.chkOmitBands = "1" Then
            headingWidth = 0
            Exit Sub
        End If

        Dim tempVal As Double
        Dim tempval2 As Double
        Dim tempval3 As Double
        ' clsACW.textSize writes the width into its fourth argument. The fifth output goes into
        ' tempval3 and is not used.
        If Trim(data.txtSHeadingLine1) <> "" And data.txtDHeadingHeight > 0.001 Then clsACW.textSize(data.txtSHeadingLine1, data.cboHeadingStyle, data.txtDHeadingHeight, tempVal, tempval3)
        If Trim(data.txtSHeadingLine2) <> "" And data.txtDHeadingHeight > 0.001 Then clsACW.textSize(data.txtSHeadingLine2, data.cboHeadingStyle, data.txtDHeadingHeight, tempval2, tempval3)
        headingWidth = System.Math.Max(tempVal, tempval2)

    End Sub
    ''' <summary>
    ''' Creates default basic, global and local settings, the local ones from the formatting string,
    ''' so the band can exist before passInSectionClasses replaces them.
    ''' </summary>
    Public Sub New(ByVal formatting As String)
        data = New clsfrmProfBlankBandData

        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True

        basicSetting = New clsfrmProfBasics
        globalSettings = New clsXsectGlobals1
        localSettings = New clsXsectLocal2(formatting)
    End Sub

    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            HeadingTextWidthValue = headingWidth
        End Get
        Set(ByVal value As Double)
            headingWidth = value
        End Set
    End Property

    ''' <summary>
    ''' Empty. There is no driveway profile or level data for a blank band.
    ''' </summary>
    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub


    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            bandHeight = _bandHeight
        End Get
        Set(ByVal value As Double)
            _bandHeight = value
        End Set
    End Property

    Private bottomLineY As Double
    Private topLineY As Double
    ''' <summary>
    ''' Must run after the bottom Y and the band height are set. For example, bottom 100 and height
    ''' 8 give top 108. A height below 0.002 collapses the band, so top equals bottom.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub

    ''' <summary>
    ''' Passes the running position through unchanged.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition
    End Function

    Private _firstPlotted As Boolean

    Public Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
        Get
            firstPlotted = _firstPlotted
        End Get
        Set(ByVal value As Boolean)
            _firstPlotted = value
        End Set
    End Property
    Private _lastPlotted As Boolean
    ''' <summary>
    ''' Only the band flagged as lastPlotted draws the upward leaders, both in
    ''' plotVerticalFrameAndText and in drawverticals.
    ''' </summary>
    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            lastPlotted = _lastPlotted
        End Get
        Set(ByVal value As Boolean)
            _lastPlotted = value
        End Set
    End Property

    Private datum As Double

    ''' <summary>
    ''' When this returns False, every plot method here exits at once.
    ''' </summary>
    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If basicSetting.data.chkOmitBands = "1" Then
                Return False
            Else
                Return True
            End If
        End Get

    End Property

    ''' <summary>
    ''' Empty, as are the chainage maximum-Y hook below and the other returnOffsets overload.
    ''' </summary>
    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets


    End Sub

    Public Sub maximumYatChainagePositions(ByVal chainage As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions


    End Sub

    ''' <summary>
    ''' Sets the final translation as corner offset + page offset + caller offset + the sheet's left
    ''' position. For example, 10 + 200 + 5 + 30 gives an xTrans of 245. The label collections get
    ''' the same translation and go into the list before plotobjects.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawTitleBlock As Boolean, ByVal cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        If localSettings IsNot Nothing Then
            With cornerAdjust
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettings.sheetforxy.yleft
            End With
        Else
            With cornerAdjust
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
            End With
        End If
        If labelsPlotting IsNot Nothing Then
            With cornerAdjust
                For Each item In labelsPlotting
                    item.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft
                    item.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettings.sheetforxy.yleft
                Next
            End With
            plotting.AddRange(labelsPlotting)
        End If
        ' Cleared so the next section's plotting starts a new list instead of adding these
        ' collections to the caller's list again.
        labelsPlotting = Nothing
        ' Tags the collection with the driveway ID and this band's drawing ID.
        Dim xdata As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = xdata.makeString
        plotting.Add(plotobjects)
    End Sub


    ''' <summary>
    ''' The getter returns 0 and the setter ignores its value.
    ''' </summary>
    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            distanceAboveDatum = Nothing
        End Get
        Set(ByVal value As Double)

        End Set
    End Property

    ''' <summary>
    ''' The one collection that the heading, frame and profile vertical methods draw into.
    ''' drawTheDataNow hands it to the caller.
    ''' </summary>
    Private plotobjects As clsMyObjectCollection
    ''' <summary>
    ''' Empty, as is plotTopBand.
    ''' </summary>
    Public Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotTopBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub

    ''' <summary>
    ''' Returns 0.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return Nothing
    End Function

    ''' <summary>
    ''' Empty. A blank band has no section line.
    ''' </summary>
    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub

    Public Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub

    ''' <summary>
    ''' Section version of the heading and frame. The left and right X come from the local section's
    ''' text positions, and row and column come from the local settings. If there are no global
    ''' settings, it passes Nothing for both the heading settings and the top settings.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
        If Not plottedInBands Then Exit Sub

        Dim headingValues As New clsProfilePlotHeadingValues

        With headingValues
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = data.txtSHeadingLine1
            .txtSHeadingLine2 = data.txtSHeadingLine2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .leftxoffset = localSettings.xleftDrawText.plotted
            .rightXOffset = localSettings.xrightDrawText.plotted
            .chkdrawnothing = data.chkDrawNothing
            .chkdrawheading = data.chkHeadingOnly
        End With
        If globalSettings IsNot Nothing Then
            drawHeadingAndFrame(headingValues, globalSettings.headingsSetting, localSettings.rowNum, localSettings.columnNum, globalSettings.topsettings)
        Else
            drawHeadingAndFrame(headingValues, Nothing, localSettings.rowNum, localSettings.columnNum, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Section path. It exits for a band thinner than 0.001. When lines through the band are on, it
    ''' plots lineOnlyStyle at each chainage of the chosen group and registers each result with the
    ''' group's cranking. It then always calls drawverticals for the leaders.
    ''' </summary>
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection
        If Not plottedInBands Then Exit Sub
        If bandHeight < 0.001 Then Exit Sub

        ' The chainages come from the group named in data.cboAddToGroup. The values are copied
        ' into a list so the loop below can work on them directly.
        Dim offsets As clsOffsetGroup = localSettings.plotOffsetsSearchSortedDict(data.cboAddToGroup, 1)
        Dim chainages As New List(Of clsfrmprofilePlotChainagePosition)
        chainages.Capacity = offsets.offsetGroup.Count + 1
        For Each ch In offsets.offsetGroup
            chainages.Add(ch.Value)
        Next

        Dim firstday As Boolean = True
        Dim tsettings As New RoadsDrainsCommunicator.clsPlotSettings99
        tsettings.ignoreDelete = True
        ' The layout scales are the inverse of the section scales. For example, a scalex of 500
        ' gives 0.002. The band mid Y is the average of bottom and top, so 100 and 108 give 104.
        tsettings.layoutXScale = 1 / globalSettings.scalex
        tsettings.layoutYScale = 1 / globalSettings.scaley
        tsettings.layoutBandBottom = bottomLineY
        tsettings.layoutBandTop = topLineY
        tsettings.layoutBandMid = (bottomLineY + topLineY) * 0.5
        ' The key carries the section chainage, entity handle "C" and the drawing ID as row. Its
        ' offset is set to each chainage before makestring is called.
        Dim xkey As New clsPlotLayers21ItemKey
        xkey.chainage = localSettings.chainage
        xkey.entityHandle = "C"
        xkey.rowID = data.txtIDrawingID

        If labelsPlotting Is Nothing Then labelsPlotting = New List(Of clsMyObjectCollection)
        Dim newplotting As New List(Of clsMyObjectCollection)
        Dim rowID As Integer = data.txtIDrawingID
        Dim yvalue As Double = bottomLineY
        Dim xvalue As Double

        If data.chkDrawLinesThroughBand = "1" Then 'dRAW LINES THROUGH BAND
            For Each item In chainages
                xvalue = plotmm(item.actualChainage, 0, profileChainageOffset, globalSettings.scalex)
                ' Records the unadjusted scaled X for the chainage.
                item.originalScaledPosition = xvalue

                With lineOnlyStyle
                    Dim tags As New clsTagsIntersection
                    tags.tagclass = New clsTags
                    Dim slayersplot As String = ""
                    slayersplot = removeUnder(slayersplot)
                    .clearData()
                    .addToPlotVarString("T", slayersplot)
                    item.plotted = True
                    ' A new list for each chainage, so each addPlotGroup call receives only that
                    ' chainage's objects.
                    newplotting = New List(Of clsMyObjectCollection)
                    xkey.offset = item.actualChainage
                    Dim outchainageStr As String = xkey.makestring
                    Dim target As String = "LR-XB"
                    .plot(target,
                          newplotting, False,
                          rowID, xvalue, yvalue, True, 0, outchainageStr,
                          1, -1, Nothing, labelscache, False, tsettings, Nothing)
                    ' Passes 1 to addPlotGroup when the distance setting is above 0.001, and 0
                    ' otherwise.
                    If data.txtdcrankdistance > 0.001 Then
                        offsets.cranking.addPlotGroup(xvalue, newplotting, True, 1)
                    Else
                        offsets.cranking.addPlotGroup(xvalue, newplotting, True, 0)
                    End If
                    labelsPlotting.AddRange(newplotting)
                End With

            Next
        End If
        drawverticals()
    End Sub

    ''' <summary>
    ''' Adds a four-point leader polyline for every chainage that has a maximum Y. When bandLocation
    ''' is 2, it draws only for the firstPlotted band, and only when the top settings ask for
    ''' draw-down leaders; the leader then runs downward from bottomLineY. Otherwise it draws only
    ''' for the lastPlotted band, running upward from topLineY.
    ''' </summary>
    Public Sub drawverticals()
        Dim top As Boolean = False

        If bandLocation = 2 Then
            If Not firstPlotted Then Exit Sub
            If globalSettings IsNot Nothing Then 'created by Raod/cable tecoding
                If globalSettings.topsettings IsNot Nothing Then
                    If globalSettings.topsettings.chkDrawDownLeaders = "1" Then top = True
                End If
            End If

        Else
            If Not lastPlotted Then Exit Sub
        End If
        ' Uses the group fetched with an empty name and 0, not data.cboAddToGroup as the section
        ' method above does.
        Dim offsets As clsOffsetGroup = localSettings.plotOffsetsSearchSortedDict("", 0)
        If labelsPlotting Is Nothing Then labelsPlotting = New List(Of clsMyObjectCollection)
        Dim us As clsGeneralCranky0
        Dim newplotting As List(Of clsMyObjectCollection)
        Dim innerobject As clsMyObjectCollection
        Dim xvalue As Double
        Dim xkey As New clsPlotLayers21ItemKey
        xkey.chainage = localSettings.chainage
        xkey.entityHandle = "L"
        xkey.rowID = data.txtIDrawingID

        For Each item In offsets.offsetGroup
            ' A maximum Y of -1.0E+29 or below gets no leader.
            If item.Value.actualMaxYValue > -1.0E+29 Then
                Dim y2 As Double
                Dim y3 As Double
                Dim outlabel As String
                If bandLocation = 2 Then
                    If top Then
                        ' Each step is at least 0.001 from the band edge. For example, bottom 100
                        ' with distances 2 and 5 gives points at 100, 98 and 95, then the scaled
                        ' maximum Y. A distance of 0 gives 99.999.
                        y2 = bottomLineY - Math.Max(0.001, basicSetting.data.txtDCrankingDistance1)
                        y3 = bottomLineY - Math.Max(0.001, basicSetting.data.txtdCrankingDistance2)
                        xvalue = plotmm(item.Value.actualChainage, 0, profileChainageOffset, globalSettings.scalex)

                        xkey.offset = item.Value.actualChainage
                        ' The downward leader's label ends in "||T", while the upward one ends in
                        ' "||".
                        outlabel = "LR-XB|" & data.txtIDrawingID & "|" & xkey.makestring & "||T"

                        Dim tline As New clsAutocadPolyLine
                        tline.addNextPoint(xvalue, bottomLineY)
                        tline.addNextPoint(xvalue, y2)
                        tline.addNextPoint(xvalue, y3)
                        tline.addNextPoint(xvalue, plotmm(item.Value.actualMaxYValue, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley))
                        tline.polyLineLayer = basicSetting.data.cboBasicLineWorkLayer
                        innerobject = New clsMyObjectCollection
                        innerobject.updatePolyLines = True
                        innerobject.polylines.Add(tline)
                        innerobject.setOutXData = outlabel
                        newplotting = New List(Of clsMyObjectCollection)
                        newplotting.Add(innerobject)
                        labelsPlotting.Add(innerobject)
                        ' The leader is registered with the cranking at its X and is also kept in
                        ' labelsPlotting for drawTheDataNow.
                        offsets.cranking.addPlotGroup(xvalue, newplotting, False, 1)
                    End If
                Else
                    ' For example, topLineY 108 with distances 2 and 5 gives points at 108, 110
                    ' and 113, then the scaled maximum Y.
                    y2 = topLineY + Math.Max(0.001, basicSetting.data.txtDCrankingDistance1)
                    y3 = topLineY + Math.Max(0.001, basicSetting.data.txtdCrankingDistance2)

                    xvalue = plotmm(item.Value.actualChainage, 0, profileChainageOffset, globalSettings.scalex)

                    xkey.offset = item.Value.actualChainage
                    outlabel = "LR-XB|" & data.txtIDrawingID & "|" & xkey.makestring & "||"


                    Dim tline As New clsAutocadPolyLine
                    tline.addNextPoint(xvalue, topLineY)
                    tline.addNextPoint(xvalue, y2)
                    tline.addNextPoint(xvalue, y3)
                    tline.addNextPoint(xvalue, plotmm(item.Value.actualMaxYValue, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley))
                    tline.polyLineLayer = basicSetting.data.cboBasicLineWorkLayer
                    innerobject = New clsMyObjectCollection
                    innerobject.updatePolyLines = True
                    innerobject.polylines.Add(tline)
                    innerobject.setOutXData = outlabel
                    newplotting = New List(Of clsMyObjectCollection)
                    newplotting.Add(innerobject)
                    labelsPlotting.Add(innerobject)
                    offsets.cranking.addPlotGroup(xvalue, newplotting, False, 1)

                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Replaces the default settings from the constructor with the section's own.
    ''' </summary>
    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettings = xsectGlobals
        localSettings = xsectlocal
        basicSetting = formBasics
    End Sub

    Public section As clsSection2
    Public basicSetting As clsfrmProfBasics
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2
    ''' <summary>
    ''' Passed to lineOnlyStyle.plot in the section path.
    ''' </summary>
    Public labelscache As clsAutocadEntities
    Public lineOnlyStyle As clsPlotDrawAllItems
    ''' <summary>
    ''' Collects leader and line collections between the section plotting and drawTheDataNow, which
    ''' adds them to the caller's list and then clears this field.
    ''' </summary>
    Private labelsPlotting As List(Of clsMyObjectCollection)
    ''' <summary>
    ''' The chainage offset that plotmm uses when converting chainages to X in the section path.
    ''' </summary>
    Public profileChainageOffset As Double

    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
    ''' <summary>
    ''' Returns Nothing. This band reports no layers.
    ''' </summary>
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
    ''' Returns False and leaves miny unchanged.
    ''' </summary>
    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function

    ''' <summary>
    ''' drawverticals checks for the value 2 to draw leaders downward from the band bottom.
    ''' </summary>
    Public Property bandLocation() As Integer Implements IMultiPlotting.bandLocation

    ''' <summary>
    ''' addXsectData and the numbered imultiFunction members have empty bodies, so each returns 0.
    ''' </summary>
    Public Function addXsectData(ByVal thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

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

    ''' <summary>
    ''' drawverticals does not read this flag; it uses the top settings' chkDrawDownLeaders instead.
    ''' </summary>
    Private _drawDownTopLeaders As Boolean
    Public Property drawTopDownLeaders() As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            drawTopDownLeaders = _drawDownTopLeaders
        End Get
        Set(ByVal value As Boolean)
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
    ''' setUpClone and createPlotLists do nothing, and returnPlotListName returns Nothing.
    ''' </summary>
    Public Sub setUpClone(ByVal dataEntryObject As IMultiPlotting, ByVal parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(ByVal globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
End Class

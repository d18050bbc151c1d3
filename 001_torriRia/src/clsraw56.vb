' Implements one band type of a multi-band profile and section plot. It keeps a small set of text
' and heading settings that round-trip through a pipe-delimited string, and it draws vertical band
' lines and a heading frame into its own object collection. The caller first supplies shared
' settings through setCommonSettings and passInSectionClasses, then sets the bottom row position.
' Next, setdefaultbandheight and computeRowPositions fix the top line. After that, the plot
' methods add geometry, and drawTheDataNow sets the translation and hands the collection over.
' Option Compare Text makes the string comparisons below, such as against "1", "X" and "P",
' case-insensitive.
Option Compare Text


''' <summary>
''' Many interface members are empty or return a default value, so only the band height, row
''' positions, vertical lines, heading frame and serialization do real work.
''' </summary>
Public Class clsraw55
    Implements IMultiPlotting
    ''' <summary>
    ''' These three sections start as fresh instances from the constructor and are replaced
    ''' wholesale by passInSectionClasses; chkOmitBands and the cranking distances are read from
    ''' basicSettingSection.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2

    'X-sect specific stuff
    Dim headingWidth As Double
    ''' <summary>
    ''' Set only by setCommonSettings and Nothing until then, so setCommonSettings must run before
    ''' plotVerticalFrameAndText or plotHeadingsAndHorFrame, which both dereference it.
    ''' </summary>
    Dim basicSettings As clsFrmProfilePlotCommonData
    Dim _bandHeight As Double ' So far not used for vc does NOT HAVE A HEIGHT
    ''' <summary>
    ''' The backing field is normally chosen by setdefaultbandheight and then read by
    ''' computeRowPositions and createDefaultLabelStyles.
    ''' </summary>
    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property

    Dim _datumLevel As Double ' For future not currently used
    ''' <summary>
    ''' Bottom and top of this band in scaled plot coordinates; the bottom comes from
    ''' RowPositionBottom and the top is derived from it in computeRowPositions.
    ''' </summary>
    Dim bottomLineY As Double
    Dim topLineY As Double
    Dim datum As Double ' For future
    'profile heading stuff

    Public plotobjects As clsMyObjectCollection
    ''' <summary>
    ''' Copied from a shared constant in the constructor and passed through to the heading drawing
    ''' routine.
    ''' </summary>
    Dim headingCLearance As Double
    Dim _firstPlotted As Boolean
    ''' <summary>
    ''' Decides in plotVerticalFrameAndText whether lines stop at the band top or run up to each
    ''' position's maximum Y.
    ''' </summary>
    Dim _lastPlotted As Boolean
    Public data As clsraw55Data
    ''' <summary>
    ''' Written as the first field by makeString; breakString skips that field and starts reading at
    ''' index 1.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString55"
        End Get
    End Property
    ''' <summary>
    ''' A value of "X" or "P" makes drawTheDataNow add the local sheet's left corner to the
    ''' translation.
    ''' </summary>
    Dim _CurrentUsage As String
    Public section As clsSection2
    Dim _editDateTime As String

    ''' <summary>
    ''' These three styles stay Nothing until createDefaultLabelStyles builds them.
    ''' </summary>
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems

    ''' <summary>
    ''' Every field is followed by "|", so the result ends with a separator; the field order must
    ''' match the indexes in breakString. With the constructor defaults, it gives
    ''' "profileBasicIDString55|Option 55||0|0|Standard|2.5||3||0|0|Standard|3.5|".
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim outString As String = FID & "|"
        outString = outString & data.txtsHeading1 & "|"
        outString = outString & data.txtsHeading2 & "|"
        outString = outString & CStr(data.txtIDrawingID) & "|"
        outString = outString & data.cboTextLayer & "|"
        outString = outString & data.cboTextStyle & "|"
        outString = outString & CStr(data.txtDTextHeight) & "|"
        outString = outString & data.txtSTextPrefix & "|"
        outString = outString & data.cboDecimals & "|"
        outString = outString & data.txtSTextSuffix & "|"
        outString = outString & CStr(data.txtDRowHeight) & "|"
        outString = outString & data.cboHeadingLayer & "|"
        outString = outString & data.cboHeadingStyle & "|"
        outString = outString & CStr(data.txtDHeadingHeight) & "|"
        Return outString
    End Function

    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        ' A limit of -1 returns every piece; the trailing separator produces an empty last element
        ' that is never read.
        Dim parts() As String = Split(param, "|", -1, CompareMethod.Text)
        ' From here on, a missing part or a failed conversion skips only that assignment, and the
        ' field keeps its previous value.
        On Error Resume Next
        data.txtsHeading1 = parts(1)
        data.txtsHeading2 = parts(2)
        ' Val reads the leading numeric part and returns 0 for text with none, so "12abc" gives 12
        ' and "abc" gives 0 without raising an error.
        data.txtIDrawingID = CInt(Val(parts(3)))
        data.cboTextLayer = parts(4)
        data.cboTextStyle = parts(5)
        ' CDbl raises on text that is not numeric; under Resume Next, that leaves txtDTextHeight
        ' unchanged.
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
    ''' The label is "Option 55" directly followed by heading 1, then two spaces and heading 2; with
    ''' the defaults, it reads "Option 55Option 55  ".
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim outString As String = "Option 55"
        outString = outString & data.txtsHeading1 & "  "
        outString &= data.txtsHeading2
        Return outString
    End Function

    ''' <summary>
    ''' Each chainage position becomes one vertical line from the band bottom. A position moved by
    ''' cranking in the last-plotted band instead becomes a three-segment leader: up at the cranked
    ''' x, slanted across to the original x, then up to the position's maximum Y.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        '#########################################################################################################################
        '  Raw 55 Plotting 1 of 3/4 - Plot lines and text on the lines WHICH DON'T HAVE ACTUAL CONNECTORS TO THE TOP OF THE PROFILE
        '    e.g.  The previous procedure may have drawn lines as connecting lines have already been adjusted but leader then needs to draw queries (currently out of scope, so no queries, just leaders
        '        Later may need to include queries as a plotting style!! 
        '#########################################################################################################################
        Dim newline As clsAutocadLine
        Dim newText As clsAutocadText
        Dim allRawValues As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        ' The common settings dictionary takes priority; the local section's dictionary is used
        ' only when the common one is Nothing.
        If basicSettings.plotOffsetsSearchSortedDict Is Nothing Then
            allRawValues = localSettingsSection.plotOffsetsSearchSortedDict
        Else
            allRawValues = basicSettings.plotOffsetsSearchSortedDict    'In future allow for ALL code to be moved in plot frame and text total
        End If

        For Each pair As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In allRawValues
            ' Cranking counts only when the shift exceeds 0.01, so a cranked 105.2 against an
            ' original 105.0 draws a leader, while 105.005 draws a straight line.
            If Math.Abs(pair.Value.crankedScalePosition - pair.Value.originalScaledPosition) > 0.01 And lastPlotted = True Then ' Check top position
                'Get maximum top level
                Dim crankTextLevel As Double = topLineY + basicSettingSection.data.txtDCrankingDistance1
                ' crankTextLevel is where the first vertical stops and the slant starts;
                ' crankVertLevel is where the slant reaches the original x.
                Dim crankVertLevel As Double = topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' With topLineY 20, distance 2 of 15 and maximum Y 30, the vertical level 35 is
                ' clamped to 30, and the text level becomes 20 + 0.5 * 10 = 25, keeping the slant
                ' below the cap.
                If crankVertLevel > pair.Value.maximumScaledYValue Then 'This level is limited to vc grade level regardless of bands and the cranking input
                    crankVertLevel = pair.Value.maximumScaledYValue
                    crankTextLevel = topLineY + 0.5 * (crankVertLevel - topLineY)
                End If
                newline = New clsAutocadLine
                newline.x1 = pair.Value.crankedScalePosition
                newline.x2 = newline.x1
                newline.y1 = bottomLineY
                newline.y2 = crankTextLevel
                newline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                Call plotobjects.linesADD(newline)
                newline = New clsAutocadLine
                newline.x1 = pair.Value.crankedScalePosition
                newline.y1 = crankTextLevel
                newline.x2 = pair.Value.originalScaledPosition
                newline.y2 = crankVertLevel
                newline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                Call plotobjects.linesADD(newline)
                ' When crankVertLevel was clamped to maximumScaledYValue, this last segment has
                ' zero length.
                newline = New clsAutocadLine
                newline.x1 = pair.Value.originalScaledPosition
                newline.y1 = crankVertLevel
                newline.x2 = pair.Value.originalScaledPosition
                newline.y2 = pair.Value.maximumScaledYValue ' should reach the top level
                newline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                Call plotobjects.linesADD(newline)

            Else
                newline = New clsAutocadLine
                newline.x1 = pair.Value.crankedScalePosition
                newline.x2 = newline.x1
                newline.y1 = bottomLineY
                ' Only the last-plotted band runs the line up to the position's maximum Y; any
                ' other band stops at its own top line.
                If lastPlotted Then
                    newline.y2 = pair.Value.maximumScaledYValue
                Else
                    newline.y2 = topLineY
                End If
                newline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                Call plotobjects.linesADD(newline)

            End If
        Next
    End Sub

    ''' <summary>
    ''' Packs this band's geometry and heading text into one value object and hands it to the shared
    ''' drawing routine. It returns at once when bands are omitted, so nothing is added then.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        'Headings are drawn once for the bands' top section
        If plottedInBands = False Then Exit Sub
        Dim plotvalues As New clsProfilePlotHeadingValues
        With plotvalues
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ' The same maximum plotted X feeds both _MaxXValue and rightXOffset, so the frame's
            ' right edge sits at the furthest plotted point.
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted 'Only for profile
            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2
            ._bandHeight = _bandHeight ' OK for VC only
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettings.maximumXValuePlotted 'use this for xright
            ' Only a bandLocation of 2 marks the frame as the top section; any other value leaves
            ' topSection as the heading object sets it.
            If bandLocation = 2 Then .topSection = True
        End With
        Call modSectionProfileDrawing.drawHeadingAndFrame(plotvalues, Nothing, 1, 1, globalSettingsSection.topsettings)
    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
    End Sub

    ''' <summary>
    ''' The top line is normally derived in computeRowPositions, and setting it here is overwritten
    ''' the next time that method runs.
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

    Public Sub setUpData() Implements IMultiPlotting.setUpData
        Return
    End Sub
    ''' <summary>
    ''' Fills data with defaults and creates placeholder setting sections. formatting is used only
    ''' by the local section, and basicSettings stays Nothing until setCommonSettings.
    ''' </summary>
    Public Sub New(ByVal formatting As String)
        data = New clsraw55Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0
            .txtsHeading1 = "Option 55"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
        End With

        headingCLearance = modConstants.profilePlotHeadingClearance

        plotobjects = New clsMyObjectCollection
        ' Both flags are set on the collection before any line or text is added to it.
        plotobjects.updateLines = True
        plotobjects.updateText = True

        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1
        localSettingsSection = New clsXsectLocal2(formatting)
    End Sub

    ''' <summary>
    ''' This and the following five list and usage checks have no body, so they return False and
    ''' leave the list unchanged.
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
    ''' Returning False reports that this band has no drawing extents; the ByRef values are left as
    ''' passed in.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False ' Sub for image in profile plotting ONLY
    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False ' Sub for image in profile plotting ONLY
    End Function

    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub

    ''' <summary>
    ''' Stored inside data, so the drawing ID travels with makeString and breakString as field 3.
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
    ''' With chkOmitBands "1", the height is 0; otherwise a row height below 0.0001 counts as unset
    ''' and the caller's default is used. For example, a row height of 0 with a default of 10 gives
    ''' 10, and a row height of 8 gives 8.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        If basicSettingSection.data.chkOmitBands = "1" Then
            _bandHeight = 0 ' Not plotted in separate band
        Else
            If data.txtDRowHeight < 0.0001 Then     ' To calculate
                _bandHeight = bandHeight
            Else
                _bandHeight = data.txtDRowHeight
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets headingWidth to the wider of the two heading lines. A blank line, or a heading height
    ''' of 0.001 or less, is not measured and counts as width 0; omitted bands give 0 outright.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        '############################################################
        ' DOES NOT WORK PROPERLY! - Not a significant issue currently
        '############################################################

        Dim heading1Width As Double 'first line of text
        Dim heading2Width As Double 'next line of text
        ' Shared by both measurements, so the second call overwrites the first, and the value is
        ' not read afterwards.
        Dim height As Double  'can used for both lines of text.
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0 ' Set to zero if band not plotted
            Exit Sub
        End If
        If Not Trim(data.txtsHeading1) = "" Then  ' Only calculate 1st heading width if something to calculate
            If data.txtDHeadingHeight > 0.001 Then
                Call clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, heading1Width, height)
            End If
        End If
        If Not Trim(data.txtsHeading2) = "" Then  ' Only calculate 2nd heading width if something to calculate
            If data.txtDHeadingHeight > 0.001 Then
                Call clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, heading2Width, height)
            End If
        End If
        ' If neither line was measured, both locals keep their default of 0, and so does the
        ' result.
        headingWidth = Math.Max(heading1Width, heading2Width)
    End Sub
    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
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
    ''' Must follow setdefaultbandheight and the setting of RowPositionBottom. A bottom of 100 with
    ''' a band height of 8 gives a top of 108; a height under 0.002, including 0 for omitted bands,
    ''' collapses the band onto its bottom line.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub

    ''' <summary>
    ''' This band takes no vertical space in that layout, so the running position is passed back
    ''' unchanged.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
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
    ''' Derived on each read from chkOmitBands, so it follows any later change to the basic settings
    ''' section.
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
        'Draivo - Not used 
    End Sub
    Public Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions
        'NOT USED FOR draivo
    End Sub
    ''' <summary>
    ''' Sets the collection's translation from the corner and page offsets plus the caller's
    ''' offsets. Usage "X" or "P" also adds the sheet's left corner, so with corner 5, page 100,
    ''' offset 20 and sheet left 3, xTrans is 128. It then tags the collection with extended data
    ''' and appends it to the caller's list.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        Dim adjust As clsFrmOriginAdjustments = cornerAdjust
        If _CurrentUsage = "X" Or _CurrentUsage = "P" Then ' Need to check from form, but expect this is right!
            plotobjects.xTrans = adjust.xCornerOffset + adjust.xPageOffset + xoffset + localSettingsSection.sheetforxy.xleft
            plotobjects.yTrans = adjust.yCornerOffset + adjust.yPageOffset + yoffset + localSettingsSection.sheetforxy.yleft
        Else
            plotobjects.xTrans = adjust.xCornerOffset + adjust.xPageOffset + xoffset
            plotobjects.yTrans = adjust.yCornerOffset + adjust.yPageOffset + yoffset
        End If
        ' The extended data string is built from the driveway ID and this band's drawing ID, so
        ' both identify the plotted objects.
        Dim outxdata As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = outxdata.makeString
        ' The list receives a reference to this instance's collection, so anything added to
        ' plotobjects afterwards also shows in that list entry.
        plotting.Add(plotobjects)


    End Sub
    ''' <summary>
    ''' Reads always return 0 and writes are discarded.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0 ' Can return 0 for drive since vch value not used the way it is in other structures
        End Get
        Set(value As Double)
            ' Do nothing - needed for other XShapes but not here
        End Set
    End Property
    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub
    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub
    ''' <summary>
    ''' Reports the value text height, not the heading height.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return data.txtDTextHeight
    End Function
    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
        ' Do nothing, not part of xsect
    End Sub

    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets
    End Sub

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
        'Do nothing
    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection
        'Do nothing
    End Sub

    ''' <summary>
    ''' Replaces the three setting sections and the section with the caller's instances; sectionlist
    ''' is not kept.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        Me.globalSettingsSection = xsectGlobals
        Me.localSettingsSection = xsectlocal
        Me.basicSettingSection = formBasics
    End Sub

    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(value As String)
            _CurrentUsage = value
        End Set
    End Property

    ''' <summary>
    ''' Has no body, so it returns Nothing rather than an empty list.
    ''' </summary>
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
    ''' Reads bandHeight at the moment of the call, so it belongs after setdefaultbandheight. The
    ''' two text styles share the band's text layer, style and height, plus the basic section's
    ''' above/below offset.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)
        lineOnlyStyle = New clsPlotDrawAllItems
        ' Zero text height and offsets with blank style names give a style that carries only the
        ' layer and band height.
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer)
        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle)
    End Sub

    ''' <summary>
    ''' Has no body, so it returns False and leaves miny as passed in.
    ''' </summary>
    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum
        ' NOT USED FOR draivo, no datum types etc. 
    End Function
    Dim _bandLocation As Integer
    ''' <summary>
    ''' Read by plotHeadingsAndHorFrame, where the value 2 selects the top-section frame.
    ''' </summary>
    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Integer)
            _bandLocation = value
        End Set
    End Property

    ''' <summary>
    ''' This and the numbered interface functions below have no body, so each returns 0.
    ''' </summary>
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

    Dim _drawDownTopLeaders As Boolean
    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property

    ''' <summary>
    ''' With no body, it returns 0.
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
    ''' The clone setup and plot list creation do nothing for this band.
    ''' </summary>
    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    ''' <summary>
    ''' Has no body, so it returns Nothing.
    ''' </summary>
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
End Class

''' <summary>
''' A plain field holder whose fields match those written by makeString. The empty constructor sets
''' no defaults, so its strings start as Nothing and its numbers as 0.
''' </summary>
Public Class clsraw56Data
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
    Public Sub New()
    End Sub
End Class

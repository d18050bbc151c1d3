' Plots one cross-section surface as a band item for the multi-plot interface, working on the
' design or existing surface as chosen by data.XSECTsurfaceType. It saves and restores its
' settings as a pipe-delimited string, builds the offsets to annotate, draws the clipped and
' scaled surface polyline with any step, stripping and unstable sketches, and labels levels either
' in the band or on the surface. Shared state lives in fields: band geometry (bottomLineY,
' topLineY, _bandHeight), the section and settings references from passInSectionClasses and
' setCommonSettings, plotobjects for linework and text, and labelsPlotting for label collections
' awaiting hand-over. Colliding labels are spread by a clsGeneralCranky5 through crankTheStuff,
' and drawTheDataNow translates everything onto the sheet and moves it to the caller's plotting
' list. Option Compare Text makes the "=" and "<>" string tests on surface types and settings
' case-insensitive.
Option Compare Text
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports csdControls.clsCSDList
Imports RoadsDrainsCommunicator
''' <summary>
''' can be plotted cranked
''' uses xleftDrawText & xrightDrawText plotted
'''          xleftDrawLines & xrightdrawlines
'''          if item draws additional detail then it needs to work with original settings with regards crank moving after band plotted
'''
''' if plotted in band or not
''' has extra printing in band
'''
'''   needs positioning
'''   needs some form of information plotting as well as the surface
'''     idea would be to plot the top X side of section then allow drawing details to tidy it up
'''       - like add symbols, dimensioning and the like
'''       - since we have done the top line then will assume we can plot back from there
'''
''' </summary>
Public Class clsfrmXsectSurface1SUPERSEDED : Implements IMultiPlotting
    ''' <summary>
    ''' Widest heading line as measured by computeHeadingTextWidth, or 0 when bands are omitted.
    ''' Both heading-and-frame builders read it, and HeadingTextWidthValue can overwrite it.
    ''' </summary>
    Dim headingWidth As Double

    ''' <summary>
    ''' Common profile plot data supplied by setCommonSettings. plotVerticalFrameAndText iterates
    ''' its sorted offsets dictionary, and several methods read its basic line-work layer and
    ''' maximum plotted x, so it must be set before those methods run.
    ''' </summary>
    Dim basicSettingsProfile As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Height of this item's band. It is set by setdefaultbandheight or the bandHeight property,
    ''' and computeRowPositions uses it to place topLineY above bottomLineY.
    ''' </summary>
    Dim _bandHeight As Double
    Dim _datumLevel As Double
    ''' <summary>
    ''' Bottom and top y of the band in plot units. They are written through RowPositionBottom,
    ''' RowPositionTop and computeRowPositions, and every label call passes them on as the band
    ''' limits.
    ''' </summary>
    Dim bottomLineY As Double
    Dim topLineY As Double
    Dim datum As Double
    ''' <summary>
    ''' Collection of lines, polylines and text for this item. The constructor creates it,
    ''' plotDuplicateOffset and plotMergedLists replace it with an empty one, and drawTheDataNow
    ''' hands it to the caller.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Dim headingCLearance As Double

    ''' <summary>
    ''' Set by the caller through firstPlotted and lastPlotted. plotVerticalFrameAndText and
    ''' drawVerticals draw surface leaders only when the matching flag is set.
    ''' </summary>
    Dim _firstPlotted As Boolean
    Dim _lastPlotted As Boolean

    ''' <summary>
    ''' Holds every user setting, serialised by makeString and restored by breakString. The
    ''' constructor fills in default layers, styles and heights.
    ''' </summary>
    Public data As clsfrmXsectSurface1Data = New clsfrmXsectSurface1Data()

    Dim _CurrentUsage As String

    ''' <summary>
    ''' References stored by passInSectionClasses. section supplies both surfaces, and localSettings
    ''' provides the draw and text limits, chainage, datum level and top-line position used in every
    ''' scaling call.
    ''' </summary>
    Public section As clsSection2
    Public basicSetting As clsfrmProfBasics
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2
    Public thisMasking As List(Of clsFrmXsectPlotMask0)
    ''' <summary>
    ''' Offsets chosen by returnOffsets for this surface alone. plotVerticalFrameAndTextSection uses
    ''' this list directly when data.optoffsetstouse is 1; otherwise it reads the shared group.
    ''' </summary>
    Private localOffsetList As List(Of clsfrmprofilePlotChainagePosition)

    ''' <summary>
    ''' Compared, within 0.001, with the first offset passed to the plotstuff methods. A match keeps
    ''' the first text placed to the right of its offset with top alignment.
    ''' </summary>
    Private firstTextOffset As clsfrmprofilePlotChainagePosition
    Private lastTextOffset As clsfrmprofilePlotChainagePosition


    ''' <summary>
    ''' Styles used when data.chkApplyLabelStyle is "1". surfacelabelstyle draws each level label
    ''' and surfaceLeftLabelStyle is passed as the left-most style.
    ''' </summary>
    Public surfacelabelstyle As clsPlotDrawAllItems
    Public surfaceLineOnlyStyle As clsPlotDrawAllItems
    Public surfaceLeftLabelStyle As clsPlotDrawAllItems

    Public counterLocation As Integer
    ''' <summary>
    ''' Cache handed to every label style plot call in this class.
    ''' </summary>
    Public labelscache As clsAutocadEntities
    ''' <summary>
    ''' Label collections produced by the plotting methods. drawTheDataNow translates each one,
    ''' appends them to the caller's list and then sets this field to Nothing, so the next sheet
    ''' starts empty.
    ''' </summary>
    Private labelsPlotting As List(Of clsMyObjectCollection)
    ''' <summary>
    ''' Cranker rebuilt by plotDuplicateOffset, plotMergedLists and the four-argument plotstuff.
    ''' Label groups are registered with it by x position and then spread by crankTheStuff.
    ''' </summary>
    Public topCranking As clsGeneralCranky5
    Public offsetstoplotForCombining As List(Of clsfrmprofilePlotChainagePosition)
    ''' <summary>
    ''' Default styles built by createDefaultLabelStyles. textStyle and leftTextStyle are the
    ''' fallbacks in plotVerticalFrameAndTextSection when no label style is applied.
    ''' </summary>
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    Public ruralText As clsfrmxsectRural
    Private _editDateTime As String
    ''' <summary>
    ''' Compared with 2 in drawVerticals and plotHeadingsAndHorFrameSection. A value of 2 puts
    ''' leaders below the band, requires the first-plotted flag, and marks the heading as a top
    ''' section.
    ''' </summary>
    Private _bandLocation As Integer
    Private _drawDownTopLeaders As Boolean


    ''' <summary>
    ''' Builds the three default styles from this item's text layer, style and height, plus the
    ''' shared above/below offset, crank distance and band height. The band height is passed as a
    ''' Double value, so bandHeight should be final before this runs. A text height under 0.001 is
    ''' replaced by 1.0, so a stored height of 0 still gives text 1.0 high.
    ''' </summary>
    Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        Dim usetextheight As Double
        If data.txtDTextHeight < 0.001 Then
            usetextheight = 1.0#
        Else
            usetextheight = data.txtDTextHeight
        End If
        textStyle = New clsPlotDrawAllItems()
        ' The text style draws its linework on the basic line-work layer, not on this item's line
        ' layer.
        textStyle.addPlotSettings(usetextheight,
                                   basicSetting.data.txtDTextAboveBelowOffset, CDbl(data.txtdcrankdistance), data.txtdTextDistFromCrank,
                                   bandHeight, data.cboTextLayer, data.cboTextStyle, basicSetting.data.cboBasicLineWorkLayer)
        ' The line-only style has zero text height, zero offsets and a blank text layer and style,
        ' so only the crank distance, band height and line-work layer take effect.
        lineOnlyStyle = New clsPlotDrawAllItems()
        lineOnlyStyle.addPlotSettings(0, 0, CDbl(data.txtdcrankdistance), 0, bandHeight, "",
                                      "", basicSetting.data.cboBasicLineWorkLayer)


        ' The left-most style takes the same text values through addPlotSettingsRight, which is
        ' given no line-work layer.
        leftTextStyle = New clsPlotDrawAllItems()
        leftTextStyle.addPlotSettingsRight(usetextheight,
                                           basicSetting.data.txtDTextAboveBelowOffset, CDbl(data.txtdcrankdistance), data.txtdTextDistFromCrank, bandHeight, data.cboTextLayer, data.cboTextStyle)
    End Sub
    ''' <summary>
    ''' Writes FID followed by 37 data fields, each ending in "|", then the "\G#@" separator and the
    ''' masking string. Field positions are the contract with breakString: FID is field 0,
    ''' cboDecimals is field 1, and so on up to cboLineOnlyStyle at field 37. Any new field must be
    ''' appended at the end in both methods at the same index.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim str As String = FID & "|"
        str = str & data.cboDecimals & "|"
        str = str & data.cboHeadingLayer & "|"
        str = str & data.cboHeadingStyle & "|"
        str = str & data.cboTextLayer & "|"
        str = str & data.cboTextStyle & "|"
        str = str & data.txtDHeadingHeight & "|"
        str = str & data.txtDRowHeight & "|"
        str = str & data.txtDTextHeight & "|"
        str = str & data.txtIDrawingID & "|"
        str = str & data.txtSHeadingLine1 & "|"
        str = str & data.txtSHeadingLine2 & "|"
        str = str & data.txtSTextPrefix & "|"
        str = str & data.txtSTextSuffix & "|"
        str = str & data.XSECTsurfaceType & "|"
        str = str & data.cboLineLayer & "|"
        str = str & data.chkGradeBreak & "|"
        str = str & data.chkChordOffset & "|"
        str = str & data.chkMinDist & "|"
        str = str & data.txtdGradeBreak & "|"
        str = str & data.txtdChordOffset & "|"
        str = str & data.txtdMinimumDistance & "|"
        str = str & data.chkHeightDifference & "|"
        str = str & data.txtdHeightDifference & "|"
        str = str & data.cboProcessing & "|"
        str = str & data.chkApplyLabelStyle & "|"
        str = str & data.cboLabelStyle & "|"
        str = str & data.cboDisplayLocation & "|"
        str = str & data.chkDrawVertical & "|"
        str = str & data.cboCrankSettings & "|"
        str = str & data.txtdcrankdistance & "|"
        str = str & data.cboAddToGroup & "|"
        str = str & data.optoffsetstouse & "|"
        str = str & data.chkInterpolateLevels & "|"
        str = str & data.cboDuplicateLabelStyle & "|"
        str = str & data.txtdTextDistFromCrank & "|"
        str = str & data.cboLeftMostStyle & "|"
        str = str & data.cboLineOnlyStyle & "|"
        ' Because every pipe field ends in "|", the text before the separator ends with an empty
        ' field 38 when breakString splits it.
        str = str & "\G#@"
        str = str & data.maskingstring()
        Return str
    End Function

    ''' <summary>
    ''' Splits on "\G#@" first, then splits the left part on "|". Field 0 holds the FID and is not
    ''' read.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString

        Dim array() As String
        Dim dataParts() As String = Split(param, "\G#@")
        array = Split(dataParts(0), "|")
        Try
            ' Fields are read in makeString order. If the string has fewer fields, the first
            ' missing index throws: fields read so far keep their new values, later ones keep
            ' their current values, and the exception is swallowed.
            data.cboDecimals = array(1)
            data.cboHeadingLayer = array(2)
            data.cboHeadingStyle = array(3)
            data.cboTextLayer = array(4)
            data.cboTextStyle = array(5)
            ' Numeric fields go through Val, so text that is not a number becomes 0. For example,
            ' a row height of "abc" reads as 0, which makes setdefaultbandheight fall back to the
            ' caller's default height.
            data.txtDHeadingHeight = Val(array(6))
            data.txtDRowHeight = Val(array(7))
            data.txtDTextHeight = Val(array(8))
            data.txtIDrawingID = Val(array(9))
            data.txtSHeadingLine1 = array(10)
            data.txtSHeadingLine2 = array(11)
            data.txtSTextPrefix = array(12)
            data.txtSTextSuffix = array(13)
            data.XSECTsurfaceType = array(14)
            data.cboLineLayer = array(15)
            data.chkGradeBreak = array(16)
            data.chkChordOffset = array(17)
            data.chkMinDist = array(18)
            data.txtdGradeBreak = Val(array(19))
            data.txtdChordOffset = Val(array(20))
            data.txtdMinimumDistance = Val(array(21))
            ' From field 22 onward the strings are trimmed. The check fields are later compared
            ' with "1", so a stray space would otherwise leave an option switched off.
            data.chkHeightDifference = Trim(array(22))
            data.txtdHeightDifference = Val(array(23))
            data.cboProcessing = Trim(array(24))
            data.chkApplyLabelStyle = Trim(array(25))
            data.cboLabelStyle = Trim(array(26))
            data.cboDisplayLocation = Trim(array(27))
            data.chkDrawVertical = Trim(array(28))
            data.cboCrankSettings = Trim(array(29))
            data.txtdcrankdistance = Val(array(30))
            data.cboAddToGroup = Trim(array(31))
            data.optoffsetstouse = Val(array(32))
            data.chkInterpolateLevels = Trim(array(33))
            data.cboDuplicateLabelStyle = Trim(array(34))
            data.txtdTextDistFromCrank = Val(array(35))
            data.cboLeftMostStyle = Trim(array(36))
            data.cboLineOnlyStyle = Trim(array(37))


        Catch ex As Exception

        End Try
        ' The masking part is parsed in its own Try, so a short pipe section does not stop it. A
        ' string without the separator throws on dataParts(1), which leaves the masking unchanged.
        Try
            data.breakMaskString(dataParts(1))
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Fixed identifier written as field 0 by makeString. breakString does not check it.
    ''' </summary>
    ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "sectionplotSurface1"

        End Get
    End Property

    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim str As String
        str = data.XSECTsurfaceType & " "
        str = str & data.txtSHeadingLine1 & "  "
        str = str & data.txtSHeadingLine2
        Return str
    End Function
    ''' <summary>
    ''' For every offset in basicSettingsProfile's sorted dictionary, draws a band vertical and a
    ''' rotated chainage label. It works from the crankedScalePosition, originalScaledPosition and
    ''' maximumScaledYValue that the caller has already stored on each entry.
    ''' </summary>
    Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim oneline As clsAutocadLine
        Dim onetext As clsAutocadText

        Dim numdecPlace As Integer
        Dim bottomline As Double
        Dim crankTopY As Double

        For Each item As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In basicSettingsProfile.plotOffsetsSearchSortedDict
            'draw vertical lines

            If Math.Abs(item.Value.crankedScalePosition - item.Value.originalScaledPosition) > 0.01 And lastPlotted Then
                ' When the cranked x differs from the original x by more than 0.01 on the
                ' last-plotted band, a three-part leader is drawn. It rises from the band bottom
                ' to crankTopY at the cranked x, slopes across to the original x at topLineY plus
                ' the second cranking distance, then rises to the surface. For example, topLineY
                ' 50 with distances 2 and 5 gives a vertical up to 52, a slope ending at 55, and a
                ' vertical from 55 to the surface.
                crankTopY = topLineY + basicSetting.data.txtDCrankingDistance1
                bottomline = topLineY + basicSetting.data.txtdCrankingDistance2
                oneline = New clsAutocadLine()
                oneline.x1 = item.Value.crankedScalePosition
                oneline.x2 = oneline.x1
                oneline.y1 = bottomLineY
                oneline.y2 = crankTopY
                oneline.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(oneline)


                ' Sloped segment that joins the cranked position back to the true offset.
                oneline = New clsAutocadLine()
                oneline.x1 = item.Value.crankedScalePosition
                oneline.y1 = crankTopY
                oneline.x2 = item.Value.originalScaledPosition
                oneline.y2 = bottomline
                oneline.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(oneline)

                ' Final rise at the true offset up to maximumScaledYValue.
                oneline = New clsAutocadLine()
                oneline.x1 = item.Value.originalScaledPosition
                oneline.y1 = bottomline
                oneline.x2 = item.Value.originalScaledPosition
                oneline.y2 = item.Value.maximumScaledYValue
                oneline.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(oneline)


            Else
                ' An uncranked entry gets one vertical from the band bottom. It reaches the
                ' surface on the last-plotted band and stops at the band top on any other band.
                oneline = New clsAutocadLine()
                oneline.x1 = item.Value.crankedScalePosition
                oneline.x2 = oneline.x1
                oneline.y1 = bottomLineY
                If lastPlotted Then
                    oneline.y2 = item.Value.maximumScaledYValue
                Else
                    oneline.y2 = topLineY
                End If
                oneline.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(oneline)
            End If
            'plot line
            'need to put maximum y at given x onto items
            'draws down slightly and then up if original differs significantly from moved
        Next
        'plot text
        numdecPlace = Val(data.cboDecimals)
        ' Only the first entry in key order has its text placed right of the line and top-aligned;
        ' every later entry sits left of its line on the baseline.
        Dim firstVertical1 As Boolean = True
        For Each item As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In basicSettingsProfile.plotOffsetsSearchSortedDict
            onetext = New clsAutocadText()
            If firstVertical1 Then
                onetext.x = item.Value.crankedScalePosition + basicSettingsProfile.basicClass.data.txtDTextAboveBelowOffset
                onetext.verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextTop
            Else
                onetext.x = item.Value.crankedScalePosition - basicSettingsProfile.basicClass.data.txtDTextAboveBelowOffset
                onetext.verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextBase
            End If
            ' Text is rotated by PI/2 and right-justified at topLineY minus the start/end offset,
            ' so it reads upward and ends just below the top line.
            onetext.y = topLineY - basicSettingsProfile.basicClass.data.txtDTextStartEndOffset
            ' The label is the entry's actualChainage, formatted by fPbFormat to the number of
            ' places in cboDecimals and then trimmed.
            onetext.text = Trim(myUtility.fPbFormat(item.Value.actualChainage, 10, numdecPlace))
            onetext.textSize = data.txtDTextHeight
            onetext.textAngle = Math.PI / 2
            onetext.textStyle = data.cboTextStyle
            onetext.textLayer = data.cboTextLayer
            onetext.horizontalMode = TextHorizontalMode.TextRight
            plotobjects.text.Add(onetext)
            firstVertical1 = False
        Next

    End Sub

    ''' <summary>
    ''' Does nothing when bands are omitted. Otherwise it copies band geometry, heading text, layers
    ''' and the profile's maximum plotted x into a clsProfilePlotHeadingValues. drawHeadingAndFrame
    ''' then uses that, the global heading and top settings, and the grid row and column from
    ''' localSettings, with plotobjects passed along.
    ''' </summary>
    Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

        If plottedInBands = False Then Return

        Dim headingValues As New clsProfilePlotHeadingValues()
        With headingValues
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ._MaxXValue = basicSettingsProfile.maximumXValuePlotted
            ._lastPlotted = _lastPlotted

            .txtSHeadingLine1 = data.txtSHeadingLine1
            .txtSHeadingLine2 = data.txtSHeadingLine2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettingsProfile.maximumXValuePlotted

        End With
        modSectionProfileDrawing.drawHeadingAndFrame(headingValues, globalSettings.headingsSetting, _
                                            localSettings.rowNum, localSettings.columnNum, globalSettings.topsettings)

    End Sub
    ''' <summary>
    ''' Has no body; the section surface line is drawn by plotSectionLine.
    ''' </summary>
    Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub

    ''' <summary>
    ''' Sets defaults: layers "0", style "Standard", text height 2.5, heading height 3.5 and three
    ''' decimals. The row height of 0 makes setdefaultbandheight use the caller's default band
    ''' height.
    ''' </summary>
    Public Sub New()
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0
            .txtSHeadingLine1 = ""
            .txtSHeadingLine2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
            .cboLineLayer = "0"
        End With
        ' The heading clearance comes from modConstants. plotobjects is created with line and text
        ' updates switched on.
        headingCLearance = modConstants.profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection()
        plotobjects.updateLines = True
        plotobjects.updateText = True
    End Sub

    ''' <summary>
    ''' These list and usage queries have empty bodies, so each call returns the default False.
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
    ''' For "Design" or "Existing" in any letter case, sets minx and maxx to the world line-drawing
    ''' limits and lets yRange fill miny and maxy over that span, then returns True. Any other
    ''' surface type leaves the arguments untouched and returns False.
    ''' </summary>
    Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, _
                              ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals

        'find maximum x in list

        If UCase(data.XSECTsurfaceType) = "DESIGN" Then
            minx = localSettings.xleftDrawLines.world
            maxx = localSettings.xrightdrawlines.world
            section.design.yRange(miny, maxy, minx, maxx)

            Return True
        ElseIf UCase(data.XSECTsurfaceType) = "EXISTING" Then
            minx = localSettings.xleftDrawLines.world
            maxx = localSettings.xrightdrawlines.world
            section.existing.yRange(miny, maxy, minx, maxx)

            Return True
        Else
            Return False
        End If


    End Function
    ''' <summary>
    ''' Returns False without touching its arguments, so callers get no scaled range from this item.
    ''' </summary>
    Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, _
                              ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

        Return False
        'return max min at scale

    End Function
    ''' <summary>
    ''' Driveway gathering has an empty body for a section surface.
    ''' </summary>
    Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub
    ''' <summary>
    ''' This overload has no body; the overload taking local settings builds the offsets.
    ''' </summary>
    Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets
    End Sub


    ''' <summary>
    ''' Raises position.actualMaxYValue to this surface's level at the entry's offset, so over all
    ''' items the entry ends up holding the highest level. A failed lookup yields -1.0E+30, which
    ''' cannot raise the stored maximum. drawVerticals later skips entries that are still at or
    ''' below -1.0E+29.
    ''' </summary>
    Sub maximumYatChainagePositions(ByVal position As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

        Dim lev1 As Double
        Dim index As Integer

        If data.XSECTsurfaceType = "Design" Then

            'find maximum value and put it in the
            If Not section.design.FindLevelOnSection(position.actualChainage, lev1, index) Then
                lev1 = -1.0E+30
            End If

        ElseIf data.XSECTsurfaceType = "Existing" Then

            If Not section.existing.FindLevelOnSection(position.actualChainage, lev1, index) Then
                lev1 = -1.0E+30
            End If

        End If
        position.actualMaxYValue = Math.Max(position.actualMaxYValue, lev1)

    End Sub
    ''' <summary>
    ''' Hands one sheet's output to the caller. x translation is corner offset + page offset +
    ''' xoffset + sheetforxy.xleft, and y is built the same way with yleft. For example, 10 + 200 +
    ''' 5 + 15 gives an xTrans of 230. The translation is applied to plotobjects and to each pending
    ''' label collection.
    ''' </summary>
    Sub drawTheDataNow(ByVal drivewayID As Integer, _
                 ByVal xoffset As Double, ByVal yoffset As Double, _
                 ByVal plotting As List(Of clsMyObjectCollection), _
                 ByVal drawTitleBlock As Boolean, ByVal cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

        Dim dataX As clsDriveXDATA
        'draws data

        'adds data to plotting
        'draw verticals extra to plotobjects
        'need data to draw verticals
        'set xtrtans
        'set translations
        With cornerAdjust
            plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft
            plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettings.sheetforxy.yleft

        End With

        ' Pending labels exist only if a plotting method created labelsPlotting since the last
        ' hand-over.
        If labelsPlotting Is Nothing = False Then
            With cornerAdjust
                For Each item As clsMyObjectCollection In labelsPlotting
                    item.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft
                    item.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettings.sheetforxy.yleft

                Next

            End With
            ' Labels are appended before plotobjects, so they come first in the caller's list.
            plotting.AddRange(labelsPlotting)
        End If
        ' Clearing the list here stops labels being handed over twice. The plotting methods
        ' recreate it the next time they add labels.
        labelsPlotting = Nothing

        ' XData built from the driveway ID and this item's drawing ID is attached to plotobjects
        ' before it is appended.
        dataX = New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = dataX.makeString

        plotting.Add(plotobjects)

    End Sub

    ''' <summary>
    ''' The getter and setter are empty: reads return 0 and writes are discarded.
    ''' </summary>
    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
        Get

        End Get
        Set(ByVal value As Double)

        End Set
    End Property


    ''' <summary>
    ''' plots the items but doesn not add them to the plotting list required is plot entry
    ''' </summary>
    ''' <param name="drivewayID">ID to plot required for plot entry</param>
    ''' <param name="xoffset">Say zero</param>
    ''' <param name="yoffset">say zero</param>
    ''' <param name="plotting">list to plotting that data will to be added to this list</param>
    ''' <remarks></remarks>
    Public Sub plotMidBand(ByVal drivewayID As Integer, _
    ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub
    ''' <summary>
    ''' Draws nothing for this item.
    ''' </summary>
    Public Sub plotTopBand(ByVal drivewayID As Integer,
    ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

        'do not do the top bit
    End Sub

    ''' <summary>
    ''' most limited left given original offset and not cranked position
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
        'take each of the items on the section PLOT IF PLOT KEY IS Y

        If thisMasking Is Nothing = False Then

        End If

        'surface

        'sketch underneath surface if the dictionary details are present
        'steps also present different colour linestyle using line style name
        plotobjects.updatePolyLines = True
        ' The surface is built as one polyline on cboLineLayer. Polyline updates are switched on
        ' first so that plotobjects takes polylines.
        Dim polyline As clsAutocadPolyline = New clsAutocadPolyline()
        polyline.polyLineLayer = data.cboLineLayer
        ' Profile key for this section's chainage. It selects the matching step, stripping and
        ' unstable entries from the global data holder.
        Dim key As String = clsACW.makeProfileKey(localSettings.chainage)
        'add sketch if exists
        If data.XSECTsurfaceType = "Design" Then
            'add design sketch
            If section.design.ptCount <= 1 Then Return
            ' A surface with one point or none has already returned, before any sketch is drawn.
            ' addLinesToPoly clips and scales the surface, and the result is kept only if at least
            ' two points survive the clipping.
            addLinesToPoly(section.design, polyline)
            If polyline.coords.Count >= 2 Then
                plotobjects.polylines.Add(polyline)
            End If
        ElseIf data.XSECTsurfaceType = "Existing" Then 'existing sketch
            If section.existing.ptCount <= 1 Then Return
            ' Only the existing surface gets the extra sketches below, and its early return for
            ' fewer than two points skips them as well.
            addLinesToPoly(section.existing, polyline)
            If polyline.coords.Count >= 2 Then
                plotobjects.polylines.Add(polyline)
            End If
            Dim section1 As crossSectionType

            ' Step sketch: each point is scaled with the same plotmm arguments as the surface, so
            ' the steps sit on the same axes. The layer is "Step-" followed by the road name.
            If globalSettings.dataHolder.chainageSteps Is Nothing = False Then
                If globalSettings.dataHolder.chainageSteps.ContainsKey(key) Then
                    section1 = globalSettings.dataHolder.chainageSteps(key)

                    If section1 Is Nothing = False Then

                        polyline = New clsAutocadPolyline()
                        polyline.polyLineLayer = "Step-" & localSettings.roadName
                        ' xsect is read from index 1 upwards, so element 0 is never drawn. An
                        ' array holding only element 0 gives an empty polyline, which the
                        ' two-point check drops.
                        For ic As Integer = 1 To UBound(section1.xsect)
                            Dim pointX As Double = plotmm(section1.xsect(ic).offsetQZ, 0, 0, globalSettings.scalex)
                            Dim pointY As Double = plotmm(section1.xsect(ic).levelQZ, _
                                                            localSettings.positionOfTopLine, _
                                                        localSettings.datumlevelWorld, globalSettings.scaley)
                            Dim point As Point2d = New Point2d(pointX, pointY)
                            polyline.addNextPoint(point)
                        Next

                        If polyline.coords.Count >= 2 Then
                            plotobjects.polylines.Add(polyline)
                        End If

                    End If

                End If
                ' The stripping lookup is reached only when chainageSteps exists. It uses the same
                ' key and scaling, on layer "StepStrip-" followed by the road name.
                If globalSettings.dataHolder.stepStrippping.ContainsKey(key) Then
                    section1 = globalSettings.dataHolder.stepStrippping(key)
                    If section1 Is Nothing = False Then

                        polyline = New clsAutocadPolyline()
                        polyline.polyLineLayer = "StepStrip-" & localSettings.roadName
                        For ic As Integer = 1 To UBound(section1.xsect)
                            Dim pointX As Double = plotmm(section1.xsect(ic).offsetQZ, 0, 0, globalSettings.scalex)
                            Dim pointY As Double = plotmm(section1.xsect(ic).levelQZ, _
                                                            localSettings.positionOfTopLine, _
                                                        localSettings.datumlevelWorld, globalSettings.scaley)
                            Dim point As Point2d = New Point2d(pointX, pointY)
                            polyline.addNextPoint(point)
                        Next

                        If polyline.coords.Count >= 2 Then
                            plotobjects.polylines.Add(polyline)
                        End If

                    End If

                End If
            End If


            ' Each clsUnstableLineVolumes becomes one polyline on "Unstable-" followed by the road
            ' name. Its lines are joined in list order, each adding its start point and then its
            ' end point.
            If globalSettings.dataHolder.unstableLines Is Nothing = False Then
                If globalSettings.dataHolder.unstableLines.ContainsKey(key) Then
                    'plot unstables

                    Dim unstables As List(Of clsUnstableLineVolumes) = globalSettings.dataHolder.unstableLines(key)
                    If unstables Is Nothing = False Then
                        If unstables.Count > 0 Then
                            For Each unstableline As clsUnstableLineVolumes In unstables

                                polyline = New clsAutocadPolyline()
                                polyline.polyLineLayer = "Unstable-" & localSettings.roadName
                                For Each item As clsAutocadLine In unstableline.linelist
                                    Dim pointX As Double = plotmm(item.x1, 0, 0, globalSettings.scalex)
                                    Dim pointY As Double = plotmm(item.y1, _
                                                                  localSettings.positionOfTopLine, _
                                                              localSettings.datumlevelWorld, globalSettings.scaley)
                                    Dim point As Point2d = New Point2d(pointX, pointY)
                                    polyline.addNextPoint(point)
                                    pointX = plotmm(item.x2, 0, 0, globalSettings.scalex)
                                    pointY = plotmm(item.y2, _
                                                    localSettings.positionOfTopLine, _
                                                  localSettings.datumlevelWorld, globalSettings.scaley)
                                    point = New Point2d(pointX, pointY)
                                    polyline.addNextPoint(point)
                                Next
                                If polyline.coords.Count >= 2 Then
                                    plotobjects.polylines.Add(polyline)
                                End If

                            Next

                        End If

                    End If
                End If
            End If


        End If

    End Sub
    ''' <summary>
    ''' need to clip this to the limited left and right limits
    ''' </summary>
    ''' <param name="thesection"></param>
    ''' <param name="polyline"></param>
    ''' <remarks></remarks>
    Private Sub addLinesToPoly(ByVal thesection As clsSection1, ByVal polyline As clsAutocadPolyLine)

        ' Our sketch of the section (well, the desired part of it, anyway)
        'need to trim to the plot area
        Dim clipper As clspolyclipperToVerticals = New clspolyclipperToVerticals()

        ' Load up the points from the section
        Dim padLeft As Double, padRight As Double
        ' padLeft and padRight are the world line-drawing limits. The clipper trims the section to
        ' this span and writes the surviving points into polyline.coords.
        padLeft = localSettings.xleftDrawLines.world
        padRight = localSettings.xrightdrawlines.world

        clipper.clipper(thesection, padLeft, padRight, polyline)

        ' At this point, we have an assrted coords in the polyline.coords as a List(Of Point2D).
        ' Each of these must be transposed onto the scaled section.

        'scale the polyline
        'want to take the points and scale them
        Dim screenX As Double
        Dim screenY As Double
        ' Each clipped point is converted in place from world units to plot units. x uses origin 0
        ' and scalex; y is placed relative to positionOfTopLine and datumlevelWorld with scaley.
        ' The polyline belongs to the caller, which therefore receives the scaled points.
        For ic As Integer = 0 To polyline.coords.Count - 1
            screenX = plotmm(polyline.coords(ic).X, 0, 0, globalSettings.scalex)
            screenY = plotmm(polyline.coords(ic).Y, localSettings.positionOfTopLine, _
                localSettings.datumlevelWorld, globalSettings.scaley)
            polyline.coords.Item(ic) = New Point2d(screenX, screenY)
        Next

    End Sub

    ''' <summary>
    '''           return list of offsets starting with existing section and re-arranging the levels accordingly
    ''' </summary>
    ''' <param name="localSettings"></param>
    ''' <remarks></remarks>
    Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

        ' A new localOffsetList is made on every call. The priority variable is never changed, so
        ' every offset created here gets priority 0.
        Dim offset As clsfrmprofilePlotChainagePosition
        Dim priority As Integer = 0
        localOffsetList = New List(Of clsfrmprofilePlotChainagePosition)
        'no longer want to add to the groups
        'just return the list for surface 1 offsets   "specifiedOffsets"  list 

        Dim total As Integer
        Dim kkey As String
        'add breaks before further proessing
        Dim theGroup As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)


        ' If any of grade break, chord offset, minimum distance or height difference is ticked,
        ' the surface points are first thinned by clsSectionFilter; otherwise raw section points
        ' are used. On the design surface only points whose Plot flag is "Y" are passed in, with
        ' offset as x, level as z and y set to 0.
        If data.chkChordOffset = "1" Or data.chkGradeBreak = "1" Or data.chkMinDist = "1" Or data.chkHeightDifference = "1" Then
            'filtering required
            If data.XSECTsurfaceType = "Design" Then
                Dim designlist As List(Of clsSectionPoint0) = New List(Of clsSectionPoint0)
                'refilter existing
                Dim points As clsSectionPoint0
                Dim limit1 As Integer = section.design.ptCount
                For index As Integer = 1 To limit1
                    If section.design.xsectCLS(index).Plot = "Y" Then
                        points = New clsSectionPoint0()
                        points.x = section.design.xsectCLS(index).offsetQZ
                        points.y = 0
                        points.z = section.design.xsectCLS(index).levelQZ
                        designlist.Add(points)
                    End If
                Next
                Dim filter1 As clsSectionFilter = New clsSectionFilter(designlist)
                filter1.chkUseGradeCH1 = data.chkGradeBreak
                filter1.chkCheckOffsetSeparation3 = data.chkMinDist
                filter1.chkUseChordOffsetTol4 = data.chkChordOffset
                ' The grade break is entered as a percentage and scaled by 0.01, so 2 becomes
                ' 0.02.
                filter1.minGradeCh1 = data.txtdGradeBreak * (0.01) ' convert from % to ratio
                filter1.minOffsetDist4 = data.txtdChordOffset
                filter1.distTol3 = data.txtdMinimumDistance
                filter1.cboProcess = data.cboProcessing
                filter1.chkHeightDiff2 = data.chkHeightDifference
                filter1.minHeightDiff2 = data.txtdHeightDifference
                'no culs required
                filter1.filterIt(False)

                ' Filtered points outside the text limits, with tolerance 0.001, are dropped. Each
                ' kept point becomes a position tagged with this drawing ID.
                For index As Integer = 0 To filter1.pts.Count - 1
                    If inBetweenWithTolerance(filter1.pts(index).x, localSettings.xleftDrawText.world,
                           localSettings.xrightDrawText.world, 0.001) Then
                        offset = New clsfrmprofilePlotChainagePosition(data.txtIDrawingID)

                        offset.actualChainage = filter1.pts(index).x
                        ' An offset within 0.001 of zero takes the priority variable, which is 0
                        ' here, so both branches assign 0.
                        If Math.Abs(offset.actualChainage) < 0.001 Then
                            offset.priority = priority
                        Else
                            offset.priority = 0
                        End If
                        localOffsetList.Add(offset)
                    End If
                Next
            ElseIf data.XSECTsurfaceType = "Existing" Then
                'refilter existing
                Dim designlist As List(Of clsSectionPoint0) = New List(Of clsSectionPoint0)
                'refilter existing
                Dim points As clsSectionPoint0
                ' The existing branch passes every point to the filter; the Plot flag is not
                ' consulted.
                Dim limit As Integer = section.existing.ptCount
                For index As Integer = 1 To limit
                    points = New clsSectionPoint0()
                    points.x = section.existing.xsectCLS(index).offsetQZ
                    points.y = 0
                    points.z = section.existing.xsectCLS(index).levelQZ
                    designlist.Add(points)
                Next
                Dim filter1 As clsSectionFilter = New clsSectionFilter(designlist)
                filter1.chkUseGradeCH1 = data.chkGradeBreak
                filter1.chkCheckOffsetSeparation3 = data.chkMinDist
                filter1.chkUseChordOffsetTol4 = data.chkChordOffset
                filter1.minGradeCh1 = data.txtdGradeBreak * (0.01) ' convert from % to ratio
                filter1.minOffsetDist4 = data.txtdChordOffset
                filter1.distTol3 = data.txtdMinimumDistance
                filter1.cboProcess = data.cboProcessing
                filter1.chkHeightDiff2 = data.chkHeightDifference
                filter1.minHeightDiff2 = data.txtdHeightDifference
                'no culs required
                filter1.filterIt(False)

                For index As Integer = 0 To filter1.pts.Count - 1
                    If inBetweenWithTolerance(filter1.pts(index).x, localSettings.xleftDrawText.world,
                           localSettings.xrightDrawText.world, 0.001) Then
                        offset = New clsfrmprofilePlotChainagePosition(data.txtIDrawingID)

                        offset.actualChainage = filter1.pts(index).x
                        If Math.Abs(offset.actualChainage) < 0.001 Then
                            offset.priority = priority
                        Else
                            offset.priority = 0
                        End If

                        localOffsetList.Add(offset)
                    End If

                Next


            End If
        Else
            'filtering not required
            If data.XSECTsurfaceType = "Design" Then

                ' Without filtering, design points are used when optOffsetSelection is 0 or 1, and
                ' existing points when it is 0 or 2; any other value adds nothing for that
                ' surface. Design points must still have Plot = "Y" and lie within the text
                ' limits.
                If globalSettings.formatData.optOffsetSelection = 0 Or _
                    globalSettings.formatData.optOffsetSelection = 1 Then
                    'add design
                    total = section.design.ptCount
                    For index As Integer = 1 To total
                        If inBetweenWithTolerance(section.design.xsectCLS(index).offsetQZ, localSettings.xleftDrawText.world,
                                                localSettings.xrightDrawText.world, 0.001) Then
                            If section.design.xsectCLS(index).Plot = "Y" Then
                                offset = New clsfrmprofilePlotChainagePosition(data.txtIDrawingID)
                                offset.actualChainage = section.design.xsectCLS(index).offsetQZ
                                If Math.Abs(offset.actualChainage) < 0.001 Then
                                    offset.priority = priority
                                Else
                                    offset.priority = 0
                                End If

                                localOffsetList.Add(offset)
                            End If
                        End If
                    Next

                Else
                    'no design offsets wanted
                End If

            ElseIf data.XSECTsurfaceType = "Existing" Then
                'add existing at their offset rather than at existing offset
                'add all existing
                If globalSettings.formatData.optOffsetSelection = 0 Or _
                        globalSettings.formatData.optOffsetSelection = 2 Then

                    total = section.existing.ptCount
                    For index As Integer = 1 To total

                        If inBetweenWithTolerance(section.existing.xsectCLS(index).offsetQZ, localSettings.xleftDrawText.world,
                                                  localSettings.xrightDrawText.world, 0.001) Then
                            offset = New clsfrmprofilePlotChainagePosition(data.txtIDrawingID)
                            offset.actualChainage = section.existing.xsectCLS(index).offsetQZ
                            If Math.Abs(offset.actualChainage) < 0.001 Then
                                offset.priority = priority
                            Else
                                offset.priority = 0
                            End If

                            localOffsetList.Add(offset)
                        End If
                    Next
                Else
                    'no existing offsets
                End If
            End If
        End If
        'need to use selected offsets

        total = localOffsetList.Count - 1
        'insert the first at xleft
        If total <= 0 Then
            ' With zero or one offsets, total is 0 or less and an entry at the right text limit is
            ' appended unconditionally. It is created with -9 rather than this drawing ID.
            offset = New clsfrmprofilePlotChainagePosition(-9)
            offset.actualChainage = localSettings.xrightDrawText.world
            offset.priority = 0
            localOffsetList.Add(offset)
            total = localOffsetList.Count - 1
        Else
            ' Otherwise the right limit is appended only if the last offset is more than 0.001
            ' from it. For example, with limits -10 and 10 and offsets -10, -3, 0, 4, the value 10
            ' is added, and the left check below finds -10 first and adds nothing.
            If Math.Abs(localOffsetList(total).actualChainage - localSettings.xrightDrawText.world) > 0.001 Then
                offset = New clsfrmprofilePlotChainagePosition(-9)
                offset.actualChainage = localSettings.xrightDrawText.world
                offset.priority = 0
                localOffsetList.Add(offset)

            End If

        End If

        'need to add the offsets at the start and end
        If Math.Abs(localOffsetList(0).actualChainage - localSettings.xleftDrawText.world) > 0.001 Then
            ' The left-limit entry is appended at the end, not inserted at the start, so
            ' localOffsetList is not in offset order. Order within the shared group comes from its
            ' sorted dictionary keys.
            offset = New clsfrmprofilePlotChainagePosition(-9)
            offset.actualChainage = localSettings.xleftDrawText.world
            offset.priority = 0
            localOffsetList.Add(offset)
        End If
        ' When a label style is applied, every offset, limit entries included, points to the same
        ' style object, fetched by name from modPublics.zdat.
        If data.chkApplyLabelStyle = "1" Then
            Dim useLabelStyle As clsPlotDrawAllItems = modPublics.zdat.localPlotItems.getstyle(data.cboLabelStyle)

            For Each item As clsfrmprofilePlotChainagePosition In localOffsetList
                item.labelsStyleToUse = useLabelStyle
            Next

        End If

        'need to check everything is in place here.

        theGroup = localSettings.plotOffsetsSearchSortedDict(data.cboAddToGroup, True)

        ' Entries are added to the named group under makeKey: priority 10 entries first, then
        ' priority 0. A key already in the group keeps the item it has, so an offset already
        ' supplied by another item is not replaced.
        For Each item As clsfrmprofilePlotChainagePosition In localOffsetList
            If item.priority = 10 Then
                kkey = item.makeKey
                If theGroup.ContainsKey(kkey) = False Then
                    theGroup.Add(kkey, item)
                End If
            End If
        Next
        For Each item As clsfrmprofilePlotChainagePosition In localOffsetList
            If item.priority = 0 Then
                kkey = item.makeKey
                If theGroup.ContainsKey(kkey) = False Then
                    theGroup.Add(kkey, item)
                End If
            End If

        Next
        If data.XSECTsurfaceType = "Design" Then
            'remove any chainages that clash with sections plotted already
            'just look at design only
            'are they safe to plot
        End If

    End Sub


    ''' <summary>
    ''' Section version of the heading frame. It is skipped for the "US" section format and when
    ''' bands are omitted.
    ''' </summary>
    Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

        If zdat.plotFormatSections = "US" Then Return
        If plottedInBands = False Then Return

        Dim headingValues As New clsProfilePlotHeadingValues()
        With headingValues
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ._MaxXValue = basicSettingsProfile.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            ' bandLocation 2 flags the heading as a top section.
            If bandLocation = 2 Then .topSection = True

            .txtSHeadingLine1 = data.txtSHeadingLine1
            .txtSHeadingLine2 = data.txtSHeadingLine2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
            ' The frame spans the plotted text limits, not the profile's maximum x.
            .leftxoffset = localSettings.xleftDrawText.plotted
            .rightXOffset = localSettings.xrightDrawText.plotted
            ' The sample line layer is passed only when chkSampleLine is "1"; otherwise it is
            ' passed as an empty string.
            If globalSettings.formatData.chkSampleLine = "1" Then
                .cboSampleLayer = data.cboLineLayer
            Else
                .cboSampleLayer = ""
            End If

        End With
        modSectionProfileDrawing.drawHeadingAndFrame(headingValues, globalSettings.headingsSetting, _
                                            localSettings.rowNum, localSettings.columnNum, globalSettings.topsettings)
    End Sub


    ''' <summary>
    ''' For banded layouts other than "US", chooses the offsets and label styles and passes them to
    ''' plotOffsetsBandUsingStyle, then adds surface leaders with drawVerticals. A band under 0.001
    ''' high returns before anything is drawn.
    ''' </summary>
    Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

        If zdat.plotFormatSections = "US" Then Return
        If bandHeight < 0.001 Then Return
        If data.XSECTsurfaceType = "Design" Then

        End If

        ' The named group is fetched here only for its offsets, used when optoffsetstouse is not
        ' 1.
        Dim theGroup As clsOffsetGroup = localSettings.plotOffsetsSearchSortedDict(data.cboAddToGroup, 1)

        Dim offsetstoplot As List(Of clsfrmprofilePlotChainagePosition)

        ' optoffsetstouse 1 uses this item's own offsets. Any other value copies every entry of
        ' the shared group, in key order.
        If data.optoffsetstouse = 1 Then
            offsetstoplot = localOffsetList
        Else
            offsetstoplot = New List(Of clsfrmprofilePlotChainagePosition)
            offsetstoplot.Capacity = theGroup.offsetGroup.Count + 1
            For Each item As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In theGroup.offsetGroup
                offsetstoplot.Add(item.Value)
            Next
        End If


        Dim numdecPlace As Integer
        numdecPlace = Val(data.cboDecimals)
        Dim firstVertical1 As Boolean = True
        If labelsPlotting Is Nothing Then labelsPlotting = New List(Of clsMyObjectCollection)()
        Dim labelsList As List(Of clsMyObjectCollection) = New List(Of clsMyObjectCollection)()
        Dim useDrawing As Integer = data.txtIDrawingID
        Dim localSection As clsSection1 = returnSection()

        Dim lineOnlyStyleToUse As clsPlotDrawAllItems
        Dim notLineOnlyStyleToUse As clsPlotDrawAllItems
        ' With a label style applied, surfacelabelstyle is used for general labels and
        ' surfaceLeftLabelStyle for the left-most one. Otherwise the defaults from
        ' createDefaultLabelStyles are used, so that method must have run. lineOnlyStyle is passed
        ' unchanged in both cases.
        If data.chkApplyLabelStyle = "1" Then
            lineOnlyStyleToUse = surfacelabelstyle
        Else
            lineOnlyStyleToUse = textStyle

        End If
        If data.chkApplyLabelStyle = "1" Then
            notLineOnlyStyleToUse = surfaceLeftLabelStyle
        Else
            notLineOnlyStyleToUse = leftTextStyle
        End If
        'notLineOnly is left most style
        Dim clsOffset As clsOffsetPlotTransfer = New clsOffsetPlotTransfer()
        ' clsOffset bundles the surface, section and text settings for plotOffsetsBandUsingStyle.
        ' Its drawing ID, crank distance and crank setting are also passed as separate arguments.
        With clsOffset
            .asection = localSection
            .optoffsetstouse = data.optoffsetstouse
            .chkApplyLabelStyle = data.chkApplyLabelStyle
            .cboAddToGroup = data.cboAddToGroup
            .txtIDrawingID = data.txtIDrawingID
            .txtdcrankdistance = data.txtdcrankdistance
            .cboCrankSettings = data.cboCrankSettings
            .txtSTextPrefix = data.txtSTextPrefix
            .txtSTextSuffix = data.txtSTextSuffix
            .numdec = numdecPlace
            .section = section

        End With

        plotOffsetsBandUsingStyle(clsOffset.cboAddToGroup, topLineY, bottomLineY, labelsPlotting,
                                      basicSetting, globalSettings, localSettings, clsOffset.txtIDrawingID,
                                      labelscache, notLineOnlyStyleToUse, lineOnlyStyle, lineOnlyStyleToUse,
                                      clsOffset.txtdcrankdistance, clsOffset.cboCrankSettings, offsetstoplot, clsOffset)

        ' drawVerticals then adds surface leaders for the default group, only on the band allowed
        ' by bandLocation and the first/last flags.
        drawVerticals()



    End Sub
    ''' <summary>
    ''' Appends a copy that carries this item's drawing ID and the existing entry's offset, original
    ''' and cranked x, and maximum scaled y. No label style, section or source is copied onto it.
    ''' </summary>
    Public Sub addCloneItem(ByVal offsetstoplotForCombining As List(Of clsfrmprofilePlotChainagePosition),
                            ByVal existingoffset As clsfrmprofilePlotChainagePosition)
        'adds an offset which clones other items so no need to reproduce style or require a label but still marker required
        'add item to offstoplotCombining if required
        'error if item already in list
        'add clone because it is already present
        Dim newCloneoffset As clsfrmprofilePlotChainagePosition = New clsfrmprofilePlotChainagePosition(data.txtIDrawingID)
        With newCloneoffset
            .actualChainage = existingoffset.actualChainage
            .originalScaledPosition = existingoffset.originalScaledPosition
            .crankedScalePosition = existingoffset.crankedScalePosition
            .maximumScaledYValue = existingoffset.maximumScaledYValue

        End With
        offsetstoplotForCombining.Add(newCloneoffset)



    End Sub


    ''' <summary>
    ''' Returns True when no entry lies within 0.001 of newoffset. For example, with 3.0 in the
    ''' list, 3.0005 returns False and 3.002 returns True.
    ''' </summary>
    Public Function noOffsets(ByVal offsetstoplot As List(Of clsfrmprofilePlotChainagePosition), _
                               ByVal newoffset As Double)
        For Each item As clsfrmprofilePlotChainagePosition In offsetstoplot
            If Math.Abs(item.actualChainage - newoffset) < 0.001 Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Adds a band-height vertical, from bottomLineY to topLineY, at the cranked x of every offset
    ''' not yet marked plotted. Offsets that already received a label are skipped.
    ''' </summary>
    Sub drawVerticals(ByVal offsetstoplot As List(Of clsfrmprofilePlotChainagePosition))
        Dim oneline As clsAutocadLine
        'need a final function to draw in the verticals
        'plots verticals for the remaining offsets
        For Each item As clsfrmprofilePlotChainagePosition In offsetstoplot
            If item.plotted = False Then
                oneline = New clsAutocadLine()
                oneline.x1 = item.crankedScalePosition
                oneline.x2 = oneline.x1
                oneline.y1 = bottomLineY
                oneline.y2 = topLineY
                oneline.lineLayer = basicSetting.data.cboBasicLineWorkLayer
                plotobjects.linesADD(oneline)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Draws leaders from the band to the surface for each offset in the default group whose
    ''' actualMaxYValue shows that a level was found. Each leader becomes its own collection, is
    ''' queued in labelsPlotting, and is registered with the group's cranking at its x.
    ''' </summary>
    Sub drawVerticals()
        'plot all remaining verticals on bottom band for Items plotting in this band, do not use
        'for sections plotting in a band
        Dim polyline As clsAutocadPolyline
        Dim drawverticalDownToOriginalChainage As Boolean = False
        'plots verticals for the remaining offsets
        If bandLocation = 2 Then
            ' With bandLocation 2, only the first-plotted band draws, and only when the top
            ' settings ask for down leaders; otherwise the flag stays False and no leader is made.
            ' Any other location draws only on the last-plotted band.
            If firstPlotted = False Then Return
            If globalSettings Is Nothing = False Then
                If globalSettings.topsettings Is Nothing = False Then
                    If globalSettings.topsettings.chkDrawDownLeaders = "1" Then drawverticalDownToOriginalChainage = True
                End If

            End If

        Else
            If lastPlotted = False Then Return
        End If
        Dim theGroup As clsOffsetGroup = localSettings.plotOffsetsSearchSortedDict("", 0)
        If labelsPlotting Is Nothing Then labelsPlotting = New List(Of clsMyObjectCollection)()
        Dim plots As List(Of clsMyObjectCollection)
        Dim newitem As clsMyObjectCollection
        Dim xcenter As Double
        ' One key is shared by all leaders: chainage, handle "L" and row equal to the drawing ID.
        ' Only the offset is changed for each entry before makestring.
        Dim key As clsPlotLayers21ItemKey = New clsPlotLayers21ItemKey()
        key.chainage = localSettings.chainage
        key.entityHandle = "L"
        key.rowID = data.txtIDrawingID
        Dim extdata As String
        For Each item As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In theGroup.offsetGroup
            If item.Value.actualMaxYValue > -1.0E+29 Then
                Dim topy As Double
                Dim bottomy As Double
                If bandLocation = 2 Then
                    If drawverticalDownToOriginalChainage Then
                        ' Below-band leader: it starts at bottomLineY, steps down by each cranking
                        ' distance (at least 0.001), then runs to the scaled surface level. For
                        ' example, bottomLineY 20 with distances 2 and 4 gives points at 20, 18
                        ' and 16, then the level.
                        topy = bottomLineY - Math.Max(0.001, basicSetting.data.txtDCrankingDistance1)
                        bottomy = bottomLineY - Math.Max(0.001, basicSetting.data.txtdCrankingDistance2)

                        xcenter = plotmm(item.Value.actualChainage, 0, 0, globalSettings.scalex)
                        key.offset = item.Value.actualChainage
                        ' This XData differs from the above-band leader's only by the final "T".
                        extdata = "LR-XB|" & data.txtIDrawingID & "|" & key.makestring() & "||T"
                        'plot label
                        'create polyline

                        polyline = New clsAutocadPolyline()
                        polyline.addNextPoint(xcenter, bottomLineY)
                        polyline.addNextPoint(xcenter, topy)
                        polyline.addNextPoint(xcenter, bottomy)
                        polyline.addNextPoint(xcenter, plotmm(item.Value.actualMaxYValue, localSettings.positionOfTopLine, _
                                                       localSettings.datumlevelWorld, globalSettings.scaley))
                        polyline.polyLineLayer = basicSetting.data.cboBasicLineWorkLayer
                        newitem = New clsMyObjectCollection()
                        newitem.updatePolyLines = True
                        newitem.polylines.Add(polyline)
                        newitem.setOutXData = extdata
                        plots = New List(Of clsMyObjectCollection)()
                        plots.Add(newitem)
                        labelsPlotting.Add(newitem)
                        ' The single-collection list is registered at xcenter with arguments False
                        ' and 1, where label groups use True and 0.
                        theGroup.cranking.addPlotGroup(xcenter, plots, False, 1)
                    End If

                Else
                    ' Above-band leader: topLineY, then plus each cranking distance, then the
                    ' surface. For example, topLineY 60 with distances 1.5 and 3 gives 60, 61.5,
                    ' 63, then the level. A zero distance is lifted to 0.001 so the points stay
                    ' apart.
                    topy = topLineY + Math.Max(0.001, basicSetting.data.txtDCrankingDistance1)
                    bottomy = topLineY + Math.Max(0.001, basicSetting.data.txtdCrankingDistance2)

                    xcenter = plotmm(item.Value.actualChainage, 0, 0, globalSettings.scalex)
                    key.offset = item.Value.actualChainage
                    extdata = "LR-XB|" & data.txtIDrawingID & "|" & key.makestring() & "||"
                    'plot label
                    'create polyline

                    polyline = New clsAutocadPolyline()
                    polyline.addNextPoint(xcenter, topLineY)
                    polyline.addNextPoint(xcenter, topy)
                    polyline.addNextPoint(xcenter, bottomy)
                    polyline.addNextPoint(xcenter, plotmm(item.Value.actualMaxYValue, localSettings.positionOfTopLine, _
                                                   localSettings.datumlevelWorld, globalSettings.scaley))
                    polyline.polyLineLayer = basicSetting.data.cboBasicLineWorkLayer
                    newitem = New clsMyObjectCollection()
                    newitem.updatePolyLines = True
                    newitem.polylines.Add(polyline)
                    newitem.setOutXData = extdata
                    plots = New List(Of clsMyObjectCollection)()
                    plots.Add(newitem)
                    labelsPlotting.Add(newitem)
                    theGroup.cranking.addPlotGroup(xcenter, plots, False, 1)



                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Labels the levels of asection at each offset, either as plain text or through the in-band
    ''' cranker. It hands off to plotstuffwithStyle when a named label style is applied and
    ''' surfacelabelstyle exists, and returns at once for an empty list.
    ''' </summary>
    Private Sub plotstuff(ByVal asection As clsSection1,
                         ByVal offsetstoplot As List(Of clsfrmprofilePlotChainagePosition))

        'same as plotstuffwithout a style
        Dim numdecPlace As Integer
        numdecPlace = Val(data.cboDecimals)
        Dim firstVertical1 As Boolean = True
        If offsetstoplot.Count = 0 Then Return
        If data.chkApplyLabelStyle = "1" And Trim(data.cboLabelStyle) <> "" Then
            If surfacelabelstyle Is Nothing = False Then
                plotstuffwithStyle(asection, offsetstoplot)
                Return
            End If
        End If
        ' firstVertical1 stays True only when the first offset matches firstTextOffset within
        ' 0.001.
        If Math.Abs(firstTextOffset.actualChainage - offsetstoplot(0).actualChainage) > 0.001 Then firstVertical1 = False

        Dim onetext As clsAutocadText
        Dim levelText As String
        Dim lev1 As Double
        Dim index As Integer

        'calculate location of normal offset and crank offset here
        Select Case data.cboCrankSettings
            ' "None" sets every cranked x to its original x before the text loop, so text sits on
            ' its offsets.
            Case "None"
                For Each item As clsfrmprofilePlotChainagePosition In offsetstoplot
                    item.crankedScalePosition = item.originalScaledPosition
                Next

            Case "InBand"
                ' "InBand" builds labels at the band bottom, on each original x, with
                ' band-specific styles. Each offset is registered with clInBand, the group is
                ' cranked, and the method returns without running the plain-text loop.
                Dim labelY As Double = bottomLineY
                Dim labelClass As clsPlotDrawAllItems = New clsPlotDrawAllItems()
                labelClass.addPlotSettings(data.txtDTextHeight,
                                           basicSetting.data.txtDTextAboveBelowOffset, CDbl(data.txtdcrankdistance), data.txtdTextDistFromCrank,
                                       bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboLineLayer)
                Dim lineOnlyLabel As clsPlotDrawAllItems = New clsPlotDrawAllItems()
                lineOnlyLabel.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboLineLayer)

                ' The settings for each plot call hold the inverse scales and the band's bottom,
                ' top and midpoint; a band from 20 to 30 gives a midpoint of 25. ignoreDelete is
                ' set to True.
                Dim datatoPassToVerbCrank As clsPlotSettings99 = New clsPlotSettings99()
                datatoPassToVerbCrank.ignoreDelete = True
                datatoPassToVerbCrank.layoutXScale = 1.0# / globalSettings.scalex
                datatoPassToVerbCrank.layoutYScale = 1.0# / globalSettings.scaley
                datatoPassToVerbCrank.layoutBandBottom = bottomLineY
                datatoPassToVerbCrank.layoutBandTop = topLineY
                datatoPassToVerbCrank.layoutBandMid = (bottomLineY + topLineY) * 0.5#

                'reposition left and right and middle of c.l.
                Dim clInBand As clsGeneralCranky5 = New clsGeneralCranky5()

                ' Cranking clearance is the shared above/below text offset.
                clInBand.clearance = basicSetting.data.txtDTextAboveBelowOffset
                clInBand.TwoClusterStrategy = 0

                Dim localkey As clsPlotLayers21ItemKey = New clsPlotLayers21ItemKey()
                localkey.chainage = localSettings.chainage
                localkey.entityHandle = "C"
                localkey.rowID = data.txtIDrawingID

                If labelsPlotting Is Nothing Then labelsPlotting = New List(Of clsMyObjectCollection)()

                Dim labelsForBand As List(Of clsMyObjectCollection) = New List(Of clsMyObjectCollection)()

                For Each item As clsfrmprofilePlotChainagePosition In offsetstoplot
                    If inBetweenWithTolerance(item.actualChainage, localSettings.xleftDrawText.world,
                           localSettings.xrightDrawText.world, 0.001) Then
                        'within range
                        Dim useInterpolatedLevel As Boolean
                        ' A level is labelled when interpolation is switched on, or when the
                        ' offset's source contains this drawing ID.
                        If data.chkInterpolateLevels = "1" Then
                            useInterpolatedLevel = True
                        Else
                            If item.source.Contains(data.txtIDrawingID) Then
                                useInterpolatedLevel = True
                            Else
                                useInterpolatedLevel = False
                            End If

                        End If

                        Dim useDrawing As Integer = data.txtIDrawingID
                        Dim xcenter As Double = item.originalScaledPosition
                        localkey.offset = item.actualChainage
                        Dim extdata As String = localkey.makestring

                        ' labelsForBand is renewed for each offset, so each crank group holds only
                        ' that offset's collections. A found level gets prefix + formatted level +
                        ' suffix, passed through removeUnder; a miss gets a line-only label.
                        If useInterpolatedLevel Then
                            labelsForBand = New List(Of clsMyObjectCollection)()
                            item.plotted = True
                            'label text computed here
                            If asection.FindLevelOnSection(item.actualChainage, lev1, index) Then
                                levelText = data.txtSTextPrefix & Trim(myUtility.fPbFormat(lev1, 10, numdecPlace)) _
                                  & data.txtSTextSuffix
                                levelText = removeUnder(levelText)
                                labelClass.clearData()
                                labelClass.addToPlotVarString("T", levelText)
                                labelClass.plot("LR-XB", labelsForBand, False, CStr(useDrawing), xcenter, labelY,
                                    True, 0, extdata, 1, -1, Nothing, labelscache, False, datatoPassToVerbCrank, Nothing)
                            Else
                                lineOnlyLabel.plot("LR-XB", labelsForBand, False, CStr(useDrawing), xcenter, labelY,
                                    True, 0, extdata, 1, -1, Nothing, labelscache, False, datatoPassToVerbCrank, Nothing)
                            End If

                            clInBand.addPlotGroup(xcenter, labelsForBand, True, 0)
                            labelsPlotting.AddRange(labelsForBand)
                        End If
                        firstVertical1 = False
                    End If

                Next
                ' The crank limits pad the first and last entries' original x by 10 plot units, so
                ' 15 and 95 give 5 and 105. Labels are then cranked with adjuststart False.
                clInBand.leftLimit = offsetstoplot(0).originalScaledPosition - 10.0#
                Dim lastIndex As Integer = offsetstoplot.Count - 1
                clInBand.rightlimit = offsetstoplot(lastIndex).originalScaledPosition + 10.0#
                crankTheStuff(clInBand, False)
                Return

        End Select

        'plot text
        For Each item As clsfrmprofilePlotChainagePosition In offsetstoplot
            ' Plain-text path for the remaining crank settings: rotated text beside the cranked x,
            ' the first label to the right and top-aligned, later ones to the left on the
            ' baseline.
            If inBetweenWithTolerance(item.actualChainage, localSettings.xleftDrawText.world,
                           localSettings.xrightDrawText.world, 0.001) Then

                onetext = New clsAutocadText()
                If firstVertical1 Then
                    onetext.x = item.crankedScalePosition + basicSetting.data.txtDTextAboveBelowOffset

                    onetext.verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextTop
                Else
                    onetext.x = item.crankedScalePosition - basicSetting.data.txtDTextAboveBelowOffset
                    onetext.verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextBase

                End If
                onetext.y = topLineY - basicSetting.data.txtDTextStartEndOffset


                Dim useInterpolatedLevel As Boolean
                If data.chkInterpolateLevels = "1" Then
                    useInterpolatedLevel = True
                Else
                    If item.source.Contains(data.txtIDrawingID) Then
                        useInterpolatedLevel = True
                    Else
                        useInterpolatedLevel = False
                    End If

                End If
                ' A level not found on the section gives no text, but firstVertical1 is still
                ' cleared for any offset in range.
                If useInterpolatedLevel Then

                    If asection.FindLevelOnSection(item.actualChainage, lev1, index) Then
                        levelText = data.txtSTextPrefix & Trim(myUtility.fPbFormat(lev1, 10, numdecPlace)) & data.txtSTextSuffix
                        onetext.text = removeUnder(levelText)
                        onetext.textSize = data.txtDTextHeight
                        onetext.textAngle = Math.PI / 2
                        onetext.textStyle = data.cboTextStyle
                        onetext.textLayer = data.cboTextLayer
                        onetext.horizontalMode = TextHorizontalMode.TextRight
                        plotobjects.text.Add(onetext)
                    End If

                End If

                firstVertical1 = False
            End If
        Next
        'then plot verticals

        'crank section line position
        'crank section line position if required
        Select Case data.cboCrankSettings
            ' "MoveText" resets the cranked x to the original only after the text loop. The text
            ' has been placed at the cranked positions, while anything reading
            ' crankedScalePosition afterwards gets the original x.
            Case "MoveText"
                'move section line
                For Each item As clsfrmprofilePlotChainagePosition In offsetstoplot
                    item.crankedScalePosition = item.originalScaledPosition
                Next
        End Select

    End Sub
    ''' <summary>
    ''' Same structure as plotstuff, but each found level is drawn by surfacelabelstyle using the
    ''' band variables from addbanddata, and offsets with no level get a line-only label.
    ''' offsetstoplot(0) is read at once, so the list must hold at least one entry; plotstuff checks
    ''' this before calling.
    ''' </summary>
    Private Sub plotstuffwithStyle(ByVal asection As clsSection1,
                         ByVal offsetstoplot As List(Of clsfrmprofilePlotChainagePosition))

        Dim numdecPlace As Integer
        'uses style settings
        numdecPlace = Val(data.cboDecimals)
        Dim firstVertical1 As Boolean = True
        If Math.Abs(firstTextOffset.actualChainage - offsetstoplot(0).actualChainage) > 0.001 Then firstVertical1 = False

        'settings for labelling


        Dim labelClass As clsPlotDrawAllItems = New clsPlotDrawAllItems()
        Dim datatoPassToVerbCrank As clsPlotSettings99 = New clsPlotSettings99()
        Dim localkey As clsPlotLayers21ItemKey = New clsPlotLayers21ItemKey
        Dim extdata As String
        Dim plots As List(Of clsMyObjectCollection) = New List(Of clsMyObjectCollection)
        Dim lev1 As Double
        Dim index As Integer
        Dim oneLevel As Double
        Dim levelIndex As Integer


        'calculate location of normal offset and crank offset here
        Dim labelY As Double

        Select Case data.cboCrankSettings
            ' "None" resets the crank positions and then runs the not-in-band loop below.
            Case "None"
                For Each item As clsfrmprofilePlotChainagePosition In offsetstoplot
                    item.crankedScalePosition = item.originalScaledPosition
                Next
            Case "InBand"
                labelY = bottomLineY
                labelClass.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboLineLayer)

                datatoPassToVerbCrank.ignoreDelete = True
                datatoPassToVerbCrank.layoutXScale = 1.0# / globalSettings.scalex
                datatoPassToVerbCrank.layoutYScale = 1.0# / globalSettings.scaley
                datatoPassToVerbCrank.layoutBandBottom = bottomLineY
                datatoPassToVerbCrank.layoutBandTop = topLineY
                datatoPassToVerbCrank.layoutBandMid = (bottomLineY + topLineY) * 0.5#

                'reposition left and right and middle of c.l.
                Dim clInBand As clsGeneralCranky5 = New clsGeneralCranky5()

                clInBand.clearance = basicSetting.data.txtDTextAboveBelowOffset
                clInBand.TwoClusterStrategy = 0

                localkey.chainage = localSettings.chainage
                localkey.entityHandle = "C"
                localkey.rowID = data.txtIDrawingID

                If labelsPlotting Is Nothing Then labelsPlotting = New List(Of clsMyObjectCollection)()

                For Each item As clsfrmprofilePlotChainagePosition In offsetstoplot
                    If inBetweenWithTolerance(item.actualChainage, localSettings.xleftDrawText.world,
                           localSettings.xrightDrawText.world, 0.001) Then
                        'within range
                        Dim useInterpolatedLevel As Boolean
                        If data.chkInterpolateLevels = "1" Then
                            useInterpolatedLevel = True
                        Else
                            If item.source.Contains(data.txtIDrawingID) Then
                                useInterpolatedLevel = True
                            Else
                                useInterpolatedLevel = False
                            End If

                        End If

                        Dim useDrawing As Integer = data.txtIDrawingID
                        Dim xcenter As Double = item.originalScaledPosition
                        localkey.offset = item.actualChainage
                        extdata = localkey.makestring

                        If useInterpolatedLevel Then
                            plots = New List(Of clsMyObjectCollection)()
                            item.plotted = True
                            'label text computed here
                            If asection.FindLevelOnSection(item.actualChainage, lev1, index) Then
                                Dim tagData As clsTagsIntersection = New clsTagsIntersection()
                                tagData.tagclass = New clsTags()
                                tagData.level = lev1
                                tagData.offset = item.actualChainage
                                tagData.chainage = localSettings.chainage
                                tagData.alignmentname = localSettings.roadName
                                tagData.tagclass.objectType = ""
                                tagData.tagclass.layer = ""
                                ' index > 0 uses the matching point's desLabelQZ as tag text;
                                ' index 0 leaves it blank. computeXY gives the plan x and y of the
                                ' offset on the section.
                                If index > 0 Then
                                    tagData.tagclass.tagText = asection.xsectCLS(index).desLabelQZ
                                Else
                                    tagData.tagclass.tagText = ""
                                End If
                                section.computeXY(tagData.offset, tagData.xint, tagData.yint)
                                ' clearData and then addbanddata refill the shared style's
                                ' variables before each plot, so no values carry over from the
                                ' previous offset.
                                surfacelabelstyle.clearData()
                                addbanddata(surfacelabelstyle, tagData)
                                surfacelabelstyle.plot("LR-XB", plots, False, CStr(useDrawing), xcenter, labelY,
                                    True, 0, extdata, 1, -1, Nothing, labelscache, False, datatoPassToVerbCrank, Nothing)
                            Else
                                labelClass.plot("LR-XB", plots, False, CStr(useDrawing), xcenter, labelY,
                                    True, 0, extdata, 1, -1, Nothing, labelscache, False, datatoPassToVerbCrank, Nothing)
                            End If

                            clInBand.addPlotGroup(xcenter, plots, True, 0)
                            labelsPlotting.AddRange(plots)
                        End If
                        firstVertical1 = False
                    End If

                Next
                clInBand.leftLimit = offsetstoplot(0).originalScaledPosition - 10.0#
                Dim lastIndex As Integer = offsetstoplot.Count - 1
                clInBand.rightlimit = offsetstoplot(lastIndex).originalScaledPosition + 10.0#
                ' Band labels are cranked with adjuststart True here, against False in plotstuff.
                crankTheStuff(clInBand, True)
                Return

        End Select

        'not in band so just crank with moved positions
        labelY = bottomLineY
        ' For other crank settings, the same plot settings are built outside the band case, and
        ' labels go at each offset's cranked x.
        labelClass.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboLineLayer)
        datatoPassToVerbCrank.ignoreDelete = True
        datatoPassToVerbCrank.layoutXScale = 1.0# / globalSettings.scalex
        datatoPassToVerbCrank.layoutYScale = 1.0# / globalSettings.scaley
        datatoPassToVerbCrank.layoutBandBottom = bottomLineY
        datatoPassToVerbCrank.layoutBandTop = topLineY
        datatoPassToVerbCrank.layoutBandMid = (bottomLineY + topLineY) * 0.5#
        If labelsPlotting Is Nothing Then labelsPlotting = New List(Of clsMyObjectCollection)()
        localkey.chainage = localSettings.chainage
        localkey.entityHandle = "C"
        localkey.rowID = data.txtIDrawingID

        For Each item As clsfrmprofilePlotChainagePosition In offsetstoplot
            If inBetweenWithTolerance(item.actualChainage, localSettings.xleftDrawText.world,
                           localSettings.xrightDrawText.world, 0.001) Then
                Dim useInterpolatedLevel As Boolean
                If data.chkInterpolateLevels = "1" Then
                    useInterpolatedLevel = True
                Else
                    If item.source.Contains(data.txtIDrawingID) Then
                        useInterpolatedLevel = True
                    Else
                        useInterpolatedLevel = False
                    End If

                End If

                Dim useDrawing As Integer = data.txtIDrawingID
                Dim xcenter As Double = item.crankedScalePosition
                localkey.offset = item.actualChainage
                extdata = localkey.makestring

                If useInterpolatedLevel Then
                    plots = New List(Of clsMyObjectCollection)()
                    item.plotted = True
                    If asection.FindLevelOnSection(item.actualChainage, oneLevel, levelIndex) Then
                        Dim tagData As clsTagsIntersection = New clsTagsIntersection()
                        tagData.tagclass = New clsTags()
                        tagData.level = oneLevel
                        tagData.offset = item.actualChainage
                        tagData.chainage = localSettings.chainage
                        tagData.alignmentname = localSettings.roadName
                        tagData.tagclass.objectType = ""
                        tagData.tagclass.layer = ""
                        If levelIndex > 0 Then
                            tagData.tagclass.tagText = asection.xsectCLS(levelIndex).desLabelQZ
                        Else
                            tagData.tagclass.tagText = ""
                        End If
                        section.computeXY(tagData.offset, tagData.xint, tagData.yint)
                        surfacelabelstyle.clearData()
                        addbanddata(surfacelabelstyle, tagData)
                        surfacelabelstyle.plot("LR-XB", plots, False, CStr(useDrawing), xcenter, labelY,
                            True, 0, extdata, 1, -1, Nothing, labelscache, False, datatoPassToVerbCrank, Nothing)
                    Else
                        labelClass.plot("LR-XB", plots, False, CStr(useDrawing), xcenter, labelY,
                            True, 0, extdata, 1, -1, Nothing, labelscache, False, datatoPassToVerbCrank, Nothing)
                    End If
                    labelsPlotting.AddRange(plots)
                    ' plottedItems lets "MoveText" later move this offset's polylines back to the
                    ' original x through movePolyLinesToOriginal.
                    item.plottedItems = plots
                End If
            End If

        Next

        'crank section line position if required
        Select Case data.cboCrankSettings
            Case "MoveText"
                'move section line
                For Each item As clsfrmprofilePlotChainagePosition In offsetstoplot
                    item.movePolyLinesToOriginal()
                Next
        End Select


    End Sub
    ''' <summary>
    ''' Loads the variables a label style can print (alignment chainage, offset, level, plan X and
    ''' Y, tag text, alignment name, layer and entity name) plus an empty plBlank.
    ''' </summary>
    Public Sub addbanddata(ByVal bandlabelstyle As clsPlotDrawAllItems, ByVal data As clsTagsIntersection)
        With bandlabelstyle
            .addToPlotVarDouble("plotlayAlignCh-1", data.chainage)
            .addToPlotVarDouble("plotlayOffset-2", data.offset)
            .addToPlotVarDouble("plotlayLevel-3", data.level)
            .addToPlotVarDouble("plotlayX-4", data.xint)
            .addToPlotVarDouble("plotlayY-5", data.yint)
            .addToPlotVarString("plotlayTagName-6", data.tagclass.tagText)
            .addToPlotVarString("plotlayAlignName-7", data.alignmentname)
            .addToPlotVarString("plotlayLayerName-8", data.tagclass.layer)
            .addToPlotVarString("plotlayENtityName-9", data.tagclass.objectType)
            .addToPlotVarString("plBlank", "")
        End With
    End Sub
    ''' <summary>
    ''' Builds the same nine named values as clsTextAndSet entries. Numbers are converted with CStr,
    ''' which follows the current culture, and marked "D"; text is marked "S". No plBlank entry is
    ''' added.
    ''' </summary>
    Public Sub addbanddata(ByVal toplot As List(Of clsTextAndSet), ByVal tagdata As clsTagsIntersection)
        Dim oneitem As clsTextAndSet = New clsTextAndSet(CStr(tagdata.chainage), "plotlayAlignCh-1", "D")
        toplot.Add(oneitem)
        oneitem = New clsTextAndSet(CStr(tagdata.offset), "plotlayOffset-2", "D")
        toplot.Add(oneitem)
        oneitem = New clsTextAndSet(CStr(tagdata.level), "plotlayLevel-3", "D")
        toplot.Add(oneitem)
        oneitem = New clsTextAndSet(CStr(tagdata.xint), "plotlayX-4", "D")
        toplot.Add(oneitem)
        oneitem = New clsTextAndSet(CStr(tagdata.yint), "plotlayY-5", "D")
        toplot.Add(oneitem)
        oneitem = New clsTextAndSet(tagdata.tagclass.tagText, "plotlayTagName-6", "S")
        toplot.Add(oneitem)
        oneitem = New clsTextAndSet(tagdata.alignmentname, "plotlayAlignName-7", "S")
        toplot.Add(oneitem)
        oneitem = New clsTextAndSet(tagdata.tagclass.layer, "plotlayLayerName-8", "S")
        toplot.Add(oneitem)
        oneitem = New clsTextAndSet(tagdata.tagclass.objectType, "plotlayENtityName-9", "S")
        toplot.Add(oneitem)
    End Sub
    ''' <summary>
    ''' Replaces plotobjects and labelsPlotting with empty collections, so anything still pending is
    ''' dropped. It then labels one offset from that offset's own section with labelStyle, using the
    ''' "LR-XS" tag. For "Recompute" and "Combine" the label sits at the original x and the scaled
    ''' level.
    ''' </summary>
    Public Sub plotDuplicateOffset(ByVal offsetValue As clsfrmprofilePlotChainagePosition, ByVal labelStyle As clsPlotDrawAllItems)
        Dim numdecPlace As Integer = Val(data.cboDecimals)
        Dim lev1 As Double
        Dim index As Integer
        Dim xcenter As Double
        Dim ycenter As Double
        Dim useDrawing As Integer
        Dim localkey As clsPlotLayers21ItemKey = New clsPlotLayers21ItemKey()
        plotobjects = New clsMyObjectCollection()
        labelsPlotting = New List(Of clsMyObjectCollection)()
        Dim extdata As String
        Dim datatoPassToVerbCrank As clsPlotSettings99 = New clsPlotSettings99()
        datatoPassToVerbCrank.ignoreDelete = True
        datatoPassToVerbCrank.layoutXScale = 1.0# / globalSettings.scalex
        datatoPassToVerbCrank.layoutYScale = 1.0# / globalSettings.scaley
        datatoPassToVerbCrank.layoutBandBottom = bottomLineY
        datatoPassToVerbCrank.layoutBandTop = topLineY
        datatoPassToVerbCrank.layoutBandMid = (bottomLineY + topLineY) * 0.5#
        ' A new topCranking is set up with the shared clearance, replacing any earlier cranker.
        topCranking = New clsGeneralCranky5()
        topCranking.clearance = basicSetting.data.txtDTextAboveBelowOffset
        topCranking.TwoClusterStrategy = 0
        Dim asection As clsSection1 = offsetValue.section
        If inBetweenWithTolerance(offsetValue.actualChainage, localSettings.xleftDrawText.world,
                           localSettings.xrightDrawText.world, 0.001) Then
            If asection.FindLevelOnSection(offsetValue.actualChainage, lev1, index) Then
                Dim tagData As clsTagsIntersection = New clsTagsIntersection()
                tagData.tagclass = New clsTags()
                tagData.level = lev1
                tagData.offset = offsetValue.actualChainage
                tagData.chainage = localSettings.chainage
                tagData.alignmentname = localSettings.roadName
                tagData.tagclass.objectType = ""
                tagData.tagclass.layer = ""
                If index > 0 Then
                    tagData.tagclass.tagText = asection.xsectCLS(index).desLabelQZ
                Else
                    tagData.tagclass.tagText = ""
                End If
                section.computeXY(tagData.offset, tagData.xint, tagData.yint)
                labelStyle.clearData()
                addbanddata(labelStyle, tagData)
                Select Case data.cboCrankSettings
                    Case "Recompute", "Combine"
                        xcenter = offsetValue.originalScaledPosition
                        If lev1 > -1.0E+30 Then
                            ycenter = plotmm(lev1, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                        Else
                            ' A level at the -1.0E+30 limit falls back to the top-line position.
                            ycenter = localSettings.positionOfTopLine
                        End If
                End Select
                ' The entity handle is the tag text, or "XX" when that is blank, so the key always
                ' carries a handle.
                localkey.entityHandle = tagData.tagclass.tagText
                If Trim(localkey.entityHandle) = "" Then localkey.entityHandle = "XX"
                localkey.chainage = localSettings.chainage
                localkey.offset = offsetValue.actualChainage
                localkey.rowID = data.txtIDrawingID
                extdata = localkey.makestring
                useDrawing = data.txtIDrawingID
                labelStyle.plot("LR-XS", labelsPlotting, False, CStr(useDrawing), xcenter, ycenter,
                    True, 0, extdata, 1, -1, Nothing, labelscache, False, datatoPassToVerbCrank, Nothing)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the design or existing surface according to XSECTsurfaceType, and Nothing for any
    ''' other type.
    ''' </summary>
    Public Function returnSection() As clsSection1
        Dim asection As clsSection1 = Nothing
        If data.XSECTsurfaceType = "Design" Then
            asection = section.design
        ElseIf data.XSECTsurfaceType = "Existing" Then
            asection = section.existing
        End If
        Return asection
    End Function
    ''' <summary>
    ''' Labels a combined list in which each entry brings its own section, label style and extras.
    ''' It starts from empty plotobjects and labelsPlotting, registers every label with a new
    ''' topCranking, and cranks them with adjuststart True. The list must be non-empty, because the
    ''' limits read its first and last entries.
    ''' </summary>
    Public Sub plotMergedLists(ByVal offsetstoplot As List(Of clsfrmprofilePlotChainagePosition))
        Dim asection As clsSection1
        Dim xcenter As Double
        Dim ycenter As Double
        Dim useDrawing As Integer
        Dim localkey As clsPlotLayers21ItemKey = New clsPlotLayers21ItemKey()
        labelsPlotting = New List(Of clsMyObjectCollection)()
        plotobjects = New clsMyObjectCollection()
        Dim extdata As String
        Dim datatoPassToVerbCrank As clsPlotSettings99 = New clsPlotSettings99()
        datatoPassToVerbCrank.ignoreDelete = True
        datatoPassToVerbCrank.layoutXScale = 1.0# / globalSettings.scalex
        datatoPassToVerbCrank.layoutYScale = 1.0# / globalSettings.scaley
        datatoPassToVerbCrank.layoutBandBottom = bottomLineY
        datatoPassToVerbCrank.layoutBandTop = topLineY
        datatoPassToVerbCrank.layoutBandMid = (bottomLineY + topLineY) * 0.5#
        topCranking = New clsGeneralCranky5()
        topCranking.clearance = basicSetting.data.txtDTextAboveBelowOffset
        topCranking.TwoClusterStrategy = 0
        Dim lev1 As Double
        Dim index As Integer
        Dim labelStyle As clsPlotDrawAllItems
        Dim lastIndex As Integer
        For Each item As clsfrmprofilePlotChainagePosition In offsetstoplot
            If inBetweenWithTolerance(item.actualChainage, localSettings.xleftDrawText.world,
                           localSettings.xrightDrawText.world, 0.001) Then
                asection = item.section
                ' An entry with no level on its own section adds nothing.
                If asection.FindLevelOnSection(item.actualChainage, lev1, index) Then
                    labelStyle = item.labelsStyleToUse
                    Dim tagData As clsTagsIntersection = New clsTagsIntersection()
                    tagData.tagclass = New clsTags()
                    tagData.level = lev1
                    tagData.offset = item.actualChainage
                    tagData.chainage = localSettings.chainage
                    tagData.alignmentname = localSettings.roadName
                    tagData.tagclass.objectType = ""
                    tagData.tagclass.layer = ""
                    If index > 0 Then
                        tagData.tagclass.tagText = asection.xsectCLS(index).desLabelQZ
                    Else
                        tagData.tagclass.tagText = ""
                    End If
                    section.computeXY(tagData.offset, tagData.xint, tagData.yint)
                    labelStyle.clearData()
                    addbanddata(labelStyle, tagData)
                    ' The entry's extras are set on its style object just before it plots.
                    labelStyle.extras = item.extraItems
                    Dim plots As List(Of clsMyObjectCollection)
                    Select Case data.cboCrankSettings
                        Case "Recompute", "Combine"
                            xcenter = item.originalScaledPosition
                            If lev1 > -1.0E+30 Then
                                ycenter = plotmm(lev1, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                            Else
                                ycenter = localSettings.positionOfTopLine
                            End If
                    End Select
                    localkey.entityHandle = tagData.tagclass.tagText
                    If Trim(localkey.entityHandle) = "" Then localkey.entityHandle = "XX"
                    localkey.chainage = localSettings.chainage
                    localkey.offset = item.actualChainage
                    localkey.rowID = data.txtIDrawingID
                    extdata = localkey.makestring
                    useDrawing = data.txtIDrawingID
                    plots = New List(Of clsMyObjectCollection)()
                    labelStyle.plot("LR-XS", plots, False, CStr(useDrawing), xcenter, ycenter,
                        True, 0, extdata, 1, -1, Nothing, labelscache, False, datatoPassToVerbCrank, Nothing)
                    topCranking.addPlotGroup(xcenter, plots, True, 0)
                    labelsPlotting.AddRange(plots)
                End If
            End If
        Next
        ' Limits pad the first and last original x by 10 plot units, as in the other crank passes.
        topCranking.leftLimit = offsetstoplot(0).originalScaledPosition - 10.0#
        lastIndex = offsetstoplot.Count - 1
        topCranking.rightlimit = offsetstoplot(lastIndex).originalScaledPosition + 10.0#
        crankTheStuff(topCranking, True)
    End Sub
    ''' <summary>
    ''' plots the labels for the constructed section, architecture has three passes, the first to layout positions for left most
    ''' and right most and center, the second loop to plot all the required data collecting the positions only for the c.l. 
    '''   the third pass cranks these items to avoid overlaps and then moves the items to the correct places.
    '''   6 pass and then the right most gets placed at the correct positions.
    ''' </summary>
    ''' <param name="section">the section being plotted</param>
    ''' <param name="asection">existing surface or dsign surface</param>
    ''' <param name="offsetstoplot">offsetsto plot</param>
    ''' <param name="surfacelabelstyle">original label style</param>
    ''' <remarks></remarks>
    Private Sub plotstuff(ByVal section As clsSection2, ByVal asection As clsSection1,
                      ByVal offsetstoplot As List(Of clsfrmprofilePlotChainagePosition),
                      ByVal surfacelabelstyle As clsPlotDrawAllItems)

        'settings for labelling

        Dim numdecPlace As Integer
        ' The four-argument plotstuff draws labels on the surface. Each labelled level gets a
        ' leader from its surface point, shaped by cboCrankSettings, and the label goes at the
        ' leader's end.
        numdecPlace = Val(data.cboDecimals)
        Dim firstVertical1 As Boolean = True
        ' An empty list returns before any state changes.
        If offsetstoplot.Count = 0 Then Return
        If Math.Abs(firstTextOffset.actualChainage - offsetstoplot(0).actualChainage) > 0.001 Then firstVertical1 = False

        Dim oneline As clsAutocadLine
        Dim onetext As clsAutocadText
        Dim xcenter As Double
        Dim ycenter As Double
        Dim useDrawing As Integer
        Dim localkey As clsPlotLayers21ItemKey = New clsPlotLayers21ItemKey
        If labelsPlotting Is Nothing Then labelsPlotting = New List(Of clsMyObjectCollection)()

        Dim extdata As String

        Dim datatoPassToVerbCrank As clsPlotSettings99 = New clsPlotSettings99()
        datatoPassToVerbCrank.ignoreDelete = True
        datatoPassToVerbCrank.layoutXScale = 1.0# / globalSettings.scalex
        datatoPassToVerbCrank.layoutYScale = 1.0# / globalSettings.scaley
        datatoPassToVerbCrank.layoutBandBottom = bottomLineY
        datatoPassToVerbCrank.layoutBandTop = topLineY
        datatoPassToVerbCrank.layoutBandMid = (bottomLineY + topLineY) * 0.5#

        'passes , 1 get positions of left most, center, right most
        'not in band so just crank with moved positions
        topCranking = New clsGeneralCranky5()
        ' topCranking is rebuilt on every call, so groups registered by earlier calls are
        ' discarded.
        topCranking.clearance = basicSetting.data.txtDTextAboveBelowOffset
        topCranking.TwoClusterStrategy = 0
        Dim lev1 As Double
        Dim index As Integer
        For Each item As clsfrmprofilePlotChainagePosition In offsetstoplot
            'save position to crank so there is symetry between above cl and below cl
            'crank relative to subtotal
            If inBetweenWithTolerance(item.actualChainage, localSettings.xleftDrawText.world,
                           localSettings.xrightDrawText.world, 0.001) Then

                onetext = New clsAutocadText()
                If firstVertical1 Then
                    onetext.x = item.crankedScalePosition + basicSetting.data.txtDTextAboveBelowOffset

                    onetext.verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextTop
                Else
                    onetext.x = item.crankedScalePosition - basicSetting.data.txtDTextAboveBelowOffset
                    onetext.verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextBase

                End If
                onetext.y = topLineY - basicSetting.data.txtDTextStartEndOffset


                Dim useInterpolatedLevel As Boolean
                If data.chkInterpolateLevels = "1" Then
                    useInterpolatedLevel = True
                Else
                    If item.source.Contains(data.txtIDrawingID) Then
                        useInterpolatedLevel = True
                    Else
                        useInterpolatedLevel = False
                    End If

                End If
                'store data with matching chainage to cranky object to use in crank module
                If useInterpolatedLevel Then

                    If asection.FindLevelOnSection(item.actualChainage, lev1, index) Then
                        Dim tagData As clsTagsIntersection = New clsTagsIntersection()
                        tagData.tagclass = New clsTags()
                        tagData.level = lev1
                        tagData.offset = item.actualChainage
                        tagData.chainage = localSettings.chainage
                        tagData.alignmentname = localSettings.roadName
                        tagData.tagclass.objectType = ""
                        tagData.tagclass.layer = ""
                        If index > 0 Then
                            tagData.tagclass.tagText = asection.xsectCLS(index).desLabelQZ
                        Else
                            tagData.tagclass.tagText = ""
                        End If
                        section.computeXY(tagData.offset, tagData.xint, tagData.yint)
                        surfacelabelstyle.clearData()
                        addbanddata(surfacelabelstyle, tagData)
                        Dim plots As List(Of clsMyObjectCollection)
                        Select Case data.cboCrankSettings
                            ' "None" draws a straight leader up from the surface point by twice
                            ' the crank distance. A level scaled to y 40 with crank distance 1.5
                            ' gives a line from 40 to 43, with the label at 43. When no level is
                            ' found, the top-line position is used.
                            Case "None"
                                xcenter = item.originalScaledPosition
                                If lev1 > -1.0E+30 Then
                                    ycenter = plotmm(lev1, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                                Else
                                    ycenter = localSettings.positionOfTopLine
                                End If
                                oneline = New clsAutocadLine()
                                oneline.x1 = xcenter
                                oneline.x2 = xcenter
                                oneline.y1 = ycenter
                                ycenter = ycenter + 2.0# * CDbl(data.txtdcrankdistance)
                                oneline.y2 = ycenter
                                oneline.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
                                plotobjects.lines.Add(oneline)
                            ' "Standard": if the cranked x differs from the original by more than
                            ' 0.01, a polyline rises one crank distance at the original x, then
                            ' slopes up another crank distance to the cranked x. Otherwise a
                            ' straight leader of twice the distance is drawn, so both shapes end
                            ' at the same height.
                            Case "Standard"
                                xcenter = item.crankedScalePosition
                                If lev1 > -1.0E+30 Then
                                    ycenter = plotmm(lev1, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                                Else
                                    ycenter = localSettings.positionOfTopLine
                                End If
                                If Math.Abs(item.crankedScalePosition - item.originalScaledPosition) > 0.01 Then
                                    Dim crankLine As clsAutocadPolyLine = New clsAutocadPolyLine()
                                    crankLine.addNextPoint(item.originalScaledPosition, ycenter)
                                    ycenter = ycenter + CDbl(data.txtdcrankdistance)
                                    crankLine.addNextPoint(item.originalScaledPosition, ycenter)
                                    ycenter = ycenter + CDbl(data.txtdcrankdistance)
                                    crankLine.addNextPoint(item.crankedScalePosition, ycenter)
                                    crankLine.polyLineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
                                    plotobjects.polylines.Add(crankLine)
                                Else
                                    oneline = New clsAutocadLine()
                                    oneline.x1 = xcenter
                                    oneline.x2 = xcenter
                                    oneline.y1 = ycenter
                                    ycenter = ycenter + 2.0# * CDbl(data.txtdcrankdistance)
                                    oneline.y2 = ycenter
                                    oneline.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
                                    plotobjects.lines.Add(oneline)
                                End If
                            ' "Recompute" and "Combine" draw no leader here; the label starts at
                            ' the surface point itself.
                            Case "Recompute", "Combine"
                                xcenter = item.originalScaledPosition
                                If lev1 > -1.0E+30 Then
                                    ycenter = plotmm(lev1, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                                Else
                                    ycenter = localSettings.positionOfTopLine
                                End If
                        End Select
                        localkey.entityHandle = tagData.tagclass.tagText
                        If Trim(localkey.entityHandle) = "" Then localkey.entityHandle = "XX"
                        localkey.chainage = localSettings.chainage
                        localkey.offset = item.actualChainage
                        localkey.rowID = data.txtIDrawingID
                        extdata = localkey.makestring
                        useDrawing = data.txtIDrawingID
                        plots = New List(Of clsMyObjectCollection)()
                        ' The label is plotted at the leader's end and registered with topCranking
                        ' at that x.
                        surfacelabelstyle.plot("LR-XS", plots, False, CStr(useDrawing), xcenter, ycenter,
                            True, 0, extdata, 1, -1, Nothing, labelscache, False, datatoPassToVerbCrank, Nothing)
                        topCranking.addPlotGroup(xcenter, plots, True, 0)
                        labelsPlotting.AddRange(plots)
                    End If

                End If
                firstVertical1 = False
            End If

        Next

        'End behaviour
        topCranking.leftLimit = offsetstoplot(0).originalScaledPosition - 10.0#
        Dim total As Integer = offsetstoplot.Count - 1
        topCranking.rightlimit = offsetstoplot(total).originalScaledPosition + 10.0#

        ' Only "Recompute" cranks here, starting from the right. Groups for other settings stay
        ' registered in topCranking without being moved.
        If data.cboCrankSettings = "Recompute" Then
            crankTheStuff(topCranking, True) 'start at right 
        End If


    End Sub

    ''' <summary>
    ''' Runs the cranker's overlap pass, then applies the new positions to the plotted items,
    ''' passing adjuststart through. A cranker with no items returns without calling either step.
    ''' </summary>
    Public Sub crankTheStuff(ByVal cranking As clsGeneralCranky5,
                             ByVal adjuststart As Boolean)
        Dim total As Integer

        total = cranking.Items.Count
        If total = 0 Then Return

        cranking.crankit()

        cranking.addjustplottedpositions(adjuststart)

    End Sub


    Sub setUpData() Implements IMultiPlotting.setUpData
        'here if inband then things are different
    End Sub
    ''' <summary>
    ''' The band's vertical text height is this item's text height.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return CDbl(data.txtDTextHeight)
    End Function
    ''' <summary>
    ''' Returns lastPosition unchanged, adding nothing to the running position.
    ''' </summary>
    Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        'not required for a section
        Return lastPosition
    End Function
    ''' <summary>
    ''' Stores references to the section and settings objects; later methods read them. For the "US"
    ''' section format it also appends this surface to sectionlist, as type "D" for design or "E"
    ''' for existing. Other formats add nothing.
    ''' </summary>
    Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics,
                              ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, _
                              ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        Me.globalSettings = xsectGlobals
        Me.localSettings = xsectlocal
        Me.basicSetting = formBasics
        'create section item with chainage and section type
        'add to list

        If sectionlist Is Nothing = False Then
            If section Is Nothing = False Then
                If zdat.plotFormatSections = "US" Then

                    If UCase(data.XSECTsurfaceType) = "DESIGN" Then
                        Dim newsection As clssectionsAtChainage0 = New clssectionsAtChainage0()
                        newsection.sectType = "D"
                        newsection.section = section.design
                        sectionlist.sectionlist.Add(newsection)

                    ElseIf UCase(data.XSECTsurfaceType) = "EXISTING" Then
                        'same but existing surface
                        Dim newsection As clssectionsAtChainage0 = New clssectionsAtChainage0()
                        newsection.sectType = "E"
                        newsection.section = section.existing
                        sectionlist.sectionlist.Add(newsection)
                    End If

                End If

            End If
            'allow for qtop
            'allow for qbottom
        End If


    End Sub
    ''' <summary>
    ''' Top of the band. computeRowPositions overwrites it from bottomLineY.
    ''' </summary>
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
    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(ByVal value As Double)
            _bandHeight = value
        End Set
    End Property
    ''' <summary>
    ''' Places the top line one band height above the bottom, for example bottom 100 and band 12
    ''' give a top of 112. A band under 0.002 collapses the top onto the bottom.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        'band top and bottom
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub
    ''' <summary>
    ''' Must run before plotVerticalFrameAndText and the heading builders, which read this object.
    ''' </summary>
    Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        Me.basicSettingsProfile = commonSettings
    End Sub
    ''' <summary>
    ''' The drawing ID also tags offsets, XData strings and label keys throughout the class.
    ''' </summary>
    Public Property drawingID() As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(ByVal value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property
    ''' <summary>
    ''' Omitted bands or the "OnSurface" display location give height 0. Otherwise a row height
    ''' under 0.0001 takes the caller's default, and any other value is used as is; for example, row
    ''' height 0 with default 8 gives 8, and row height 6 gives 6.
    ''' </summary>
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight

        If basicSetting.data.chkOmitBands = "1" Then
            _bandHeight = 0
        Else
            If data.cboDisplayLocation = "OnSurface" Then
                _bandHeight = 0
            Else
                If data.txtDRowHeight < 0.0001 Then
                    _bandHeight = bandHeight
                Else
                    _bandHeight = data.txtDRowHeight
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' With omitted bands the width is 0. Otherwise it is the wider of the two heading lines
    ''' measured by clsACW.textSize; a blank line, or a heading height of 0.001 or less, counts as
    ''' 0.
    ''' </summary>
    Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth

        If basicSetting.data.chkOmitBands = "1" Then
            headingWidth = 0

        Else
            Dim x1 As Double
            Dim x2 As Double
            Dim x3 As Double
            If Trim(data.txtSHeadingLine1) <> "" And data.txtDHeadingHeight > 0.001 Then _
                clsACW.textSize(data.txtSHeadingLine1, data.cboHeadingStyle, data.txtDHeadingHeight, x1, x3)
            If Trim(data.txtSHeadingLine2) <> "" And data.txtDHeadingHeight > 0.001 Then _
                clsACW.textSize(data.txtSHeadingLine2, data.cboHeadingStyle, data.txtDHeadingHeight, x2, x3)
            headingWidth = Math.Max(x1, x2)

        End If

    End Sub
    ''' <summary>
    ''' Lets the caller read or set the heading width shared across items.
    ''' </summary>
    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(ByVal value As Double)
            headingWidth = value
        End Set
    End Property
    ''' <summary>
    ''' Read by drawVerticals when bandLocation is 2.
    ''' </summary>
    Public Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(ByVal value As Boolean)
            _firstPlotted = value
        End Set
    End Property
    ''' <summary>
    ''' Read by plotVerticalFrameAndText and drawVerticals, and copied into the heading values.
    ''' </summary>
    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(ByVal value As Boolean)
            _lastPlotted = value
        End Set
    End Property
    ''' <summary>
    ''' False only when the basic settings omit bands; every banded drawing method checks it.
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
    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(ByVal value As String)
            _CurrentUsage = value
        End Set
    End Property

    ''' <summary>
    ''' Layers in the order line, text, heading; blank names are included as they stand.
    ''' </summary>
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers
        'returns list of layers to check if layer exists
        Dim layers As List(Of String) = New List(Of String)
        layers.Add(Me.data.cboLineLayer)
        layers.Add(Me.data.cboTextLayer)
        layers.Add(Me.data.cboHeadingLayer)
        Return layers
    End Function
    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(ByVal value As String)
            _editDateTime = value
        End Set
    End Property
    ''' <summary>
    ''' returns datum from the surface relevant if drawing the surface
    ''' </summary>
    ''' <param name="minx"></param>
    ''' <param name="maxx"></param>
    ''' <param name="miny"></param>
    ''' <param name="setting"></param>
    ''' <returns></returns>
    ''' <remarks>not used by surface but is used by plot GetJunctionSurface</remarks>
    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum
        ' For the design surface, "NS C.L." returns False and "Design C.L." returns the
        ' centre-line level (offset 0) when found. Any other setting, or a centre line that is not
        ' found, falls back to the lowest level between the world line limits. The existing
        ' surface mirrors this with the two settings swapped. maxy is filled by yRange but not
        ' returned.
        Dim maxy As Double
        Dim index As Integer
        'return Datum depending on surface being plotted
        If UCase(data.XSECTsurfaceType) = "DESIGN" Then
            If setting = "NS C.L." Then
                Return False
            ElseIf setting = "Design C.L." Then
                If section.design.FindLevelOnSection(0.0#, miny, index) Then Return True
            End If
            minx = localSettings.xleftDrawLines.world
            maxx = localSettings.xrightdrawlines.world
            section.design.yRange(miny, maxy, minx, maxx)
            Return True
        ElseIf UCase(data.XSECTsurfaceType) = "EXISTING" Then
            If setting = "Design C.L." Then
                Return False
            ElseIf setting = "NS C.L." Then
                If section.existing.FindLevelOnSection(0.0#, miny, index) Then Return True
            End If

            minx = localSettings.xleftDrawLines.world
            maxx = localSettings.xrightdrawlines.world
            section.existing.yRange(miny, maxy, minx, maxx)

            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Compared with 2 by drawVerticals and plotHeadingsAndHorFrameSection.
    ''' </summary>
    Public Property bandLocation() As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(ByVal value As Integer)
            _bandLocation = value
        End Set
    End Property
    ''' <summary>
    ''' only adds anything if g7 is defined
    ''' add anything that can be used if required by the supportsGX if required
    ''' </summary>
    ''' <param name="thelist"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function addXsectData(ByVal thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

    End Function
    ''' <summary>
    ''' These numbered interface functions have empty bodies, so each returns 0.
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

    ''' <summary>
    ''' Stored only; drawVerticals reads globalSettings.topsettings for the down-leader choice.
    ''' </summary>
    Public Property drawTopDownLeaders() As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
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
    ''' Cloning and plot-list creation have empty bodies.
    ''' </summary>
    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    ''' <summary>
    ''' Returns Nothing.
    ''' </summary>
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
End Class

Option Compare Text

Public Class clsfrmXsectplotOtherSUrface20 : Implements IMultiPlotting


    ''' <summary>
    ''' Width of the wider heading line, measured by computeHeadingTextWidth and passed to the
    ''' heading frame drawing.
    ''' </summary>
    Private headingWidth As Double
    ''' <summary>
    ''' Common profile settings stored by setCommonSettings; plotVerticalFrameAndText and
    ''' plotHeadingsAndHorFrameSection dereference it, so setCommonSettings must run before either
    ''' of them.
    ''' </summary>
    Private basicSettingsProfile As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Backing value of bandHeight; it is 0 whenever bands are omitted or figures are switched off
    ''' (see setdefaultbandheight).
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' The lower and upper band lines in sheet units, set through RowPositionBottom and
    ''' RowPositionTop; computeRowPositions derives the top line from the bottom one.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double
    ''' <summary>
    ''' Copied from profilePlotHeadingClearance in the constructor and handed to the heading frame
    ''' drawing.
    ''' </summary>
    Private headingCLearance As Double
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean
    ''' <summary>
    ''' Holds every user setting for this band; all serialization, layout and drawing methods here
    ''' read from it.
    ''' </summary>
    Public data As clsfrmXsectplotOtherSUrface20Data
    Private _CurrentUsage As String
    ''' <summary>
    ''' Set to True at the end of breakString, even when some fields failed to parse.
    ''' </summary>
    Private hasData As Boolean
    ''' <summary>
    ''' Field separator shared by makeString, breakString and createLastSetting.
    ''' </summary>
    Private csep As String = "|"
    ''' <summary>
    ''' The section, form basics, global and local settings are only stored here by
    ''' passInSectionClasses; the plotting methods read them back from these fields.
    ''' </summary>
    Public section As clsSection2
    Public basicSetting As clsfrmProfBasics
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2
    Public lastSetting As String
    Public storedSections As clsFrmXsectPlotWidthsCalcs
    ''' <summary>
    ''' Supplies the section points that returnOffsets, returnMaxMinVals,
    ''' maximumYatChainagePositions and the plotting methods dereference without a null check.
    ''' </summary>
    Public storedSection As clsSectionWidth
    ''' <summary>
    ''' Fallback styles created by createDefaultLabelStyles and used by
    ''' plotVerticalFrameAndTextSection when no named style applies or a named style is not found.
    ''' </summary>
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    ''' <summary>
    ''' Builds a comparison key from the surface name, three flags, the levels option and both
    ''' widths, all joined with no separator, so changing any one of these settings changes the key.
    ''' </summary>
    Public Function surfaceKey() As String

        Dim name = data.cboSurfaceName
        name += data.chkUseAllOffsets
        name += data.chkTrimInternalDuplicates
        name += data.chkTrimOutsides
        name &= CStr(data.optShowAllLevels)
        ' Both widths go through the same fixed-width formatting and are trimmed, so the key
        ' depends only on the formatted digits, not on padding.
        name += Trim(myUtility.fPbFormat(data.txtDLeftWidth, 10, 3)) & Trim(myUtility.fPbFormat(data.txtDRightWidth, 10, 3))
        Return name
    End Function
    ''' <summary>
    ''' Builds three default styles: full text, line only, and right-anchored text for the leftmost
    ''' label. Each style captures bandHeight at the moment of the call, so the band height should
    ''' already be set when this runs.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        Dim texthgt As Double
        ' A text height below 0.001, such as an unset 0, falls back to 1.0 so that labels are
        ' never drawn with zero size.
        If data.txtDTextHeight < 0.001 Then
            texthgt = 1.0#
        Else
            texthgt = data.txtDTextHeight
        End If
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(texthgt, basicSetting.data.txtDTextAboveBelowOffset, data.txtdcrankdistance, data.txtdTextDistFromCrank, bandHeight,
                                  data.cboTextLayer, data.cboTextStyle, basicSetting.data.cboBasicLineWorkLayer)
        lineOnlyStyle = New clsPlotDrawAllItems
        ' The line-only style passes zero text height, zero text offset and empty text layer and
        ' style, keeping only the crank distance, band height and linework layer.
        lineOnlyStyle.addPlotSettings(0, 0, data.txtdcrankdistance, 0, bandHeight, "", "", basicSetting.data.cboBasicLineWorkLayer)


        leftTextStyle = New clsPlotDrawAllItems
        ' Uses addPlotSettingsRight and, unlike textStyle, passes no linework layer.
        leftTextStyle.addPlotSettingsRight(texthgt, basicSetting.data.txtDTextAboveBelowOffset, data.txtdcrankdistance, data.txtdTextDistFromCrank, bandHeight,
                                data.cboTextLayer, data.cboTextStyle)

    End Sub
    ''' <summary>
    ''' Builds an uppercase summary of surface name, left width, right width and the two trim flags.
    ''' For example, a left width of 12.5 gives "12.5" and 0.1234 gives "0.123"; the widths use
    ''' Format$, which follows the current culture, unlike makeString.
    ''' </summary>
    Public Sub createLastSetting()
        lastSetting = data.cboSurfaceName & csep
        lastSetting = lastSetting & Trim(Format$(data.txtDLeftWidth, "#######0.###")) & csep
        lastSetting = lastSetting & Trim(Format$(data.txtDRightWidth, "#######0.###")) & csep
        lastSetting = lastSetting & data.chkTrimInternalDuplicates & csep & data.chkTrimOutsides
        lastSetting = UCase(lastSetting)
    End Sub
    ''' <summary>
    ''' Reads back a record written by makeString. The part before "\G#@" holds the fields, arr(0)
    ''' is the FID and is skipped, and positions 1 to 47 must keep the same order as makeString
    ''' writes them.
    ''' </summary>
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        ' With Resume Next, an index past the end of a shorter record raises an error that is
        ' skipped. The data field for that position then keeps its previous value, and parsing
        ' continues with the next assignment.
        On Error Resume Next
        Dim holder() As String = Split(param, "\G#@")
        Dim arr() As String = Split(holder(0), csep)
        data.chkUseAllOffsets = arr(1)
        data.chkShowXFalls = arr(2)
        data.chkTrimInternalDuplicates = arr(3)
        data.chkTrimOutsides = arr(4)
        data.cboSurfaceName = arr(5)
        data.chkActive = arr(6)
        data.chkPlotFigures = arr(7)
        data.chkMasking = arr(8)
        ' Val always reads a period as the decimal point, which matches the invariant-culture
        ' formatting that makeString uses for these widths.
        data.txtDLeftWidth = Val(arr(9))
        data.txtDRightWidth = Val(arr(10))
        data.optShowAllLevels = Val(arr(11))
        data.cboLineLayer = arr(12)
        data.cboTextLayer = arr(13)
        data.cboTextStyle = arr(14)
        data.txtDTextHeight = Val(arr(15))
        data.txtSTextPrefix = arr(16)
        data.cboDecimals = arr(17)
        data.txtSTextSuffix = arr(18)
        data.txtDRowHeight = Val(arr(19))
        data.txtSHeadingLine1 = arr(20)
        data.txtSHeadingLine2 = arr(21)

        data.cboHeadingLayer = arr(22)
        data.cboHeadingStyle = arr(23)
        data.txtDHeadingHeight = Val(arr(24))
        data.txtIDrawingID = Val(arr(25))


        ' The crossfall layer and style are trimmed so that padding around them in the record does
        ' not reach the layer and style names.
        data.cboXFALLLayer = Trim$(arr(26))
        data.cboXFallTextStyle = Trim$(arr(27))
        data.txtdXFallHeight = Val(arr(28))

        data.chkApplyLabelStyle = arr(29)
        data.cboLabelStyle = arr(30)
        data.cboLeftMostStyle = arr(31)
        data.cboLineOnlyStyle = arr(32)

        data.chkGradeBreak = arr(33)
        data.chkChordOffset = arr(34)
        data.chkMinDist = arr(35)
        data.chkHeightDifference = arr(36)

        data.txtdGradeBreak = myUVal(arr(37))
        data.txtdChordOffset = myUVal(arr(38))
        data.txtdMinimumDistance = myUVal(arr(39))
        data.txtdHeightDifference = myUVal(arr(40))
        data.cboProcessing = arr(41)
        data.cboCrankSettings = arr(42)
        data.txtdcrankdistance = myUVal(arr(43))
        data.txtdTextDistFromCrank = myUVal(arr(44))
        data.cboAddToGroup = arr(45)

        data.optoffsetstouse = arr(46)
        data.chkInterpolateLevels = arr(47)
        ' If the record has no "\G#@" part, reading holder(1) fails and the whole call is skipped,
        ' so the existing masking list stays as it was.
        breakMaskString(holder(1))
        hasData = True
    End Sub
    ''' <summary>
    ''' Text shown for this band in lists: the fixed prefix followed by the surface name.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim makeString = "Other Surface "
        makeString = makeString & data.cboSurfaceName
        Return makeString
    End Function
    ''' <summary>
    ''' Writes every setting in the fixed order that breakString indexes. Widths and heights use
    ''' "#######0.###" with the invariant culture, so 2.34567 is stored as "2.346". The crossfall
    ''' height and the filter tolerances use "G17", which keeps all digits.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim res As String

        ' The identifier comes first so that a reader can recognise the record type from arr(0).
        res = FID & csep
        res = res & data.chkUseAllOffsets & csep
        res = res & data.chkShowXFalls & csep
        res = res & data.chkTrimInternalDuplicates & csep
        res = res & data.chkTrimOutsides & csep
        res = res & data.cboSurfaceName & csep
        res = res & data.chkActive & csep
        res = res & data.chkPlotFigures & csep
        res = res & data.chkMasking & csep
        res = res & Trim$(data.txtDLeftWidth.ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & csep
        res = res & Trim$(data.txtDRightWidth.ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & csep
        res = res & data.optShowAllLevels & csep
        res = res & data.cboLineLayer & csep
        res = res & data.cboTextLayer & csep
        res = res & data.cboTextStyle & csep
        res = res & Trim$(data.txtDTextHeight.ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & csep
        res = res & data.txtSTextPrefix & csep
        res = res & data.cboDecimals & csep
        res = res & data.txtSTextSuffix & csep
        res = res & Trim$(data.txtDRowHeight.ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & csep
        res = res & data.txtSHeadingLine1 & csep
        res = res & data.txtSHeadingLine2 & csep
        res = res & data.cboHeadingLayer & csep
        res = res & data.cboHeadingStyle & csep
        res = res & Trim$(data.txtDHeadingHeight.ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & csep
        res = res & data.txtIDrawingID & csep

        res = res & data.cboXFALLLayer & csep
        res = res & data.cboXFallTextStyle & csep
        res = res & data.txtdXFallHeight.ToString("G17", System.Globalization.CultureInfo.InvariantCulture) & csep

        res = res & data.chkApplyLabelStyle & csep
        res = res & data.cboLabelStyle & csep
        res = res & data.cboLeftMostStyle & csep
        res = res & data.cboLineOnlyStyle & csep
        res = res & data.chkGradeBreak & csep
        res = res & data.chkChordOffset & csep
        res = res & data.chkMinDist & csep
        res = res & data.chkHeightDifference & csep
        res = res & data.txtdGradeBreak.ToString("G17") & csep
        res = res & data.txtdChordOffset.ToString("G17") & csep
        res = res & data.txtdMinimumDistance.ToString("G17") & csep
        res = res & data.txtdHeightDifference.ToString("G17") & csep
        res = res & data.cboProcessing & csep
        res = res & data.cboCrankSettings & csep
        res = res & data.txtdcrankdistance & csep
        res = res & data.txtdTextDistFromCrank.ToString("G17") & csep
        res = res & data.cboAddToGroup & csep
        res = res & data.optoffsetstouse & csep
        res = res & data.chkInterpolateLevels & csep
        ' The separator after the last field leaves an empty element after index 47 when
        ' breakString splits the record, and breakString never reads it. The masking list follows
        ' the "\G#@" marker.
        res = res & "\G#@" & maskingstring()
        Return res
    End Function
    ''' <summary>
    ''' Each masking entry is followed by "\#@", including the last one, so an empty list gives an
    ''' empty string.
    ''' </summary>
    Public Function maskingstring() As String
        Dim res As String = ""
        For Each msk In data.masking
            res = res & msk & "\#@"
        Next
        Return res
    End Function
    ''' <summary>
    ''' Replaces the masking list with a new one rather than adding to it. Blank or whitespace-only
    ''' pieces are dropped, which removes the empty piece left by the trailing terminator.
    ''' </summary>
    Public Sub breakMaskString(zzdat As String)
        Dim temp() As String = Split(zzdat, "\#@")
        data.masking = New List(Of String)
        For Each itm In temp
            If Trim(itm) <> "" Then
                data.masking.Add(itm)
            End If
        Next
    End Sub
    ''' <summary>
    ''' This band has no chainage range of its own; both chainage properties return 0.
    ''' </summary>
    Public ReadOnly Property startChainage As Double
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property endChainage As Double
        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Fixed identifier written as the first field of makeString.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.fid
        Get
            Return "sectionPlotOther20"
        End Get
    End Property
    Public Sub showRangeInDrawing()

    End Sub

    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function

    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function

    ''' <summary>
    ''' Adds the trimmed, uppercased surface name to the shared list once, ignoring duplicates. With
    ''' no Return statement the function always returns False, the default.
    ''' </summary>
    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList
        Dim keySur = Trim(UCase(data.cboSurfaceName))

        If Not list.ContainsKey(keySur) Then
            list.Add(keySur, keySur)
        End If
    End Function

    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function

    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get

        End Get
        Set(value As Double)

        End Set
    End Property

    ''' <summary>
    ''' Maps the interface drawing ID directly onto data.txtIDrawingID, which also tags the XData
    ''' and the offset positions.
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
    ''' Every collection gets the same translation: corner offset plus page offset plus the caller's
    ''' offset plus the sheet's left edge. For example, corner 10, page 100, xoffset 5 and sheet
    ''' xleft 2 give xTrans 117. Labels are appended before the band's own objects, and the
    ''' crossfall objects come last.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        With cornerAdjustments
            plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft
            plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettings.sheetforxy.yleft

        End With


        If labelsPlotting IsNot Nothing Then
            With cornerAdjustments
                For Each set1 In labelsPlotting
                    set1.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft
                    set1.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettings.sheetforxy.yleft
                Next
            End With

            plotting.AddRange(labelsPlotting)
        End If


        ' Clearing the list after transfer stops the same labels from being added again;
        ' plotVerticalFrameAndTextSection and drawverticals create a new list when they find
        ' Nothing.
        labelsPlotting = Nothing
        Dim xd = New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        ' The band's objects carry the XData string built from the driveway ID and drawing ID; the
        ' crossfall objects get the same string with "X" appended.
        plotobjects.setOutXData = xd.makeString
        plotting.Add(plotobjects)

        ' The crossfall objects are added only when the option is on and
        ' plotVerticalFrameAndTextSection has built xfallclass in this pass.
        If data.chkShowXFalls = "1" Then
            If xfallclass IsNot Nothing Then
                ' Within this block plotobjects is a local that refers to the crossfall
                ' collection. The field still holds this band's own collection.
                Dim plotobjects As clsMyObjectCollection = xfallclass.plotobjects


                With cornerAdjustments
                    plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft
                    plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettings.sheetforxy.yleft
                End With
                plotobjects.setOutXData = xd.makeString() & "X"

                plotting.Add(plotobjects)
            End If

        End If

    End Sub

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function
    ''' <summary>
    ''' Only stores references; the sectionlist argument is not kept.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettings = xsectGlobals
        localSettings = xsectlocal
        basicSetting = formBasics
    End Sub
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

    End Sub
    ''' <summary>
    ''' Does nothing unless the band is plotted in bands. Otherwise it packs the heading text,
    ''' lines, layers and x limits into one value object for drawHeadingAndFrame. When
    ''' globalSettings is Nothing, the heading and top settings are passed as Nothing, but
    ''' localSettings is still required.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
        If Not plottedInBands Then Exit Sub
        Dim hPPV = New clsProfilePlotHeadingValues()
        With hPPV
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
            .cboLineWorkLayer = basicSetting.data.cboBasicLineWorkLayer
            .leftxoffset = localSettings.xleftDrawText.plotted
            .rightXOffset = localSettings.xrightDrawText.plotted
        End With
        If globalSettings IsNot Nothing Then
            drawHeadingAndFrame(hPPV, globalSettings.headingsSetting, localSettings.rowNum, localSettings.columnNum, globalSettings.topsettings)
        Else
            drawHeadingAndFrame(hPPV, Nothing, localSettings.rowNum, localSettings.columnNum, Nothing)
        End If

    End Sub
    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub

    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function

    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub
    ''' <summary>
    ''' The localSettings parameter hides the field of the same name inside this method. Offsets
    ''' come from the section filter when any of the four filter options is on, and otherwise from
    ''' the points whose design label passes codeClass.checkSetting. Either way, an offset is kept
    ''' only if it lies between the left and right text limits, within a tolerance of 0.001.
    ''' </summary>
    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets
        ' index is never changed, so every offset collected below gets priority 0 whichever branch
        ' sets it.
        Dim index = 0


        localOffsetList = New List(Of clsfrmprofilePlotChainagePosition)

        If data.chkChordOffset = "1" Or data.chkGradeBreak = "1" Or data.chkMinDist = "1" Or data.chkHeightDifference = "1" Then
            Dim nodes As New List(Of clsSectionPoint0)
            ' Section points are indexed from 1 to ptCount. Only points flagged with Plot "Y" go
            ' into the filter, as x = offset and z = level with y set to 0.
            For I = 1 To storedSection.section.ptCount
                If storedSection.section.xsectCLS(I).Plot = "Y" Then
                    Dim k = New clsSectionPoint0
                    k.x = storedSection.section.xsectCLS(I).offsetQZ
                    k.y = 0
                    k.z = storedSection.section.xsectCLS(I).levelQZ
                    nodes.Add(k)
                End If
            Next


            Dim filterData = New clsSectionFilter(nodes)

            filterData.chkUseGradeCH1 = data.chkGradeBreak
            filterData.chkCheckOffsetSeparation3 = data.chkMinDist
            filterData.chkUseChordOffsetTol4 = data.chkChordOffset
            ' The grade-break setting is scaled by 0.01, so a setting of 2 reaches the filter as
            ' 0.02.
            filterData.minGradeCh1 = data.txtdGradeBreak * 0.01
            filterData.minOffsetDist4 = data.txtdChordOffset
            filterData.distTol3 = data.txtdMinimumDistance

            filterData.cboProcess = data.cboProcessing
            filterData.chkHeightDiff2 = data.chkHeightDifference
            filterData.minHeightDiff2 = data.txtdHeightDifference
            ' The filter's results are read back from filterData.pts after this call.
            filterData.filterIt(False)
            For I = 0 To filterData.pts.Count - 1
                If inBetweenWithTolerance(filterData.pts(I).x, localSettings.xleftDrawText.world, localSettings.xrightDrawText.world, 0.001) Then
                    Dim offset = New clsfrmprofilePlotChainagePosition(data.txtIDrawingID)
                    offset.actualChainage = filterData.pts(I).x
                    If Math.Abs(offset.actualChainage) < 0.001 Then
                        offset.priority = index
                    Else
                        offset.priority = 0
                    End If
                    localOffsetList.Add(offset)

                End If
            Next
        Else
            For I = 1 To storedSection.section.ptCount
                If inBetweenWithTolerance(storedSection.section.xsectCLS(I).offsetQZ, localSettings.xleftDrawText.world, localSettings.xrightDrawText.world, 0.001) Then
                    ' In this branch, codeClass must be set, because each point's design label is
                    ' checked through it.
                    If codeClass.checkSetting(storedSection.section.xsectCLS(I).desLabelQZ, False) Then
                        Dim offset = New clsfrmprofilePlotChainagePosition(data.txtIDrawingID)
                        offset.actualChainage = storedSection.section.xsectCLS(I).offsetQZ
                        If Math.Abs(offset.actualChainage) < 0.001 Then
                            offset.priority = index
                        Else
                            offset.priority = 0
                        End If
                        localOffsetList.Add(offset)
                    End If
                End If
            Next

        End If
        ' An empty list ends the method here, so the shared dictionary is left untouched.
        Dim maxListIndex As Integer = localOffsetList.Count - 1

        If maxListIndex < 0 Then
            Exit Sub
        End If

        ' Offsets are merged into the shared "Global" sorted dictionary only when "use all
        ' offsets" is on. Keys come from makeKey, and an existing key is never overwritten.
        ' Because entries with priority 10 are added in a pass before those with priority 0, a
        ' priority-10 entry wins any clash within this list.
        If data.chkUseAllOffsets = "1" Then

            Dim SD = localSettings.plotOffsetsSearchSortedDict("Global", True)
            Dim key As String
            For Each offset In localOffsetList
                If offset.priority = 10 Then
                    key = offset.makeKey()
                    If Not SD.ContainsKey(key) Then
                        SD.Add(key, offset)
                    End If

                End If
            Next

            For Each offset In localOffsetList
                If offset.priority = 0 Then
                    key = offset.makeKey()
                    If Not SD.ContainsKey(key) Then
                        SD.Add(key, offset)
                    End If

                End If
            Next

        End If
    End Sub
    ''' <summary>
    ''' Must be called before plotVerticalFrameAndText or plotHeadingsAndHorFrameSection, both of
    ''' which dereference basicSettingsProfile.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettingsProfile = commonSettings
    End Sub

    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub

    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function

    ''' <summary>
    ''' Creates the settings object and the band's own drawing collection, with line and text
    ''' updates switched on, so plotobjects exists before any plotting call.
    ''' </summary>
    Public Sub New()
        data = New clsfrmXsectplotOtherSUrface20Data
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True
        headingCLearance = profilePlotHeadingClearance
    End Sub

    ''' <summary>
    ''' The x range is written only when the section has points; otherwise minx and maxx keep the
    ''' caller's values. The y range always comes from yRange, and the function always returns True.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        If storedSection.section.ptCount > 0 Then
            minx = storedSection.section.leftMostOffset
            maxx = storedSection.section.rightMostOffset
        End If

        storedSection.section.yRange(miny, maxy)
        Return True
    End Function
    ''' <summary>
    ''' Raises the position's maximum level to the section's level at that offset. When no level is
    ''' found, -1.0E+30 is used, so Math.Max leaves the existing value alone. For example, an
    ''' existing 10.2 against a level of 11.5 gives 11.5.
    ''' </summary>
    Public Sub maximumYatChainagePositions(position As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions
        Dim aLevel As Double
        Dim pt As Integer
        If Not storedSection.section.FindLevelOnSection(position.actualChainage, aLevel, pt) Then
            ' This very low value is the marker that drawverticals tests against -1.0E+29 to skip
            ' offsets that have no real level.
            aLevel = -1.0E+30
        End If


        position.actualMaxYValue = Math.Max(position.actualMaxYValue, aLevel)
    End Sub
    ''' <summary>
    ''' The band's own drawing collection. The constructor creates it, the plotting methods add to
    ''' it, and drawTheDataNow translates it and hands it on.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    ''' <summary>
    ''' Makes two passes over the common sorted offsets: first the vertical lines, then one rotated
    ''' chainage label for each offset.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText

        'plot the verticals only

        Dim line As clsAutocadLine
        Dim text As clsAutocadText
        Dim decimals = Val(data.cboDecimals)
        Dim first = True
        For Each position In basicSettingsProfile.plotOffsetsSearchSortedDict

            ' A crank is drawn only on the last plotted band and only when the cranked and
            ' original positions differ by more than 0.01. The line then goes up from the bottom
            ' line to crank distance 1 above the top line, across diagonally to the original
            ' position at crank distance 2, and then up to the maximum scaled level.
            If Math.Abs(position.Value.crankedScalePosition - position.Value.originalScaledPosition) > 0.01 And lastPlotted Then
                'need to draw a cranking line
                Dim crankLocation = topLineY + basicSetting.data.txtDCrankingDistance1
                Dim crankLocation2 = topLineY + basicSetting.data.txtdCrankingDistance2
                line = New clsAutocadLine
                line.x1 = position.Value.crankedScalePosition
                line.x2 = line.x1
                line.y1 = bottomLineY
                line.y2 = crankLocation
                line.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)


                line = New clsAutocadLine
                line.x1 = position.Value.crankedScalePosition
                line.y1 = crankLocation
                line.x2 = position.Value.originalScaledPosition
                line.y2 = crankLocation2
                line.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)


                line = New clsAutocadLine
                line.x1 = position.Value.originalScaledPosition
                line.y1 = crankLocation2
                line.x2 = position.Value.originalScaledPosition
                line.y2 = position.Value.maximumScaledYValue
                line.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)
            Else
                line = New clsAutocadLine
                line.x1 = position.Value.crankedScalePosition
                line.x2 = line.x1

                line.y1 = bottomLineY
                If lastPlotted Then
                    line.y2 = position.Value.maximumScaledYValue
                Else
                    line.y2 = topLineY
                End If
                line.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)

            End If


        Next
        For Each position In basicSettingsProfile.plotOffsetsSearchSortedDict



            text = New clsAutocadText
            ' The first label sits to the right of its line and is top-aligned; every later label
            ' sits to the left and is base-aligned. Both are rotated a quarter turn and start
            ' below the top line by the start/end offset.
            If first Then
                text.x = position.Value.crankedScalePosition + basicSettingsProfile.basicClass.data.txtDTextAboveBelowOffset
                text.verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextTop
            Else
                text.x = position.Value.crankedScalePosition - basicSettingsProfile.basicClass.data.txtDTextAboveBelowOffset
                text.verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextBase
            End If

            text.y = topLineY - basicSettingsProfile.basicClass.data.txtDTextStartEndOffset
            ' Decimals come from Val of the combo text, so "3" gives three places and an empty or
            ' non-numeric entry gives 0.
            text.text = Trim(myUtility.fPbFormat(position.Value.actualChainage, 10, CInt(decimals)))
            text.textSize = data.txtDTextHeight
            text.textAngle = Math.PI / 2
            text.textStyle = data.cboTextStyle
            text.textLayer = data.cboTextLayer
            text.horizontalMode = Teigha.DatabaseServices.TextHorizontalMode.TextRight
            plotobjects.text.Add(text)
            first = False

        Next


    End Sub
    ''' <summary>
    ''' Draws the surface as one polyline on the line layer, through every section point in order.
    ''' </summary>
    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionline

        Dim pline = New clsAutocadPolyLine
        pline.polyLineLayer = data.cboLineLayer
        addLinesToPoly(storedSection.section, pline)
        plotobjects.updatePolyLines = True
        plotobjects.polylines.Add(pline)
    End Sub
    ''' <summary>
    ''' Converts each point to sheet units with plotmm. x uses the offset with zero base and datum
    ''' and the horizontal scale; y uses the level against the top-line position and world datum
    ''' with the vertical scale. globalSettings must therefore be set.
    ''' </summary>
    Private Sub addLinesToPoly(theSection As clsSection1, polyline As clsAutocadPolyLine)

        Dim pTS = theSection.ptCount
        For I = 1 To pTS

            With theSection.xsectCLS(I)
                Dim endX = plotmm(.offsetQZ, 0, 0, globalSettings.scalex)
                Dim endY = plotmm(.levelQZ, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                Dim next1 = New Teigha.Geometry.Point2d(endX, endY)
                polyline.addNextPoint(next1)
            End With

        Next
    End Sub
    ''' <summary>
    ''' Does nothing unless the band is plotted in bands. The offset labels are built only when
    ''' bandHeight exceeds 0.001, so a height of exactly 0.001 collects the offsets but draws no
    ''' labels. drawverticals and the crossfall setup then run whatever the band height.
    ''' </summary>
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

        If Not plottedInBands Then Exit Sub

        If bandHeight >= 0.001 Then
            ' Copies the Global group's positions into a list in dictionary order for the label
            ' plotter.
            Dim groupData = localSettings.plotOffsetsSearchSortedDict("Global", 1)

            Dim plotOffsetValsList As New List(Of clsfrmprofilePlotChainagePosition)
            plotOffsetValsList.Capacity = groupData.offsetGroup.Count + 1
            For Each offsetVals In groupData.offsetGroup
                plotOffsetValsList.Add(offsetVals.Value)

            Next

            Dim decimals = Val(data.cboDecimals)
            Dim first = True
            If labelsPlotting Is Nothing Then labelsPlotting = New List(Of clsMyObjectCollection)
            Dim additionalPlots As New List(Of clsMyObjectCollection)
            Dim xDID = data.txtIDrawingID
            Dim asection = storedSection.section
            Dim bottomLineX = bottomLineY
            Dim labelstyle = zdat.localPlotItems.getstyle(data.cboLabelStyle)
            Dim leftstyle = zdat.localPlotItems.getstyle(data.cboLeftMostStyle)
            Dim lineStyle = zdat.localPlotItems.getstyle(data.cboLineOnlyStyle)
            Dim rawlabelstyle As clsPlotDrawAllItems
            ' The named label style is used only when the apply-label-style option is "1";
            ' otherwise the default textStyle is used.
            If data.chkApplyLabelStyle = "1" Then
                rawlabelstyle = labelstyle
            Else
                rawlabelstyle = textStyle
            End If


            If bandHeight > 0.001 Then
                Dim stylelabel As clsPlotDrawAllItems
                If data.chkApplyLabelStyle = "1" Then
                    rawlabelstyle = labelstyle
                Else
                    rawlabelstyle = textStyle
                End If
                If data.chkApplyLabelStyle = "1" Then
                    stylelabel = leftstyle
                Else
                    stylelabel = leftTextStyle
                End If
                ' Named styles that are not found fall back to the defaults from
                ' createDefaultLabelStyles, so createDefaultLabelStyles must have run.
                If stylelabel Is Nothing Then stylelabel = leftTextStyle
                If lineStyle Is Nothing Then lineStyle = lineOnlyStyle


                ' The transfer object bundles the section, drawing ID, crank settings, prefix,
                ' suffix and decimals for plotOffsetsBandUsingStyle.
                Dim plotTranfer5 = New clsOffsetPlotTransfer

                With plotTranfer5
                    .asection = asection

                    .chkApplyLabelStyle = data.chkApplyLabelStyle
                    .cboAddToGroup = data.cboAddToGroup
                    .txtIDrawingID = data.txtIDrawingID
                    .txtdcrankdistance = data.txtdcrankdistance
                    .cboCrankSettings = data.cboCrankSettings
                    .txtSTextPrefix = data.txtSTextPrefix
                    .txtSTextSuffix = data.txtSTextSuffix
                    .numdec = decimals

                    .section = section

                End With
                plotOffsetsBandUsingStyle(plotTranfer5.cboAddToGroup, topLineY, bottomLineY, labelsPlotting,
                                         basicSetting, globalSettings, localSettings, plotTranfer5.txtIDrawingID,
                                labelscache, stylelabel, lineStyle, rawlabelstyle, plotTranfer5.txtdcrankdistance, plotTranfer5.cboCrankSettings, plotOffsetValsList, plotTranfer5)

            End If

        End If


        ' Leaders are drawn whether or not labels were built above.
        drawverticals()
        ' A fresh crossfall band is built on every call, taking its layer, style and height from
        ' this band's crossfall settings; otherwise xfallclass is cleared so drawTheDataNow adds
        ' nothing left over from an earlier pass.
        If data.chkShowXFalls = "1" Then
            xfallclass = New clsfrmxsectplotXfalls15
            xfallclass.data.chkall = "1"
            xfallclass.data.cboHeadingLayer = data.cboXFALLLayer
            xfallclass.data.cboHeadingStyle = data.cboXFallTextStyle
            xfallclass.data.txtDHeadingHeight = data.txtdXFallHeight

            ' A crossfall heading height below 0.0001 is replaced by the value from
            ' zdat.myU.Value(2, 0.08).
            If xfallclass.data.txtDHeadingHeight < 0.0001 Then
                xfallclass.data.txtDHeadingHeight = zdat.myU.Value(2, 0.08)
            End If
            xfallclass.localSettings = localSettings
            xfallclass.basicSetting = basicSetting
            xfallclass.globalSettings = globalSettings
            xfallclass.crossFallData = crossFallData
            ' The crossfall band draws into its own plotobjects now; drawTheDataNow collects them
            ' later.
            xfallclass.plotHeadingsAndHorFrameSection()
        Else
            xfallclass = Nothing
        End If
    End Sub
    ''' <summary>
    ''' On a band at location 2, leaders are drawn only if the band is first plotted and down
    ''' leaders are enabled in the top settings; every other location needs the band to be last
    ''' plotted. Each qualifying offset gets one four-point polyline in its own collection, added to
    ''' labelsPlotting and registered with the cranking group at its x position.
    ''' </summary>
    Public Sub drawverticals()
        Dim lead As Boolean = False
        If bandLocation = 2 Then
            If firstPlotted = False Then Exit Sub
            If globalSettings IsNot Nothing Then
                If globalSettings.topsettings IsNot Nothing Then
                    If globalSettings.topsettings.chkDrawDownLeaders = "1" Then
                        lead = True
                    End If
                End If
            End If
        Else
            If lastPlotted = False Then Exit Sub
        End If

        Dim groupData = localSettings.plotOffsetsSearchSortedDict("", 0)
        If labelsPlotting Is Nothing Then labelsPlotting = New List(Of clsMyObjectCollection)

        Dim pline As clsAutocadPolyLine
        Dim group As List(Of clsMyObjectCollection)
        Dim holder As clsMyObjectCollection
        Dim xPos As Double
        ' One key object is reused for every offset; its offset is updated before makestring so
        ' that each leader's XData names its own chainage.
        Dim plotItemKey = New clsPlotLayers21ItemKey

        ' mark: lines section 
        plotItemKey.chainage = localSettings.chainage
        plotItemKey.entityHandle = "L"
        plotItemKey.rowID = data.txtIDrawingID
        Dim maxXData As String
        For Each offset In groupData.offsetGroup
            ' Offsets still holding the -1.0E+30 marker from maximumYatChainagePositions have no
            ' level, so they get no leader.
            If offset.Value.actualMaxYValue > -1.0E+29 Then

                If bandLocation = 2 Then
                    If lead Then
                        ' Location 2 leaders run downward from the bottom line. Math.Max keeps
                        ' each crank step at least 0.001, so a crank setting of 0 still places the
                        ' point 0.001 below the line.
                        Dim crankLocation = bottomLineY - Math.Max(0.001, basicSetting.data.txtDCrankingDistance1)
                        Dim crankLocation2 = bottomLineY - Math.Max(0.001, basicSetting.data.txtdCrankingDistance2)

                        xPos = plotmm(offset.Value.actualChainage, 0, 0, globalSettings.scalex)
                        plotItemKey.offset = offset.Value.actualChainage
                        ' The trailing "T" marks downward leaders; the upward branch ends the same
                        ' XData with an empty field.
                        maxXData = "LR-XB|" & data.txtIDrawingID & "|" & plotItemKey.makestring() & "||T"

                        pline = New clsAutocadPolyLine
                        pline.addNextPoint(xPos, bottomLineY)
                        pline.addNextPoint(xPos, crankLocation)
                        pline.addNextPoint(xPos, crankLocation2)
                        ' The last point is the section's level at that offset, scaled the same
                        ' way as the section line.
                        pline.addNextPoint(xPos, plotmm(offset.Value.actualMaxYValue, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley))
                        pline.polyLineLayer = basicSetting.data.cboBasicLineWorkLayer

                        holder = New clsMyObjectCollection
                        holder.updatePolyLines = True
                        holder.polylines.Add(pline)
                        holder.setOutXData = maxXData
                        group = New List(Of clsMyObjectCollection)
                        group.Add(holder)
                        labelsPlotting.Add(holder)
                        groupData.cranking.addPlotGroup(xPos, group, False, 1)
                    End If
                Else
                    ' On other locations the leader runs upward from the top line through the two
                    ' crank heights to the scaled level.
                    Dim crankLocation = topLineY + Math.Max(0.001, basicSetting.data.txtDCrankingDistance1)
                    Dim crankLocation2 = topLineY + Math.Max(0.001, basicSetting.data.txtdCrankingDistance2)

                    xPos = plotmm(offset.Value.actualChainage, 0, 0, globalSettings.scalex)
                    plotItemKey.offset = offset.Value.actualChainage
                    maxXData = "LR-XB|" & data.txtIDrawingID & "|" & plotItemKey.makestring() & "||"

                    pline = New clsAutocadPolyLine
                    pline.addNextPoint(xPos, topLineY)
                    pline.addNextPoint(xPos, crankLocation)
                    pline.addNextPoint(xPos, crankLocation2)
                    pline.addNextPoint(xPos, plotmm(offset.Value.actualMaxYValue, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley))
                    pline.polyLineLayer = basicSetting.data.cboBasicLineWorkLayer

                    holder = New clsMyObjectCollection
                    holder.updatePolyLines = True
                    holder.polylines.Add(pline)
                    holder.setOutXData = maxXData
                    group = New List(Of clsMyObjectCollection)
                    group.Add(holder)
                    labelsPlotting.Add(holder)
                    groupData.cranking.addPlotGroup(xPos, group, False, 1)

                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Labels each common offset with the section's level at that offset. Offsets where no level is
    ''' found get no text, but the first-label flag is still cleared, so the next label is placed to
    ''' the left.
    ''' </summary>
    Private Sub plotstuff(asection As clsSection1)
        Dim decimals = Val(data.cboDecimals)
        Dim first = True
        Dim text As clsAutocadText
        For Each position In localSettings.plotOffsetsSearchSortedDict()
            text = New clsAutocadText
            If first Then
                text.x = position.Value.crankedScalePosition + basicSetting.data.txtDTextAboveBelowOffset
                text.verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextTop
            Else
                text.x = position.Value.crankedScalePosition - basicSetting.data.txtDTextAboveBelowOffset
                text.verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextBase
            End If

            text.y = topLineY - basicSetting.data.txtDTextStartEndOffset
            Dim lev As Double
            Dim pt As Integer
            If asection.FindLevelOnSection(position.Value.actualChainage, lev, pt) Then
                text.text = Trim(myUtility.fPbFormat(lev, 10, CInt(decimals)))
                text.textSize = data.txtDTextHeight
                text.textAngle = Math.PI / 2
                text.textStyle = data.cboTextStyle
                text.textLayer = data.cboTextLayer
                text.horizontalMode = Teigha.DatabaseServices.TextHorizontalMode.TextRight
                plotobjects.text.Add(text)
            End If
            first = False
        Next
    End Sub
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return data.txtDTextHeight
    End Function

    ''' <summary>
    ''' This band reserves no space for grades or lengths, so the position passes through unchanged.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(lastposition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastposition


    End Function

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

    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property
    ''' <summary>
    ''' Bands shorter than 0.002 collapse so that the top line equals the bottom line. For example,
    ''' bottom 50 with band 12 gives top 62, while band 0.001 gives top 50.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight

        End If


    End Sub
    ''' <summary>
    ''' The band is 0 when bands are omitted or figures are off. Otherwise the band's own row height
    ''' is used when it is at least 0.0001, and the supplied default when it is not; for example, a
    ''' row height of 0 with a default of 8 gives 8.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight

        If basicSetting.data.chkOmitBands = "1" Then
            _bandHeight = 0
        Else
            If data.chkPlotFigures = "1" Then
                If data.txtDRowHeight < 0.0001 Then
                    _bandHeight = bandHeight
                Else
                    _bandHeight = data.txtDRowHeight

                End If

            Else
                _bandHeight = 0.0
            End If

        End If
    End Sub
    ''' <summary>
    ''' With bands omitted the width becomes 0; with figures off the method exits and keeps the
    ''' earlier width. Otherwise each non-blank heading line is measured when the heading height
    ''' exceeds 0.001, a line not measured counts as 0, and the wider line wins.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim leftwidth As Double
        Dim rightwidth As Double
        Dim height As Double

        If basicSetting.data.chkOmitBands = "1" Then
            headingWidth = 0
        Else
            If data.chkPlotFigures <> "1" Then
                Exit Sub
            End If
            If Trim(data.txtSHeadingLine1) <> "" And data.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(data.txtSHeadingLine1, data.cboHeadingStyle, data.txtDHeadingHeight, leftwidth, height)
            End If
            If Trim(data.txtSHeadingLine2) <> "" And data.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(data.txtSHeadingLine2, data.cboHeadingStyle, data.txtDHeadingHeight, rightwidth, height)
            End If


            headingWidth = Math.Max(leftwidth, rightwidth)
        End If

    End Sub
    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(value As Double)
            headingWidth = value
        End Set
    End Property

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
    ''' True only when bands are not omitted and figures are on, which is the same condition under
    ''' which setdefaultbandheight can give a non-zero height.
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If basicSetting.data.chkOmitBands = "1" Then
                Return False
            Else
                If data.chkPlotFigures = "1" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
    End Property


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

    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function

    ''' <summary>
    ''' A value of 2 makes drawverticals draw downward leaders from the bottom line instead of
    ''' upward from the top line.
    ''' </summary>
    Private _bandLocation As Integer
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
    ''' Interface members with empty bodies return their type's default value: 0 for Integer, False
    ''' for Boolean and Nothing for references.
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

    Public Function isActive() As Integer Implements IMultiPlotting.IsActive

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
    ''' Rebuilt from scratch on every returnOffsets call.
    ''' </summary>
    Private localOffsetList As List(Of clsfrmprofilePlotChainagePosition)
    ''' <summary>
    ''' Carries label and leader collections from plotVerticalFrameAndTextSection and drawverticals
    ''' to drawTheDataNow, which empties it after transfer.
    ''' </summary>
    Private labelsPlotting As List(Of clsMyObjectCollection)
    ''' <summary>
    ''' Passed through to plotOffsetsBandUsingStyle with the labels.
    ''' </summary>
    Public labelscache As clsAutocadEntities
    ''' <summary>
    ''' Used by returnOffsets to accept section points by their design label when no filter option
    ''' is set.
    ''' </summary>
    Public codeClass As clsCodePlotItem1

    Public currentSetting As String
    Public surfaceSetting As String
    Public dsUnit As Dictionary(Of String, Object)


    Public crossfalls As crossfalls
    ''' <summary>
    ''' Handed to the crossfall band each time plotVerticalFrameAndTextSection builds it.
    ''' </summary>
    Public crossFallData As clsfrmXsectPlotXfall1

    ''' <summary>
    ''' Created or cleared by plotVerticalFrameAndTextSection and read by drawTheDataNow.
    ''' </summary>
    Private xfallclass As clsfrmxsectplotXfalls15
    Private _justAdded As Boolean

    Private _drawDownTopLeaders As Boolean

    ''' <summary>
    ''' drawverticals does not read this property; it decides on leaders from
    ''' globalSettings.topsettings.
    ''' </summary>
    Public Property drawTopDownLeaders() As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(ByVal Value As Boolean)
            _drawDownTopLeaders = Value
        End Set
    End Property

    Public Sub setUpClone(dataEntryObjectPassedIn As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
End Class

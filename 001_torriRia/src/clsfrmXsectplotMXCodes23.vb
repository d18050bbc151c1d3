' Produces a cross-section band that labels design points and layer-tagged points with code
' descriptions, as one IMultiPlotting implementation. Settings arrive as a pipe-separated string
' through breakString and are written back by makeString. passInSectionClasses and
' setCommonSettings supply the section and the shared settings that the plotting methods read, so
' they must run before any plotting. setdefaultbandheight and computeRowPositions fix the band
' geometry, returnOffsets registers the label offsets, and plotVerticalFrameAndTextSection builds
' labels and leader lines into labelsPlotting; drawTheDataNow then moves plotobjects and those
' collections to the sheet position and hands them to the caller's list. Option Compare Text makes
' the = string comparisons below case-insensitive.
Option Compare Text
Imports Teigha.DatabaseServices
Public Class clsfrmXsectplotMXCodes23
    Implements IMultiPlotting
    ''' <summary>
    ''' Width of the wider heading line, set by computeHeadingTextWidth or through
    ''' HeadingTextWidthValue, and passed on to the heading frame.
    ''' </summary>
    Private headingWidth As Double
    ''' <summary>
    ''' Shared profile settings from setCommonSettings; plotHeadingsAndHorFrameSection and
    ''' plotVerticalFrameAndText dereference it, so setCommonSettings must be called before either.
    ''' </summary>
    Dim basicSettingsProfile As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Band height in plotted units; it is 0 when bands are omitted, and computeRowPositions
    ''' collapses the band when it is below 0.002.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double


    ''' <summary>
    ''' Band bottom and top in plotted units; topLineY is normally derived from bottomLineY by
    ''' computeRowPositions, and both can also be set through RowPositionBottom and RowPositionTop.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double

    Private datum As Double
    Private headingCLearance As Double
    ''' <summary>
    ''' Settings filled by breakString and written out by makeString; both walk the fields in the
    ''' same order, and that order must stay identical in the two methods.
    ''' </summary>
    Public data As New clsfrmXsectplotMXCodesData
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean
    Private _CurrentUsage As String
    Private hasData As Boolean
    ''' <summary>
    ''' Field separator of the settings string; a field value that contains this character would
    ''' shift every later field by one when parsed.
    ''' </summary>
    Private csep As String = "|"
    Public section As clsSection2
    Public basicSetting As clsfrmProfBasics
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2
    ''' <summary>
    ''' Holds the frame, headings and texts that do not crank; drawTheDataNow gives it the sheet
    ''' translation and the drawing XData.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Public lastSetting As String
    Public storedSections As clsFrmXsectPlotWidthsCalcs
    Public storedSection As clsSectionWidth
    ''' <summary>
    ''' Turns a design label into the band text, looked up with the section chainage; it must be
    ''' assigned before labels are built.
    ''' </summary>
    Public codelookup As clsMXCodePair1
    Public counterlocation As Integer
    ''' <summary>
    ''' Tagged points taken from layers; when set, each tagged point with a plot style becomes an
    ''' extra labelled position that uses that style.
    ''' </summary>
    Public codesFromLayers As clsSectionWidth
    Public bandlabelstyle As clsPlotDrawAllItems
    ''' <summary>
    ''' Rebuilt from the section's design points on each returnOffsets call.
    ''' </summary>
    Private localOffsetList As List(Of clsfrmprofilePlotChainagePosition)

    ''' <summary>
    ''' Label and leader collections gathered for the current section; drawTheDataNow emits them and
    ''' resets the field to Nothing.
    ''' </summary>
    Private labelsPlotting As List(Of clsMyObjectCollection)
    Public labelscache As clsAutocadEntities
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
#Region "Constructor"
    ''' <summary>
    ''' Both update flags are set so the lines and text placed in plotobjects are written out; the
    ''' heading clearance is taken from the shared profile setting.
    ''' </summary>
    Public Sub New()
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True
        headingCLearance = profilePlotHeadingClearance
    End Sub

#End Region
#Region "Command Calculations"
    Public Sub createLastSetting()

    End Sub

    ''' <summary>
    ''' Reads basicSetting, so passInSectionClasses must run first. A text height below 0.001,
    ''' including the 0 that Val gives for an empty field, falls back to 1, so labels are never
    ''' styled with zero height. The three styles built here are the ones plotandcrank later
    ''' receives.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        Dim txtSize As Double
        If data.txtDTextHeight < 0.001 Then
            txtSize = 1
        Else
            txtSize = data.txtDTextHeight
        End If
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(txtSize, basicSetting.data.txtDTextAboveBelowOffset, 0, basicSetting.data.txtDTextStartEndOffset, 0, data.cboTextLayer, data.cboTextStyle, basicSetting.data.cboBasicLineWorkLayer)


        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, 0, "", "", basicSetting.data.cboBasicLineWorkLayer)

        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(txtSize, basicSetting.data.txtDTextAboveBelowOffset, 0, basicSetting.data.txtDTextStartEndOffset, 0, data.cboTextLayer, data.cboTextStyle)
    End Sub

    ''' <summary>
    ''' Index 0 of the split holds the FID and is skipped; fields 1 to 13 map in the layout order
    ''' above. Val turns a non-numeric field into 0, and On Error Resume Next means a string with
    ''' fewer fields leaves the remaining settings at their previous values instead of raising,
    ''' while hasData is still set.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        '   <FID> '|' <cboTextLayer> '|' <cboTextStyle> '|' <txtDTextHeight> '|' <txtSTextPrefix> '|' <txtSTextSuffix> '|' <txtDRowHeight> "|" <txtSHeadingLine1> "|" <txtSHeadingLine2> "|" <cboHeadingLayer> "|" <cboHeadingStyle> "|" <txtDHeadingHeight> "|" <txtIDrawingID> "|" <txtscodebandidentifier>

        Dim myStrings() As String = Split(param, csep)

        On Error Resume Next

        data.cboTextLayer = myStrings(1)
        data.cboTextStyle = myStrings(2)
        data.txtDTextHeight = Val(myStrings(3))
        data.txtSTextPrefix = myStrings(4)
        data.txtSTextSuffix = myStrings(5)
        data.txtDRowHeight = Val(myStrings(6))
        data.txtSHeadingLine1 = myStrings(7)
        data.txtSHeadingLine2 = myStrings(8)
        data.cboHeadingLayer = myStrings(9)
        data.cboHeadingStyle = myStrings(10)
        data.txtDHeadingHeight = Val(myStrings(11))
        data.txtIDrawingID = Val(myStrings(12))
        ' The identifier is trimmed, so padding around it in the stored string does not change the
        ' value.
        data.txtscodebandidentifier = Trim(myStrings(13))

        hasData = True
    End Sub

    ''' <summary>
    ''' Builds the one-line summary; for example heading lines "Road" and "Codes" with identifier
    ''' "A" give "Plot Codes Road Codes  Code ID:=A".
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim thestring As String = "Plot Codes "
        thestring = thestring & data.txtSHeadingLine1 & " " & data.txtSHeadingLine2
        thestring = thestring & "  Code ID:=" & data.txtscodebandidentifier
        Return thestring
    End Function

    ''' <summary>
    ''' Numbers are written with the invariant culture and at most three decimals, so breakString's
    ''' Val reads them back whatever the locale: a height of 2.5 becomes "2.5" and 1.23456 becomes
    ''' "1.235". The string ends with a separator, so Split yields one extra empty element after the
    ''' identifier.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makestring 'call this from showform to return a string 
        '   <FID> '|' <cboTextLayer> '|' <cboTextStyle> '|' <txtDTextHeight> '|' <txtSTextPrefix> '|' <txtSTextSuffix> '|' <txtDRowHeight> "|" <txtSHeadingLine1> "|" <txtSHeadingLine2> "|" <cboHeadingLayer> "|" <cboHeadingStyle> "|" <txtDHeadingHeight> "|" <txtIDrawingID> "|" <txtscodebandidentifier>
        Dim thestring As String = FID & csep
        thestring = thestring & data.cboTextLayer & csep
        thestring = thestring & data.cboTextStyle & csep
        thestring = thestring & Trim(data.txtDTextHeight.ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & csep
        thestring = thestring & data.txtSTextPrefix & csep
        thestring = thestring & data.txtSTextSuffix & csep
        thestring = thestring & Trim(data.txtDRowHeight.ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & csep
        thestring = thestring & data.txtSHeadingLine1 & csep
        thestring = thestring & data.txtSHeadingLine2 & csep
        thestring = thestring & data.cboHeadingLayer & csep
        thestring = thestring & data.cboHeadingStyle & csep
        thestring = thestring & Trim(data.txtDHeadingHeight.ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & csep
        thestring = thestring & data.txtIDrawingID & csep
        thestring = thestring & data.txtscodebandidentifier & csep

        Return thestring
    End Function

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
    ''' Type identifier written as the first field by makeString; breakString does not read it back.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "sectionPlotMXLabels23"
        End Get
    End Property

    Public Sub showRangeInDrawing()
    End Sub

    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList
    End Function

    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList
    End Function

    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList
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
    ''' Kept in data, so the value travels through makeString and breakString with the other
    ''' settings.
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
    ''' Applies one translation to plotobjects and to each label collection: corner offset plus page
    ''' offset plus the passed offset plus the sheet's left corner. For example corner 10, page 200,
    ''' offset 5 and sheet left 0 give an xTrans of 215. Label collections are appended to the
    ''' caller's list before plotobjects.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        With cornerAdjustments
            plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft
            plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettings.sheetforxy.yleft
        End With
        If Not labelsPlotting Is Nothing Then
            With cornerAdjustments
                For Each mycol In labelsPlotting
                    mycol.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft
                    mycol.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettings.sheetforxy.yleft
                Next
            End With
            plotting.AddRange(labelsPlotting)
        End If

        'adding any extra outside of loop
        labelsPlotting = Nothing
        ' Because labelsPlotting was cleared above, the next section starts with an empty list and
        ' the same collections are not appended twice. The XData ties plotobjects to the driveway
        ' ID and the drawing ID.
        Dim xd As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = xd.makeString
        plotting.Add(plotobjects)
    End Sub

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS
    End Sub

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed
    End Function

    ''' <summary>
    ''' Stores references only; sectionlist is not kept. Must come before createDefaultLabelStyles,
    ''' setdefaultbandheight and all plotting, which read these fields.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        Me.globalSettings = xsectGlobals
        Me.localSettings = xsectlocal
        Me.basicSetting = formBasics
    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

    End Sub
    ''' <summary>
    ''' Returns without drawing when bands are omitted. Otherwise it packs the band geometry,
    ''' heading text and text range into one value object for drawHeadingAndFrame;
    ''' basicSettingsProfile must already be set, since its maximum x value is read here.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
        If Not plottedInBands Then Exit Sub
        If Not plottedInBands Then Exit Sub
        Dim plhd As New clsProfilePlotHeadingValues
        With plhd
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


        ' Without global settings, Nothing is passed in place of both the heading settings and the
        ' top settings.
        If Not globalSettings Is Nothing Then
            drawHeadingAndFrame(plhd, globalSettings.headingsSetting, localSettings.rowNum, localSettings.columnNum, globalSettings.topsettings)
        Else
            drawHeadingAndFrame(plhd, Nothing, localSettings.rowNum, localSettings.columnNum, Nothing)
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
    ''' Collects each design point whose offset lies inside the text range, with 0.001 tolerance,
    ''' and whose Plot flag is yes, then merges them into the shared Global offset dictionary. A
    ''' centreline point, offset within 0.001 of 0, gets priority 10 and is merged first, so it
    ''' claims its key before the others; offsets -3.5, 0 and 2 are merged in the order 0, -3.5, 2.
    ''' Within this method localSettings is the parameter, not the field.
    ''' </summary>
    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets
        Dim priority As Integer = 10
        localOffsetList = New List(Of clsfrmprofilePlotChainagePosition)
        'first filter crossections that precede the vertical alignment boundaries
        For n = 1 To section.design.ptCount
            If inBetweenWithTolerance(section.design.xsectCLS(n).offsetQZ, localSettings.xleftDrawText.world, localSettings.xrightDrawText.world, 0.001) Then
                If stringIsYes(section.design.xsectCLS(n).Plot) Then
                    Dim newposition As New clsfrmprofilePlotChainagePosition(data.txtIDrawingID)
                    newposition.actualChainage = section.design.xsectCLS(n).offsetQZ
                    If Math.Abs(newposition.actualChainage) < 0.001 Then
                        newposition.priority = priority
                    Else
                        newposition.priority = 0
                    End If
                    localOffsetList.Add(newposition)
                End If
            End If
        Next
        'now add the saved ones over the top
        Dim alast As Integer = localOffsetList.Count - 1
        ' With no qualifying points, the shared dictionary is left untouched.
        If alast < 0 Then Exit Sub
        Dim mykey As String
        ' Keys already present are skipped, so positions stored there earlier win over these, and
        ' two points that yield the same key keep only the first one merged.
        Dim dict = localSettings.plotOffsetsSearchSortedDict("Global", True)
        For Each oneoffset In localOffsetList
            If oneoffset.priority = 10 Then
                mykey = oneoffset.makeKey()
                If Not dict.ContainsKey(mykey) Then
                    dict.Add(mykey, oneoffset)
                End If
            End If
        Next
        For Each oneoffset In localOffsetList
            If oneoffset.priority = 0 Then
                mykey = oneoffset.makeKey()
                If Not dict.ContainsKey(mykey) Then
                    dict.Add(mykey, oneoffset)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Must be called before plotHeadingsAndHorFrameSection and plotVerticalFrameAndText.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettingsProfile = commonSettings
    End Sub

    Public Sub setUpData() Implements IMultiPlotting.setUpData
    End Sub

    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed
    End Function
#End Region
#Region "Plot"
    ''' <summary>
    ''' The x range is the linework extent of the sheet; yRange then fills miny and maxy from the
    ''' design section within that x range. The function reports success in every case.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        'get maximum
        minx = localSettings.xleftDrawLines.world
        maxx = localSettings.xrightdrawlines.world


        section.design.yRange(miny, maxy, minx, maxx)
        Return True
    End Function
#End Region

    ''' <summary>
    ''' When no level is found at the position, -1E+30 is used, so Math.Max keeps the existing
    ''' value. drawverticals later skips positions whose maximum was never raised above -1E+29.
    ''' </summary>
    Public Sub maximumYatChainagePositions(position As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions


        Dim actualLevel As Double
        Dim columnNum As Integer
        If Not section.design.FindLevelOnSection(position.actualChainage, actualLevel, columnNum) Then
            actualLevel = -1.0E+30
        End If
        position.actualMaxYValue = Math.Max(position.actualMaxYValue, actualLevel)
    End Sub

    ''' <summary>
    ''' Draws one vertical per position in the shared profile dictionary, then a rotated chainage
    ''' label per position. On the last band, when the cranked position differs from the original by
    ''' more than 0.01, the line is split into three: up from bottomLineY to topLineY plus the first
    ''' cranking distance, diagonally across to the original position at topLineY plus the second
    ''' distance, then up to the position's maximum scaled level.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim pline As clsAutocadLine
        Dim plabel As clsAutocadText
        Dim first As Boolean = True
        For Each mykey In basicSettingsProfile.plotOffsetsSearchSortedDict

            If Math.Abs(mykey.Value.crankedScalePosition - mykey.Value.originalScaledPosition) > 0.01 And lastPlotted Then
                Dim highLevel As Double
                Dim lowLevel As Double
                highLevel = topLineY + basicSetting.data.txtDCrankingDistance1
                lowLevel = topLineY + basicSetting.data.txtdCrankingDistance2
                pline = New clsAutocadLine
                pline.x1 = mykey.Value.crankedScalePosition
                pline.x2 = pline.x1
                pline.y1 = bottomLineY
                pline.y2 = highLevel

                pline.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(pline)
                pline = New clsAutocadLine
                pline.x1 = mykey.Value.crankedScalePosition
                pline.y1 = highLevel
                pline.x2 = mykey.Value.originalScaledPosition
                pline.y2 = lowLevel
                pline.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(pline)
                pline = New clsAutocadLine
                pline.x1 = mykey.Value.originalScaledPosition
                pline.y1 = lowLevel
                pline.x2 = mykey.Value.originalScaledPosition
                pline.y2 = mykey.Value.maximumScaledYValue
                pline.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(pline)
            Else
                ' An uncranked position gets one straight line, reaching its maximum scaled level
                ' only on the last band and stopping at the band top otherwise.
                pline = New clsAutocadLine
                pline.x1 = mykey.Value.crankedScalePosition
                pline.x2 = pline.x1
                pline.y1 = bottomLineY
                If lastPlotted Then
                    pline.y2 = mykey.Value.maximumScaledYValue
                Else
                    pline.y2 = topLineY
                End If
                pline.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(pline)
            End If

        Next
        first = True
        For Each mykey In basicSettingsProfile.plotOffsetsSearchSortedDict
            plabel = New clsAutocadText
            ' Text rotated 90 degrees and right-justified ends at y, so each label hangs down from
            ' just below the band top. The first label sits right of its line with TextTop, so its
            ' glyphs lie right of the line; later labels sit left with TextBase, so theirs lie
            ' left of it.
            If first Then
                plabel.x = mykey.Value.crankedScalePosition + basicSettingsProfile.basicClass.data.txtDTextAboveBelowOffset
                plabel.verticalMode = TextVerticalMode.TextTop
            Else
                plabel.x = mykey.Value.crankedScalePosition - basicSettingsProfile.basicClass.data.txtDTextAboveBelowOffset
                plabel.verticalMode = TextVerticalMode.TextBase
            End If
            plabel.y = topLineY - basicSettingsProfile.basicClass.data.txtDTextStartEndOffset
            plabel.text = Trim(myUtility.fPbFormat(mykey.Value.actualChainage, 10, 3))
            plabel.textSize = data.txtDTextHeight
            plabel.textAngle = Math.PI / 2
            plabel.textStyle = data.cboTextStyle
            plabel.textLayer = data.cboTextLayer
            plabel.horizontalMode = TextHorizontalMode.TextRight
            plotobjects.text.Add(plabel)
            first = False
        Next
    End Sub

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
    End Sub


    ''' <summary>
    ''' Draws nothing when bands are omitted or the band height is below 0.001. It copies the Global
    ''' offset group into a list, fills each position's label text and mode, appends the
    ''' layer-tagged points, passes the list with labelsPlotting to plotandcrank, and finally calls
    ''' drawverticals for the leaders.
    ''' </summary>
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection
        If Not plottedInBands Then Exit Sub
        If bandHeight < 0.001 Then Exit Sub

        Dim actualLevel As Double
        Dim columnNum As Integer

        'now on top row or at the topplottednote on the defined vertical grid       
        Dim group = localSettings.plotOffsetsSearchSortedDict("Global", 1)
        Dim neworderedlist As New List(Of clsfrmprofilePlotChainagePosition)
        ' Capacity only preallocates; the tagged points appended later still grow the list as
        ' needed.
        neworderedlist.Capacity = group.offsetGroup.Count + 1

        For Each vertGridPosition In group.offsetGroup
            neworderedlist.Add(vertGridPosition.Value)
        Next

        'now plot everything
        Dim first As Boolean = True
        If labelsPlotting Is Nothing Then labelsPlotting = New List(Of clsMyObjectCollection)
        Dim test As New List(Of clsMyObjectCollection)


        Dim drawingID As Integer = data.txtIDrawingID
        Dim sectionToPlot = section.design


        If bandHeight > 0.001 Then

            Dim orderedDict As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition) = localSettings.plotOffsetsSearchSortedDict("", True)
            'get all the columns added first
            For Each oneoffset In neworderedlist
                ' Each position is reset to line-only first, so a position outside the text range
                ' keeps its line but gets no label.
                oneoffset.toplot.Clear()
                oneoffset.plotmode = whatToPlot.plotlineonly
                Dim lvlcontent As String
                If inBetweenWithTolerance(oneoffset.actualChainage, localSettings.xleftDrawText.world, localSettings.xrightDrawText.world, 0.001) Then
                    ' The label is the lookup of the design label found at this offset, wrapped in
                    ' the prefix and suffix and passed through removeUnder. Where no level is
                    ' found the text is empty, yet the position still gets a text entry and a text
                    ' mode.
                    If sectionToPlot.FindLevelOnSection(oneoffset.actualChainage, actualLevel, columnNum) Then
                        lvlcontent = sectionToPlot.xsectCLS(columnNum).desLabelQZ
                        Dim itemdesc As String = codelookup.lookupitem(localSettings.chainage, lvlcontent)
                        itemdesc = removeUnder(Trim(data.txtSTextPrefix) & itemdesc & Trim(data.txtSTextSuffix))
                        lvlcontent = itemdesc
                    Else
                        lvlcontent = ""
                    End If
                    Dim theset As New clsTextAndSet(lvlcontent, "T", "S")
                    oneoffset.toplot.Add(theset)
                    ' A position within 0.001 of the left text boundary gets the first-label mode,
                    ' every other one the normal text mode.
                    If Math.Abs(oneoffset.actualChainage - localSettings.xleftDrawText.world) < 0.001 Then
                        oneoffset.plotmode = whatToPlot.plotlinetextFirst
                    Else
                        oneoffset.plotmode = whatToPlot.plotlinetextnormal
                    End If

                End If
            Next

            ' Each tagged point with a plot style and an offset inside the text range becomes an
            ' extra position that plots with its own label style, with addbanddata supplying the
            ' values that style can show. These positions follow the design positions in the list.
            If Not codesFromLayers Is Nothing Then
                For Each ah In codesFromLayers.taggedpts
                    Dim key As String = clsACW.makeProfileKey(ah.offset)
                    If Not ah.plotstyle Is Nothing Then
                        If inBetweenWithTolerance(ah.offset, localSettings.xleftDrawText.world, localSettings.xrightDrawText.world, 0.001) Then
                            Dim onePl As New clsfrmprofilePlotChainagePosition(data.txtIDrawingID)
                            onePl.actualChainage = ah.offset
                            onePl.plotmode = whatToPlot.plotusingspecifiedlabelstyle
                            onePl.labelsStyleToUse = ah.plotstyle
                            neworderedlist.Add(onePl)
                            onePl.toplot.Clear()
                            addbanddata(onePl.toplot, ah)
                        End If
                    End If
                Next
            End If


            ' plotandcrank receives the band edges, the three styles from createDefaultLabelStyles
            ' and the crank distance, so createDefaultLabelStyles must have run before this point.
            plotandcrank("Global", topLineY, bottomLineY, labelsPlotting, basicSetting, globalSettings, localSettings, data.txtIDrawingID, labelscache, leftTextStyle, lineOnlyStyle, textStyle, data.txtdCrankDistance, "Default", neworderedlist, 0)

        End If

        ' Also reached when the band height is exactly 0.001; then no labels are built, but
        ' leaders are still drawn.
        drawverticals()



    End Sub

    ''' <summary>
    ''' Appends ten entries in a fixed order: chainage, offset, level, x and y as numeric "D"
    ''' fields, then tag text, alignment name, layer name, entity type and a blank as string "S"
    ''' fields. Inside this method data is the clsTagsIntersection parameter, which hides the
    ''' class's settings field of the same name.
    ''' </summary>
    Public Sub addbanddata(toplot As List(Of clsTextAndSet), data As clsTagsIntersection)

        Dim txtcontent As New clsTextAndSet("plotlayAlignCh-1", data.chainage, "D", True)
        toplot.Add(txtcontent)
        txtcontent = New clsTextAndSet("plotlayOffset-2", data.offset, "D", True)
        toplot.Add(txtcontent)
        txtcontent = New clsTextAndSet("plotlayLevel-3", data.level, "D", True)
        toplot.Add(txtcontent)
        txtcontent = New clsTextAndSet("plotlayX-4", data.xint, "D", True)
        toplot.Add(txtcontent)
        txtcontent = New clsTextAndSet("plotlayY-5", data.yint, "D", True)
        toplot.Add(txtcontent)
        txtcontent = New clsTextAndSet("plotlayTagName-6", data.tagclass.tagText, "S", True)
        toplot.Add(txtcontent)
        txtcontent = New clsTextAndSet("plotlayAlignName-7", data.alignmentname, "S", True)
        toplot.Add(txtcontent)
        txtcontent = New clsTextAndSet("plotlayLayerName-8", data.tagclass.layer, "S", True)
        toplot.Add(txtcontent)
        txtcontent = New clsTextAndSet("plotlayENtityName-9", data.tagclass.objectType, "S", True)
        toplot.Add(txtcontent)
        txtcontent = New clsTextAndSet("plBlank", "", "S", True)
        toplot.Add(txtcontent)

    End Sub
    ''' <summary>
    ''' Draws one leader polyline per position in the offset group whose maximum level was raised
    ''' above the -1E+29 sentinel. For band location 2 it runs only on the first plotted band and
    ''' only when the top settings ask for down leaders, dropping from bottomLineY; for any other
    ''' location it runs only on the last plotted band, rising from topLineY.
    ''' </summary>
    Public Sub drawverticals()

        Dim pline As clsAutocadPolyLine
        Dim drawleader As Boolean = False

        If bandLocation = 2 Then
            If Not firstPlotted Then Exit Sub
            If Not globalSettings Is Nothing Then
                If Not globalSettings.topsettings Is Nothing Then
                    ' The leader flag is compared as the string "1"; any other value leaves
                    ' leaders off.
                    If globalSettings.topsettings.chkDrawDownLeaders = "1" Then drawleader = True
                End If
            End If
        Else
            If Not lastPlotted Then Exit Sub
        End If
        Dim orderedDict As clsOffsetGroup = localSettings.plotOffsetsSearchSortedDict("", 0)
        If labelsPlotting Is Nothing Then labelsPlotting = New List(Of clsMyObjectCollection)
        Dim liner As clsPlotLayers21ItemKey = New clsPlotLayers21ItemKey
        liner.chainage = localSettings.chainage
        liner.entityHandle = "L"
        liner.rowID = data.txtIDrawingID
        For Each mykey In orderedDict.offsetGroup
            If mykey.Value.actualMaxYValue > -1.0E+29 Then
                Dim highLevel As Double
                Dim lowLevel As Double
                Dim plott As Double
                Dim stringout As String
                If bandLocation = 2 Then
                    If drawleader Then
                        ' Math.Max keeps each crank step at least 0.001 from the band edge, so the
                        ' points stay distinct even when a cranking distance is 0. Example:
                        ' bottomLineY 50 with distances 2 and 5 gives points at 50, 48 and 45,
                        ' then the scaled level.
                        highLevel = bottomLineY - Math.Max(0.001, basicSetting.data.txtDCrankingDistance1)
                        lowLevel = bottomLineY - Math.Max(0.001, basicSetting.data.txtdCrankingDistance2)
                        ' The x position is the offset scaled horizontally with no origin shift;
                        ' the last point's y is the level scaled against the datum and the top
                        ' line position.
                        plott = plotmm(mykey.Value.actualChainage, 0, 0, globalSettings.scalex)
                        liner.offset = mykey.Value.actualChainage
                        ' The XData carries the drawing ID and the item key; the trailing T marks
                        ' this bottom-band leader and is absent from the top-band string.
                        stringout = "LR-XB|" & data.txtIDrawingID & "|" & liner.makestring() & "||T"

                        pline = New clsAutocadPolyLine
                        pline.addNextPoint(plott, bottomLineY)
                        pline.addNextPoint(plott, highLevel)
                        pline.addNextPoint(plott, lowLevel)
                        pline.addNextPoint(plott, plotmm(mykey.Value.actualMaxYValue, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley))
                        pline.polyLineLayer = basicSetting.data.cboBasicLineWorkLayer
                        Dim newcol = New clsMyObjectCollection
                        newcol.updatePolyLines = True
                        newcol.polylines.Add(pline)
                        newcol.setOutXData = stringout

                        ' Each leader gets its own collection, kept in labelsPlotting for
                        ' drawTheDataNow and registered with the cranking group at its x position.
                        Dim plotting As New List(Of clsMyObjectCollection)
                        plotting.Add(newcol)
                        labelsPlotting.Add(newcol)
                        orderedDict.cranking.addPlotGroup(plott, plotting, False, 1)
                    End If
                Else

                    ' Same three-step leader as above but rising from the band top; topLineY 115
                    ' with distances 2 and 5 gives 115, 117 and 120, then the scaled level.
                    highLevel = topLineY + Math.Max(0.001, basicSetting.data.txtDCrankingDistance1)
                    lowLevel = topLineY + Math.Max(0.001, basicSetting.data.txtdCrankingDistance2)
                    plott = plotmm(mykey.Value.actualChainage, 0, 0, globalSettings.scalex)
                    liner.offset = mykey.Value.actualChainage
                    stringout = "LR-XB|" & data.txtIDrawingID & "|" & liner.makestring() & "||"

                    pline = New clsAutocadPolyLine
                    pline.addNextPoint(plott, topLineY)
                    pline.addNextPoint(plott, highLevel)
                    pline.addNextPoint(plott, lowLevel)
                    pline.addNextPoint(plott, plotmm(mykey.Value.actualMaxYValue, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley))
                    pline.polyLineLayer = basicSetting.data.cboBasicLineWorkLayer
                    Dim newcol = New clsMyObjectCollection
                    newcol.updatePolyLines = True
                    newcol.polylines.Add(pline)
                    newcol.setOutXData = stringout

                    Dim plotting As New List(Of clsMyObjectCollection)
                    plotting.Add(newcol)
                    labelsPlotting.Add(newcol)
                    orderedDict.cranking.addPlotGroup(plott, plotting, False, 1)
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Places rotated code labels straight into plotobjects, first for each design point with Plot
    ''' set to yes whose offset key is in the offset dictionary, then for each tagged point with a
    ''' plot style. The dictionary's first entry decides placement: the label at that chainage goes
    ''' right of its line with TextTop, the others left with TextBase, as in
    ''' plotVerticalFrameAndText.
    ''' </summary>
    Private Sub plotstuff(asection As clsSection1)
        'plotting the codes
        Dim first As Boolean = True

        Dim firstchainage As Double
        ' Only the first entry is needed, hence the immediate Exit For; an empty dictionary leaves
        ' firstchainage at 0.
        For Each oneA In localSettings.plotOffsetsSearchSortedDict()
            firstchainage = oneA.Value.actualChainage
            Exit For
        Next

        For n = 1 To asection.ptCount
            With asection.xsectCLS(n)

                If stringIsYes(asection.xsectCLS(n).Plot) Then
                    Dim key As String = clsACW.makeProfileKey(asection.xsectCLS(n).offsetQZ)
                    If localSettings.plotOffsetsSearchSortedDict().ContainsKey(key) Then  'had to change to contains key as some had no x, so not added
                        Dim onepos As clsfrmprofilePlotChainagePosition = localSettings.plotOffsetsSearchSortedDict(key)
                        Dim oneLabel As New clsAutocadText

                        If Math.Abs(onepos.actualChainage - firstchainage) < 0.001 Then
                            oneLabel.x = onepos.crankedScalePosition + basicSetting.data.txtDTextAboveBelowOffset
                            oneLabel.verticalMode = TextVerticalMode.TextTop
                        Else
                            oneLabel.x = onepos.crankedScalePosition - basicSetting.data.txtDTextAboveBelowOffset
                            oneLabel.verticalMode = TextVerticalMode.TextBase
                        End If

                        oneLabel.y = topLineY - basicSetting.data.txtDTextStartEndOffset


                        Dim itemdesc As String = codelookup.lookupitem(localSettings.chainage, .desLabelQZ)

                        oneLabel.text = Trim(data.txtSTextPrefix) & itemdesc & Trim(data.txtSTextSuffix)
                        oneLabel.text = removeUnder(oneLabel.text)
                        oneLabel.textSize = data.txtDTextHeight
                        oneLabel.textAngle = Math.PI / 2
                        oneLabel.textStyle = data.cboTextStyle
                        oneLabel.textLayer = data.cboTextLayer
                        oneLabel.horizontalMode = TextHorizontalMode.TextRight
                        plotobjects.text.Add(oneLabel)
                    End If
                End If
            End With
        Next
        'now take in the codes from different layers
        For Each ah In codesFromLayers.taggedpts
            Dim key As String = clsACW.makeProfileKey(ah.offset)
            If Not ah.plotstyle Is Nothing Then
                ' A tagged point whose offset key is absent from the dictionary gets no label.
                If localSettings.plotOffsetsSearchSortedDict().ContainsKey(key) Then  'had to change to contains key as some had no x, so not added
                    Dim onepos As clsfrmprofilePlotChainagePosition = localSettings.plotOffsetsSearchSortedDict(key)
                    Dim oneLabel As New clsAutocadText

                    If Math.Abs(onepos.actualChainage - firstchainage) < 0.001 Then
                        oneLabel.x = onepos.crankedScalePosition + basicSetting.data.txtDTextAboveBelowOffset
                        oneLabel.verticalMode = TextVerticalMode.TextTop
                    Else
                        oneLabel.x = onepos.crankedScalePosition - basicSetting.data.txtDTextAboveBelowOffset
                        oneLabel.verticalMode = TextVerticalMode.TextBase
                    End If

                    oneLabel.y = topLineY - basicSetting.data.txtDTextStartEndOffset


                    ' Non-blank lines of the tag's label style are joined with single spaces;
                    ' lines "A", "" and "B" give "A B" after the final trim.
                    Dim itemdesc As String = ""
                    Dim thelist = ah.plotstyle.returnText()
                    For Each everyline In thelist
                        If Not Trim(everyline) = "" Then
                            itemdesc = itemdesc & everyline & " "
                        End If
                    Next
                    oneLabel.text = Trim(removeUnder(itemdesc))
                    oneLabel.textSize = data.txtDTextHeight
                    oneLabel.textAngle = Math.PI / 2
                    oneLabel.textStyle = data.cboTextStyle
                    oneLabel.textLayer = data.cboTextLayer
                    oneLabel.horizontalMode = TextHorizontalMode.TextRight
                    plotobjects.text.Add(oneLabel)
                End If

            End If
        Next
    End Sub
#Region "Annotation Properties"


    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return data.txtDTextHeight
    End Function

    Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions

        Return lastPosition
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
    ''' A band height below 0.002, including the 0 set when bands are omitted, collapses the band
    ''' onto its bottom line; otherwise bottom 100 and height 15 give a top of 115. Run it after
    ''' setdefaultbandheight and after the bottom position is set.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If


    End Sub

    ''' <summary>
    ''' Omitted bands get height 0. Otherwise the row height from the settings string wins over the
    ''' passed default unless it is below 0.0001: row height 0 with default 10 gives 10, row height
    ''' 15 gives 15. The parameter hides the bandHeight property inside this method.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        If basicSetting.data.chkOmitBands = "1" Then
            _bandHeight = 0
        Else
            If data.txtDRowHeight < 0.0001 Then
                _bandHeight = bandHeight
            Else
                _bandHeight = data.txtDRowHeight
            End If
        End If
    End Sub


    ''' <summary>
    ''' Measures each heading line with clsACW.textSize in the heading style and height and keeps
    ''' the wider. A blank line, or a heading height of 0.001 or less, leaves that line's width at
    ''' 0, so two blank lines give a width of 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim t1 As Double
        Dim t2 As Double
        Dim h As Double
        If basicSetting.data.chkOmitBands = "1" Then
            headingWidth = 0
            Exit Sub
        End If
        If Not Trim(data.txtSHeadingLine1) = "" And data.txtDHeadingHeight > 0.001 Then

            clsACW.textSize(data.txtSHeadingLine1, data.cboHeadingStyle, data.txtDHeadingHeight, t1, h)


        End If
        If Not Trim(data.txtSHeadingLine2) = "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtSHeadingLine2, data.cboHeadingStyle, data.txtDHeadingHeight, t2, h)
        End If
        headingWidth = Math.Max(t1, t2)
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


    ''' <summary>
    ''' lastPlotted decides whether plotVerticalFrameAndText cranks its lines up to the maximum
    ''' level or stops them at the band top, and it gates drawverticals for every location other
    ''' than 2.
    ''' </summary>
    Public Property lastPlotted As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(value As Boolean)
            _lastPlotted = value
        End Set
    End Property


    ''' <summary>
    ''' False only when the omit-bands setting is "1"; any other value, blank included, means the
    ''' band is plotted.
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If basicSetting.data.chkOmitBands = "1" Then Return False
            Return True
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

    Dim _justAdded As Boolean
    Private _editDateTime As String
    Private _bandLocation As Integer
    Private _drawDownTopLeaders As Boolean
    ''' <summary>
    ''' Location 2 makes drawverticals work on the first plotted band with leaders dropping
    ''' downward; every other value uses the last plotted band with leaders rising from the top.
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
    Public Sub setUpClone(dataEntryObjectPassedIn As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone
    End Sub

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists
    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName
    End Function
#End Region

End Class

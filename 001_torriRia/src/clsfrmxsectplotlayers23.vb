' Plots one band of tagged layer intersections on a cross-section sheet, and stores the band's
' settings in the data object as a delimited command string. The caller hands over section,
' global, local and common settings. setdefaultbandheight and computeRowPositions then fix the
' band's vertical extent, and returnOffsets registers tagged offsets in the shared "Global" offset
' dictionary. The section plotting methods fill plotobjects and labelsPlotting. drawTheDataNow
' must come after them, because it moves both into the caller's list and then discards
' labelsPlotting. Banded output happens only when optBandSelection is 2 and the basic settings do
' not omit bands.
Option Compare Text
Imports Teigha.Geometry
Imports TravelSurveyor

Public Class clsfrmxsectplotlayers23
    Implements IMultiPlotting
    ''' <summary>
    ''' Width of the wider heading line, set by computeHeadingTextWidth or HeadingTextWidthValue and
    ''' handed to the heading drawing routine.
    ''' </summary>
    Private headingWidth As Double
    ''' <summary>
    ''' Set only through setCommonSettings; plotHeadingsAndHorFrameSection and
    ''' plotVerticalFrameAndText dereference it, so it must be assigned before either runs.
    ''' </summary>
    Dim basicSettingsProfile As clsFrmProfilePlotCommonData 'commondata for the profile

    ''' <summary>
    ''' Joins the layer names in their stored order with no separator, then appends the tag option,
    ''' so layers "A","B" with option 2 give "AB2"; reordering the layers changes the result.
    ''' </summary>
    Public Function selectionstring() As String
        Dim sText As String

        sText = ""
        For Each s In data.layerlist
            sText += s
        Next
        sText += CStr(data.opttagselection)
        selectionstring = sText
    End Function
    ''' <summary>
    ''' Gives stored sections fresh empty intersection lists, from index 1 to the last entry; entry
    ''' 0 is not touched.
    ''' </summary>
    Public Sub clearIntersectData()
        Dim ic As Integer
        Dim sectionClass As clsSectionWidth

        'loop through stored sections and clear intersect data
        For ic = 1 To storedSections.dataList.Count - 1
            sectionClass = storedSections.dataList(ic)
            ' A new list is assigned rather than the old one being cleared, so anything still
            ' holding the previous list keeps its points.
            sectionClass.taggedpts = New List(Of clsTagsIntersection)
        Next

    End Sub
    ''' <summary>
    ''' Builds a comparison signature in lastSetting: tag option, "|", both offsets through
    ''' fPbFormat with arguments 10 and 3, then the layer names each followed by "|".
    ''' </summary>
    Public Sub createLastSetting()
        Dim txtSetting As System.Text.StringBuilder
        txtSetting = New System.Text.StringBuilder
        With data
            'option band selection is stored in dataref obtion layers
            txtSetting.Append(.opttagselection.ToString())
            txtSetting.Append("|")

            txtSetting.Append(modPublics.myUtility.fPbFormat(.txtdleftoffset, 10, 3))
            txtSetting.Append(modPublics.myUtility.fPbFormat(.txtdrightoffset, 10, 3))
            'layer names
            Dim l As List(Of String)
            ' Names are upper-cased and sorted on a copy, so {"b","A"} and {"a","B"} both yield
            ' "A|B|" without reordering data.layerlist.
            l = New List(Of String)
            For Each s In .layerlist
                l.Add(UCase(s))
            Next
            l.Sort()
            For Each s In l
                txtSetting.Append(s)
                txtSetting.Append("|")
            Next
        End With
        lastSetting = txtSetting.ToString
    End Sub
    ''' <summary>
    ''' Reverses makeString: the text before "\G#@" holds the scalar fields and the text after it
    ''' holds the layer names.
    ''' </summary>
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        Dim strPath() As String
        strPath = Split(param, "\G#@")
        Dim s2() As String
        ' Index 0 of this split is the FID written by makeString, so reading starts at index 1;
        ' the indices below must stay in step with the order in makeString.
        s2 = Split(strPath(0), csep)
        Try


            ' Val reads the leading number independently of culture, which matches the
            ' invariant-culture numbers makeString writes.
            data.txtDRowHeight = Val(s2(1))
            data.txtSHeadingLine1 = s2(2)
            data.txtSHeadingLine2 = s2(3)
            data.cboHeadingLayer = s2(4)
            data.cboHeadingStyle = s2(5)

            data.txtDHeadingHeight = Val(s2(6))
            data.txtIDrawingID = Val(s2(7))
            ' Check-box states are kept as trimmed strings; other methods compare them with "1".
            data.chkMergeWithDesign = Trim(s2(8))
            data.chkSeparateBand = Trim(s2(9))
            data.chkAnnotateDesign = Trim(s2(10))


            data.cboSUrfaceLabelStyle = Trim(s2(11))
            data.cboBandLabelStyle = Trim(s2(12))

            data.opttagselection = Val(s2(13))
            data.txtdleftoffset = Val(s2(14))
            data.txtdrightoffset = Val(s2(15))
            data.chkMergeWithPrevious = Trim(s2(16))
            data.cboCodeBand = Trim(s2(17))
            data.optBandSelection = Val(s2(18))


        Catch ex As Exception

        End Try
        ' Set even when the scalar fields failed to parse.
        hasData = True
        'second line lines in layerlist

        Try

            ' The list is replaced before the split, so if the string has no "\G#@" part the
            ' exception leaves an empty layer list rather than the old one.
            data.layerlist = New List(Of String)
            s2 = Split(strPath(1), csep)
            For Each s In s2
                ' Skips blanks, which drops the empty entry that follows the trailing separator
                ' makeString writes after the last layer.
                If Trim(s) <> "" Then
                    data.layerlist.Add(s)
                End If
            Next

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Builds the caption from the tag option; a value outside 0 to 3 leaves just "Plot Layers ".
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim s As String
        s = "Plot Layers "
        Select Case data.opttagselection

            Case 0 'tags only
                s += "Tags only"
            Case 1
                s += "Layers only"
            Case 2
                s += "Tags and Layers"
            Case 3

                s += "Untagged on Layers"
        End Select

        makeFormString = s
    End Function
    ''' <summary>
    ''' Field order here defines the indices breakString reads. Text fields must not contain "|" or
    ''' "\G#@", because the reader splits on them without escaping.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        'maker string is used to create the command line that will call the form from the ribbon bar
        'most of the data has been placed in data, the lightweight storge class
        'add fid at the start
        'then make a string from the layernames in data
        Dim s As String
        s = FID & csep
        With data
            ' Invariant culture with "#######0.###" keeps a dot as the decimal point and at most
            ' three decimals, so 2.5 gives "2.5" and 0.1234 gives "0.123".
            s += Trim(.txtDRowHeight.ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & csep
            s += .txtSHeadingLine1 & csep
            s += .txtSHeadingLine2 & csep
            s += .cboHeadingLayer & csep
            s += .cboHeadingStyle & csep
            s += Trim(.txtDHeadingHeight.ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & csep
            s += CStr(.txtIDrawingID) & csep
            s += .chkMergeWithDesign & csep
            s += .chkSeparateBand & csep
            s += .chkAnnotateDesign & csep
            s += .cboSUrfaceLabelStyle & csep
            s += .cboBandLabelStyle & csep
            s += CStr(.opttagselection) & csep
            ' The offsets use the default invariant format rather than the three-decimal pattern,
            ' so they keep full precision.
            s += .txtdleftoffset.ToString(System.Globalization.CultureInfo.InvariantCulture) & csep
            s += .txtdrightoffset.ToString(System.Globalization.CultureInfo.InvariantCulture) & csep
            s += .chkMergeWithPrevious & csep
            s += .cboCodeBand & csep
            s += CStr(.optBandSelection) & csep
        End With
        ' Every scalar field is followed by csep, so this marker comes right after a "|".
        ' breakString splits on this exact marker.
        s &= "\G#@"
        For Each ss As String In data.layerlist
            s &= ss & csep
        Next
        makeString = s
    End Function
    ReadOnly Property startChainage As Double
        Get
            Return 0
        End Get
    End Property
    ReadOnly Property endChainage As Double
        Get
            Return 0
        End Get

    End Property
    ''' <summary>
    ''' Written as the first field of makeString, ahead of the settings.
    ''' </summary>
    ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "sectionPlotLayers23"
        End Get
    End Property

    ''' <summary>
    ''' Marks the plot collection so its lines and text are written, takes the heading clearance
    ''' from profilePlotHeadingClearance, and starts with no merged layer plotters so the merge loop
    ''' has a list to walk.
    ''' </summary>
    Public Sub New()


        MyBase.New

        plotobjects.updateLines = True
        plotobjects.updateText = True
        headingCLearance = profilePlotHeadingClearance
        listOfmergesForLayers = New List(Of clsfrmxsectplotlayers23)
    End Sub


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
    ''' Reads and writes the same data field that is serialised by makeString and attached as
    ''' extended data in drawTheDataNow.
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
    ''' Shifts this item's graphics and labels to their sheet position and appends them to the
    ''' caller's list. Example: corner offset 10, page offset 100, xoffset 5 and sheet left 2 give
    ''' xTrans 117.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        Dim xd As clsDriveXDATA

        With cornerAdjustments
            plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft
            plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettings.sheetforxy.yleft
        End With
        xd = New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        ' The extended-data string built from the driveway and drawing IDs is attached to the main
        ' collection only.
        plotobjects.setOutXData = xd.makeString
        plotting.Add(plotobjects)
        If labelsPlotting IsNot Nothing Then
            With cornerAdjustments
                For Each T In labelsPlotting
                    T.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft
                    T.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettings.sheetforxy.yleft
                Next
            End With
            plotting.AddRange(labelsPlotting)
        End If
        ' Dropping the label list after handing it over stops the same labels being added again on
        ' a later call; the next plotting pass creates a new list on demand.
        labelsPlotting = Nothing
    End Sub

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function
    ''' <summary>
    ''' Stores the section and the settings objects that the later plotting methods dereference; the
    ''' sectionlist argument is not kept.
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
    ''' Packs band geometry, heading text and layer names into a clsProfilePlotHeadingValues object
    ''' and has drawHeadingAndFrame draw the heading and frame at this item's row and column.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
        Dim hv As clsProfilePlotHeadingValues
        ' Nothing is drawn unless the item is plotted in bands.
        If Not Me.plottedInBands Then Exit Sub
        If data.optBandSelection = 4 Then
            If headingplottedAlready = True Then Exit Sub
        End If
        hv = New clsProfilePlotHeadingValues
        With hv
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ' Needs basicSettingsProfile, so setCommonSettings must have run first.
            ._MaxXValue = basicSettingsProfile.maximumXValuePlotted
            ._lastPlotted = lastPlotted
            .txtSHeadingLine1 = data.txtSHeadingLine1
            .txtSHeadingLine2 = data.txtSHeadingLine2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSetting.data.cboBasicLineWorkLayer
            .leftxoffset = localSettings.xleftDrawText.plotted
            .rightXOffset = localSettings.xrightDrawText.plotted
        End With
        ' Without global settings the heading and top settings are passed as Nothing, while row
        ' and column still come from the local settings.
        If globalSettings IsNot Nothing Then
            modSectionProfileDrawing.drawHeadingAndFrame(hv, globalSettings.headingsSetting, Me.localSettings.rowNum, Me.localSettings.columnNum, globalSettings.topsettings)
        Else
            modSectionProfileDrawing.drawHeadingAndFrame(hv, Nothing, Me.localSettings.rowNum, Me.localSettings.columnNum, Nothing)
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
    ''' Rebuilds localOffsetList from the stored section's tagged points that fall between the left
    ''' and right text limits, then adds them to the local "Global" offset dictionary. Keys already
    ''' present are left alone, so entries added earlier take precedence.
    ''' </summary>
    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

        'altered to use offsets from sections rather than data in the section.
        'this is required for a fixed height widening section where the offsets dont extend to the ends of the widening
        If data.optBandSelection < 2 Then Exit Sub
        Dim pp As clsfrmprofilePlotChainagePosition
        'as in general offsets for a profile are determined by a design line, but we are using a 
        ' section sometimes, we have to get them from the localsettings sectionsatchainage
        Dim priority As Integer
        priority = 0
        Dim k As String
        Me.localOffsetList = New List(Of clsfrmprofilePlotChainagePosition)
        ' storedSection and its taggedpts must be set before this runs.
        For icx = 0 To storedSection.taggedpts.Count - 1
            ' A tolerance of 0.001 keeps points lying exactly on a limit; with limits -10 and 10,
            ' an offset of 10.0005 is still taken.
            If modStandardRoutines.inBetweenWithTolerance(Me.storedSection.taggedpts(icx).offset, localSettings.xleftDrawText.world, localSettings.xrightDrawText.world, 0.001) = True Then
                'option 0=design line, 1 is the crossing section 2 are any other
                'lines
                pp = New clsfrmprofilePlotChainagePosition(Me.data.txtIDrawingID)
                ' actualChainage holds the cross-section offset of the tag, not a chainage along
                ' the alignment.
                pp.actualChainage = Me.storedSection.taggedpts(icx).offset
                If Math.Abs(pp.actualChainage) < 0.001 Then
                    pp.priority = priority
                Else
                    pp.priority = 0
                End If
                localOffsetList.Add(pp)
            End If
            'add the offset to the list
        Next
        'added to stop vbcomp crashing
        Dim noOffsets As Integer = localOffsetList.Count - 1
        ' With no points inside the limits the dictionary is left unchanged.
        If noOffsets < 0 Then Exit Sub
        Dim thisi As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        'add design line ones first as highest priority
        thisi = localSettings.plotOffsetsSearchSortedDict("Global", True)
        ' Two passes add priority 10 entries before priority 0 entries, so when keys clash the
        ' higher-priority entry is the one that stays.
        For Each p2 In Me.localOffsetList
            If p2.priority = 10 Then
                k = p2.makeKey
                If thisi.ContainsKey(k) = False Then
                    thisi.Add(k, p2)
                End If
            End If
        Next
        For Each p2 In Me.localOffsetList
            If p2.priority = 0 Then
                k = p2.makeKey
                If thisi.ContainsKey(k) = False Then
                    thisi.Add(k, p2)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Must be called before the heading and vertical frame methods, which read the common
    ''' settings.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        Me.basicSettingsProfile = commonSettings

    End Sub


    Public Sub setUpData() Implements IMultiPlotting.setUpData
    End Sub

    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function

    ''' <summary>
    ''' Set by breakString once a command string has been parsed.
    ''' </summary>
    Private hasData As Boolean
    ''' <summary>
    ''' Holds every setting that makeString and breakString carry.
    ''' </summary>
    Public data As New clsfrmxsectplotlayers23Data
    ''' <summary>
    ''' Field separator for makeString and breakString; layer names and text fields must not contain
    ''' it.
    ''' </summary>
    Dim csep As String = "|"
    Public counterLocation As Integer
    Public section As clsSection2
    Public basicSetting As clsfrmProfBasics
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2
    Public plotobjects As New clsMyObjectCollection
    ''' <summary>
    ''' Signature produced by createLastSetting.
    ''' </summary>
    Public lastSetting As String
    ''' <summary>
    ''' Sections whose intersection lists clearIntersectData resets.
    ''' </summary>
    Public storedSections As clsFrmXsectPlotWidthsCalcs
    ''' <summary>
    ''' Source of the tagged intersection points used by returnOffsets, the merge step and design
    ''' annotation.
    ''' </summary>
    Public storedSection As clsSectionWidth
    Public selectedItems As List(Of clsTags)
    Public surfacelabelstyle As clsPlotDrawAllItems
    Public bandlabelstyle As clsPlotDrawAllItems
    Public labelscache As clsAutocadEntities
    ''' <summary>
    ''' Label collections created on demand by the plotting methods, then handed over and reset in
    ''' drawTheDataNow.
    ''' </summary>
    Private labelsPlotting As List(Of clsMyObjectCollection)
    ''' <summary>
    ''' While False, plotVerticalFrameAndTextSection gathers the points of every merged plotter into
    ''' plottedwithTagdata.
    ''' </summary>
    Public headingplottedAlready As Boolean
    ''' <summary>
    ''' Collects intersection points from merged plotters; it is not created here, so the owner must
    ''' assign a list before the section plot gathers merges into it.
    ''' </summary>
    Public plottedwithTagdata As List(Of clsTagsIntersection)
    ''' <summary>
    ''' Other plotters of this type whose tagged points share this item's band.
    ''' </summary>
    Public listOfmergesForLayers As List(Of clsfrmxsectplotlayers23)
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    Public dwgscan As New clsAutocadEntities
    Public previousSelection As String
    ''' <summary>
    ''' Offsets built by returnOffsets from tagged points inside the text limits.
    ''' </summary>
    Private localOffsetList As List(Of clsfrmprofilePlotChainagePosition)
    Public dsUnit As Dictionary(Of String, Object)


    ''' <summary>
    ''' Builds the text, line-only and right-aligned text styles from the basic settings and the
    ''' current band height, so setdefaultbandheight should run first or the styles get a height of
    ''' zero.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        Dim gap As Double
        gap = 1
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(gap, basicSetting.data.txtDTextAboveBelowOffset, 0, basicSetting.data.txtDTextStartEndOffset, Me.bandHeight, "0", "Standard", basicSetting.data.cboBasicLineWorkLayer)
        Dim blank As Double
        lineOnlyStyle = New clsPlotDrawAllItems
        ' blank is never assigned and so passes 0; the empty text and style names give a style
        ' that draws only linework.
        lineOnlyStyle.addPlotSettings(0, 0, blank, 0, Me.bandHeight, "", "", basicSetting.data.cboBasicLineWorkLayer)
        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(gap, basicSetting.data.txtDTextAboveBelowOffset, 0, basicSetting.data.txtDTextStartEndOffset, Me.bandHeight, "0", "Standard")
    End Sub

    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double
    Private headingCLearance As Double
    Private _bandHeight As Double
    Private _datumLevel As Double
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean
    ''' <summary>
    ''' Takes the x range from the line-drawing limits and asks the design section for the y range
    ''' inside it; it reports success unconditionally.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        minx = localSettings.xleftDrawLines.world
        maxx = localSettings.xrightdrawlines.world
        section.design.yRange(miny, maxy, minx, maxx)
        returnMaxMinVals = True
    End Function


    Public Sub maximumYatChainagePositions(position As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub

    ''' <summary>
    ''' For each shared offset position draws either a straight vertical or, on the last plotted
    ''' band where the label was shifted by more than 0.01, a three-part dog-leg joining the shifted
    ''' position to the true one.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim sl As clsAutocadLine
        Dim at As clsAutocadText


        For Each vv In basicSettingsProfile.plotOffsetsSearchSortedDict
            'if the cranking position <> original position....draw a line in crakcirect direction....if last section the length of the first cranking direction
            '...then the original position with ajustment for second
            If Math.Abs(vv.Value.crankedScalePosition - vv.Value.originalScaledPosition) > 0.01 And Me.lastPlotted = True Then
                Dim dy1, dy2 As Double
                dy1 = topLineY + basicSetting.data.txtDCrankingDistance1
                dy2 = topLineY + basicSetting.data.txtdCrankingDistance2
                sl = New clsAutocadLine
                sl.x1 = vv.Value.crankedScalePosition
                sl.x2 = sl.x1
                sl.y1 = Me.bottomLineY
                sl.y2 = dy1
                sl.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(sl)
                sl = New clsAutocadLine
                sl.x1 = vv.Value.crankedScalePosition
                sl.y1 = dy1
                sl.x2 = vv.Value.originalScaledPosition
                sl.y2 = dy2
                sl.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(sl)
                sl = New clsAutocadLine
                sl.x1 = vv.Value.originalScaledPosition
                sl.y1 = dy2
                sl.x2 = vv.Value.originalScaledPosition
                sl.y2 = vv.Value.maximumScaledYValue
                sl.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(sl)
            Else
                sl = New clsAutocadLine
                sl.x1 = vv.Value.crankedScalePosition
                sl.x2 = sl.x1
                sl.y1 = Me.bottomLineY
                ' Only the last plotted band extends the line up to the profile; other bands stop
                ' at their own top line.
                If Me.lastPlotted = True Then
                    sl.y2 = vv.Value.maximumScaledYValue
                Else
                    sl.y2 = topLineY
                End If

                sl.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(sl)
            End If
        Next
        Return

    End Sub

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub

    ''' <summary>
    ''' Converts each point of the section, from index 1 to ptCount, into plot coordinates and
    ''' appends it to the polyline. Offsets use a zero base and the x scale, and levels are placed
    ''' relative to the top line position and world datum with the y scale.
    ''' </summary>
    Private Sub addLinesToPoly(theSection As clsSection1, polyline As clsAutocadPolyLine)
        Dim tmpy As Double
        Dim tmpx As Double
        Dim tlevel As Double

        For jc = 1 To theSection.ptCount
            With theSection.xsectCLS(jc)
                'convert to scale
                tmpx = modStandardRoutines.plotmm(.offsetQZ, 0, 0, Me.globalSettings.scalex)
                tlevel = modStandardRoutines.plotmm(.levelQZ, Me.localSettings.positionOfTopLine, Me.localSettings.datumlevelWorld, Me.globalSettings.scaley)

                Dim temp As New Point2d(tmpx, tlevel)
                polyline.addNextPoint(temp)
            End With
        Next

    End Sub

    ''' <summary>
    ''' Lays out band labels at every offset position in the "Global" group, draws the leaders, and,
    ''' when design annotation is on, labels each tagged point at its level on the section.
    ''' </summary>
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection
        Dim sl As clsAutocadLine
        Dim at As clsAutocadText
        Dim tkey As New clsPlotLayers21ItemKey

        ' Bands must be plotted for anything here, including the verticals and annotation further
        ' down.
        If Not Me.plottedInBands Then Exit Sub
        'heading text is plotted as part of the band
        'so check that bands plotted
        If Me.bandHeight > 0.001 Then
            If data.optBandSelection = 2 Then
                Dim selectedOffsets As List(Of clsfrmprofilePlotChainagePosition)
                Dim o As clsOffsetGroup
                o = localSettings.plotOffsetsSearchSortedDict("", 1)
                selectedOffsets = Me.localOffsetList
                Dim lineplottedintersects As List(Of clsTagsIntersection)
                Dim templineint As clsTagsIntersection
                Dim tempsectionclass As clsSectionWidth
                'if we are not plotted heading aklready on the first
                'segment
                If headingplottedAlready = False Then
                    ' Gathering happens only while the heading is not yet plotted, so merged
                    ' plotters' points are added on that pass and not again later.
                    For Each c In listOfmergesForLayers
                        lineplottedintersects = c.storedSection.taggedpts
                        For Each p In lineplottedintersects
                            Me.plottedwithTagdata.Add(p)
                        Next
                    Next
                End If
                If Me.plottedwithTagdata.Count > -100 Then
                    ' Wraps the gathered points in a temporary section so that offsethere can find
                    ' the intersection at any offset position.
                    tempsectionclass = New clsSectionWidth
                    tempsectionclass.taggedpts = Me.plottedwithTagdata

                    If labelsPlotting Is Nothing Then labelsPlotting = New List(Of clsMyObjectCollection)
                    Dim aidrawing As Integer
                    aidrawing = 9999
                    If Me.plottedInBands = False Then Exit Sub

                    If bandHeight < 0.001 Then Exit Sub


                    o = localSettings.plotOffsetsSearchSortedDict("Global", 1)


                    Dim vlist As List(Of clsfrmprofilePlotChainagePosition)
                    ' Works on a copy of the group's values so they can be walked in order without
                    ' touching the group itself.
                    vlist = New List(Of clsfrmprofilePlotChainagePosition)
                    vlist.Capacity = o.offsetGroup.Count + 1
                    For Each vv In o.offsetGroup
                        vlist.Add(vv.Value)
                    Next
                    Dim showOffset As Double
                    Dim showMaxY As Double
                    Dim showLevel As Double
                    Dim atitle As Boolean
                    atitle = True

                    If labelsPlotting Is Nothing Then labelsPlotting = New List(Of clsMyObjectCollection)
                    Dim localLabelsPlotting As List(Of clsMyObjectCollection)
                    localLabelsPlotting = New List(Of clsMyObjectCollection)
                    aidrawing = Me.data.txtIDrawingID
                    'get all the text positions



                    For Each v In vlist
                        ' Each position is reset, then given a mode. With no intersection it draws
                        ' a line only; with an intersection but no style of its own it draws a
                        ' line with normal text; otherwise it uses the intersection's own label
                        ' style.
                        v.plotmode = whatToPlot.plotNothing
                        v.toplot.Clear()
                        'get the tagintersect class for our plot position
                        templineint = tempsectionclass.offsethere(v.actualChainage)
                        'try to next the style now....we are interested only in choosing the plotstyle in the tagdata
                        '....evrything
                        'else is handled in the plotting !!
                        If templineint Is Nothing Then
                            v.plotmode = whatToPlot.plotlineonly
                        Else
                            If templineint.plotstyle Is Nothing Then
                                v.plotmode = whatToPlot.plotlinetextnormal
                            Else
                                v.plotmode = whatToPlot.plotusingspecifiedlabelstyle
                                v.labelsStyleToUse = templineint.plotstyle
                            End If
                        End If
                        'if our position is the same as that at the lefmost side of the selection
                        'will definitely have to plot the text
                        'so set this sole item to plotnormal.....everything else will
                        'be controlled by the setting data...hence no tagphantom.plotstyle
                        If v.plotmode = whatToPlot.plotlinetextnormal Then
                            If Math.Abs(v.actualChainage - Me.localSettings.xleftDrawText.world) < 0.001 Then
                                v.plotmode = whatToPlot.plotlinetextnormal
                            End If
                        End If
                        'to save regenerating all the band data for every text we pass the first tagintersect
                        v.toplot.Clear()
                        Dim tagphantom As clsTagsIntersection
                        tagphantom = templineint
                        If templineint IsNot Nothing Then
                            v.toplot.Clear()
                            ' The band variables of the matched intersection are placed on the
                            ' position, so the label text can be filled in without rebuilding the
                            ' band data for each label.
                            addbanddata(v.toplot, templineint)
                        End If
                        v.plotted = True
                    Next
                    ' Hands every position to plotandcrank for the "Global" group, with
                    ' bandlabelstyle in both style slots and lineOnlyStyle for line-only
                    ' positions; the output collects in labelsPlotting.
                    plotandcrank("Global", topLineY, bottomLineY, labelsPlotting, basicSetting, globalSettings,
                                 localSettings, data.txtIDrawingID, labelscache, bandlabelstyle, lineOnlyStyle,
                                 bandlabelstyle, 0, "Default", vlist, 0)
                Else

                End If
            Else

            End If
        Else

        End If

        drawverticals()

        ' Annotation needs the flag set to "1", at least one tagged point, and a surface label
        ' style; otherwise nothing is added.
        If data.chkAnnotateDesign = "1" Then
            Dim selectedOffsets As List(Of clsfrmprofilePlotChainagePosition)
            selectedOffsets = New List(Of clsfrmprofilePlotChainagePosition)
            If storedSection.taggedpts.Count = 0 Then

            Else
                Dim profExtractoptions As RoadsDrainsCommunicator.clsPlotSettings99
                profExtractoptions = New RoadsDrainsCommunicator.clsPlotSettings99
                profExtractoptions.ignoreDelete = True
                ' The layout scales are reciprocals of the plot scales, so a scalex of 0.5 gives
                ' 2.
                profExtractoptions.layoutXScale = 1 / Me.globalSettings.scalex
                profExtractoptions.layoutYScale = 1 / Me.globalSettings.scaley
                profExtractoptions.layoutBandBottom = bottomLineY
                profExtractoptions.layoutBandTop = topLineY
                ' The mid line sits halfway between band edges, so 40 and 50 give 45.
                profExtractoptions.layoutBandMid = (bottomLineY + topLineY) / 2
                Dim tempX, topY As Double
                Dim tempKEY As String
                If labelsPlotting Is Nothing Then labelsPlotting = New List(Of clsMyObjectCollection)
                Dim drawingidcurr As Integer = 9999
                If surfacelabelstyle Is Nothing Then
                Else
                    For Each z In storedSection.taggedpts
                        tempKEY = clsACW.makeProfileKey(z.offset)
                        ' Clearing first stops variables from the previous point carrying over
                        ' into this label.
                        surfacelabelstyle.clearData()
                        addbanddata(surfacelabelstyle, z)
                        tempX = modStandardRoutines.plotmm(z.offset, 0, 0, Me.globalSettings.scalex)
                        ' Levels at or below -1E+30 count as missing, and the label is placed at
                        ' the top line position instead of at a scaled level.
                        If z.level > -1.0E+30 Then
                            topY = modStandardRoutines.plotmm(z.level, Me.localSettings.positionOfTopLine, Me.localSettings.datumlevelWorld, Me.globalSettings.scaley)
                        Else
                            topY = Me.localSettings.positionOfTopLine
                        End If
                        ' The key ties the label to the tagged entity's handle, the section
                        ' chainage and this row's drawing ID, and is attached to the label as its
                        ' extended data.
                        tkey.entityHandle = z.tagclass.objectHandle
                        tkey.chainage = Me.localSettings.chainage
                        tkey.rowID = Me.data.txtIDrawingID
                        Dim xout As String
                        xout = tkey.makestring
                        drawingidcurr = Me.data.txtIDrawingID
                        surfacelabelstyle.plot("LR-XD", labelsPlotting, False, drawingidcurr, tempX, topY, True, 0, xout, 1, -1, Nothing, labelscache, False, profExtractoptions, Nothing)
                    Next
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Draws a leader polyline from the band edge to the profile at each offset position. A top
    ''' band (bandLocation 2) draws on the first plotted row, and only when down-leaders are
    ''' switched on; any other band draws on the last plotted row.
    ''' </summary>
    Public Sub drawverticals()
        'draws down to profile lines at the top rather than all the way to the profile line at the bottom
        'when the band is at the top it can draw leaders downwards
        Dim plotDownwards As Boolean = False

        If bandLocation = 2 Then
            'drawing at the top
            If firstPlotted = False Then Exit Sub
            If globalSettings IsNot Nothing Then
                If globalSettings.topsettings IsNot Nothing Then
                    If globalSettings.topsettings.chkDrawDownLeaders = "1" Then
                        plotDownwards = True
                    End If
                End If
            End If
        Else
            If lastPlotted = False Then Exit Sub
        End If
        Dim o As clsOffsetGroup
        o = localSettings.plotOffsetsSearchSortedDict("", 0)
        If labelsPlotting Is Nothing Then labelsPlotting = New List(Of clsMyObjectCollection)
        Dim pl As clsAutocadPolyLine
        Dim mc As clsMyObjectCollection
        Dim posx As Double
        Dim plabeldata As clsPlotLayers21ItemKey
        plabeldata = New clsPlotLayers21ItemKey
        plabeldata.chainage = Me.localSettings.chainage
        plabeldata.entityHandle = "L"
        plabeldata.rowID = Me.data.txtIDrawingID
        Dim xout As String
        ' Positions whose maximum y is at or below -1E+29 have no profile value and get no leader.
        For Each p In o.offsetGroup
            If p.Value.actualMaxYValue > -1.0E+29 Then
                If bandLocation = 2 Then
                    If plotDownwards Then
                        Dim y1, y2 As Double
                        ' Max(0.001, ...) keeps the intermediate points apart even when a cranking
                        ' distance is zero. Example: bottom 20 with distances 2 and 5 gives points
                        ' at 20, 18, 15, then the profile.
                        y1 = bottomLineY - System.Math.Max(0.001, basicSetting.data.txtDCrankingDistance1)
                        y2 = bottomLineY - System.Math.Max(0.001, basicSetting.data.txtdCrankingDistance2)
                        posx = modStandardRoutines.plotmm(p.Value.actualChainage, 0, 0, Me.globalSettings.scalex)
                        plabeldata.offset = p.Value.actualChainage
                        ' The trailing "T" marks leaders drawn down from a top band; bottom-band
                        ' leaders end with an empty field.
                        xout = "LR-XB|" & Me.data.txtIDrawingID & "|" & plabeldata.makestring & "||T"
                        pl = New clsAutocadPolyLine
                        pl.addNextPoint(posx, Me.bottomLineY)
                        pl.addNextPoint(posx, y1)
                        pl.addNextPoint(posx, y2)
                        pl.addNextPoint(posx, modStandardRoutines.plotmm(p.Value.actualMaxYValue, Me.localSettings.positionOfTopLine, Me.localSettings.datumlevelWorld, Me.globalSettings.scaley))
                        pl.polyLineLayer = Me.basicSetting.data.cboBasicLineWorkLayer
                        mc = New clsMyObjectCollection
                        mc.updatePolyLines = True
                        mc.polylines.Add(pl)
                        mc.setOutXData = xout
                        Dim vl As List(Of clsMyObjectCollection)
                        vl = New List(Of clsMyObjectCollection)
                        vl.Add(mc)
                        labelsPlotting.Add(mc)
                        ' Registers the leader with the group's cranking at its x, so later
                        ' cranking can move it together with the label.
                        o.cranking.addPlotGroup(posx, vl, False, 1)
                    End If
                Else
                    Dim y1, y2 As Double
                    ' Here leaders rise above the top line; with top 50 and distances 2 and 5 they
                    ' pass 52 and 55 before reaching the profile level.
                    y1 = topLineY + System.Math.Max(0.001, basicSetting.data.txtDCrankingDistance1)
                    y2 = topLineY + System.Math.Max(0.001, basicSetting.data.txtdCrankingDistance2)
                    posx = modStandardRoutines.plotmm(p.Value.actualChainage, 0, 0, Me.globalSettings.scalex)
                    plabeldata.offset = p.Value.actualChainage
                    xout = "LR-XB|" & Me.data.txtIDrawingID & "|" & plabeldata.makestring & "||"
                    pl = New clsAutocadPolyLine
                    pl.addNextPoint(posx, Me.topLineY)
                    pl.addNextPoint(posx, y1)
                    pl.addNextPoint(posx, y2)
                    pl.addNextPoint(posx, modStandardRoutines.plotmm(p.Value.actualMaxYValue, Me.localSettings.positionOfTopLine, Me.localSettings.datumlevelWorld, Me.globalSettings.scaley))
                    pl.polyLineLayer = Me.basicSetting.data.cboBasicLineWorkLayer
                    mc = New clsMyObjectCollection
                    mc.updatePolyLines = True
                    mc.polylines.Add(pl)
                    mc.setOutXData = xout
                    Dim vl As List(Of clsMyObjectCollection)
                    vl = New List(Of clsMyObjectCollection)
                    vl.Add(mc)
                    labelsPlotting.Add(mc)
                    o.cranking.addPlotGroup(posx, vl, False, 1)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Loads the intersection's ten named values into a label style. The names match the list
    ''' overload, so a label template resolves the same way by either route.
    ''' </summary>
    Public Sub addbanddata(bandlabelstyle As clsPlotDrawAllItems, data As clsTagsIntersection)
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
    ''' Builds the same ten named values as text entries for a position's toplot list. Numbers are
    ''' converted with CStr and typed "D", and text is typed "S".
    ''' </summary>
    Public Sub addbanddata(toplot As List(Of clsTextAndSet), data As clsTagsIntersection)
        Dim ts As clsTextAndSet
        ts = New clsTextAndSet("plotlayAlignCh-1", CStr(data.chainage), "D", True)
        toplot.Add(ts)
        ts = New clsTextAndSet("plotlayOffset-2", CStr(data.offset), "D", True)
        toplot.Add(ts)
        ts = New clsTextAndSet("plotlayLevel-3", CStr(data.level), "D", True)
        toplot.Add(ts)
        ts = New clsTextAndSet("plotlayX-4", CStr(data.xint), "D", True)
        toplot.Add(ts)
        ts = New clsTextAndSet("plotlayY-5", CStr(data.yint), "D", True)
        toplot.Add(ts)
        ts = New clsTextAndSet("plotlayTagName-6", data.tagclass.tagText, "S", True)
        toplot.Add(ts)
        ts = New clsTextAndSet("plotlayAlignName-7", data.alignmentname, "S", True)
        toplot.Add(ts)
        ts = New clsTextAndSet("plotlayLayerName-8", data.tagclass.layer, "S", True)
        toplot.Add(ts)
        ts = New clsTextAndSet("plotlayENtityName-9", data.tagclass.objectType, "S", True)
        toplot.Add(ts)
        ts = New clsTextAndSet("plBlank", "", "S", True)
        toplot.Add(ts)
    End Sub
    ''' <summary>
    ''' Returns the band label style's text size, or 0 when no band label style is set.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        If Me.bandlabelstyle IsNot Nothing Then
            bandVerticalTextHeight = bandlabelstyle.textSize
        Else
        End If
    End Function

    ''' <summary>
    ''' This band adds nothing to the VC grade and length layout, so the position passes through
    ''' unchanged.
    ''' </summary>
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
    ''' A band under 0.002 collapses onto its bottom line; otherwise a bottom of 100 with height 8
    ''' puts the top at 108.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub

    ''' <summary>
    ''' Gives the band zero height when bands are omitted or the selection is not 2. Otherwise it
    ''' uses the stored row height, or the default passed in when the stored height is under 0.0001;
    ''' a default of 10 with row height 0 gives 10, and with row height 6 gives 6.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        If basicSetting.data.chkOmitBands = "1" Then
            _bandHeight = 0
        Else
            If data.optBandSelection = 2 Then
                If data.txtDRowHeight < 0.0001 Then
                    _bandHeight = bandHeight
                Else
                    _bandHeight = data.txtDRowHeight
                End If
            Else
                _bandHeight = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Measures both heading lines in the heading style and keeps the wider one. A blank line or a
    ''' heading height of 0.001 or less leaves that width at 0, so widths 40 and 55 give 55.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim l1, l2, LL3 As Double
        If basicSetting.data.chkOmitBands = "1" Then headingWidth = 0 : Exit Sub
        If Trim(data.txtSHeadingLine1) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtSHeadingLine1, data.cboHeadingStyle, data.txtDHeadingHeight, l1, LL3)
        End If
        If Trim(data.txtSHeadingLine2) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtSHeadingLine2, data.cboHeadingStyle, data.txtDHeadingHeight, l2, LL3)
        End If
        headingWidth = Math.Max(l1, l2)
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
    ''' True only when bands are not omitted and the band selection is 2; every band plotting method
    ''' checks this first.
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If basicSetting.data.chkOmitBands = "1" Then
                Return False
            Else
                If data.optBandSelection = 2 Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
    End Property

    Private _CurrentUsage As String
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

    Private _bandLocation As Integer
    ''' <summary>
    ''' drawverticals treats 2 as a band at the top of the sheet and any other value as a bottom
    ''' band.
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

    Public Property justAdded As Boolean

    Private _drawDownTopLeaders As Boolean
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

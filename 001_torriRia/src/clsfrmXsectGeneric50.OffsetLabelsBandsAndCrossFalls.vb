' Turns offset positions on a cross-section into band labels, spaces stacked labels apart with a
' cranking helper, reports this band's height, heading width, layers and datum to the band layout
' interfaces, and plots crossfall labels depending on where the sheet sits in the page grid. Each
' offset label follows the same path: its level is found on the section, wrapped in a
' clsTagsIntersection, loaded into a label style with addbanddata and plotted under a key string
' into labelsPlotting. The plotting methods share the fields plotobjects, labelsPlotting,
' topCranking, topLineY and bottomLineY. passInSectionClasses must run before any plotting,
' because plotting reads section, globalSettings, localSettings and basicSetting.
' setdefaultbandheight must run before computeRowPositions, because computeRowPositions works from
' _bandHeight and bottomLineY.
Option Compare Text
Imports System.Xml.Serialization
Imports Microsoft.VisualBasic.Compatibility
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports generalObjectCollector
Imports torriRia.torriRia
Imports RoadsDrainsCommunicator

Partial Public Class clsfrmXsectGeneric50
    Implements IXsectCollect
    Implements IMultiPlotting
    Implements iBand

    'used for all but last column band
    'using new data at the moment

    Sub plotDuplicateOffset(ByVal offsetValue As clsfrmprofilePlotChainagePosition,
     ByVal labelStyle As clsPlotDrawAllItems)
        Dim ct As Int32 = CInt(Val(newData.baseSettings.cboFiguresDecimal))
        Dim level As Double
        Dim vcid As Integer
        Dim offsetlevel As Double
        Dim plotaspect As Double
        Dim keyedItem As New clsPlotLayers21ItemKey
        ' Both output collections are replaced on every call, so labels from an earlier call are
        ' dropped; this method's labels end up in labelsPlotting.
        plotobjects = New clsMyObjectCollection
        labelsPlotting = New List(Of clsMyObjectCollection)
        Dim keyString As String
        Dim plotSetting As New clsPlotSettings99
        plotSetting.ignoreDelete = False
        ' The layout scales are the reciprocals of the sheet scales; for example, a scalex of 500
        ' gives a layoutXScale of 0.002.
        plotSetting.layoutXScale = 1 / globalSettings.scalex
        plotSetting.layoutYScale = 1 / globalSettings.scaley
        plotSetting.layoutBandBottom = bottomLineY
        plotSetting.layoutBandTop = topLineY
        ' The band midline is the average of the two band lines; for example, bottom 10 and top 30
        ' give 20.
        plotSetting.layoutBandMid = (bottomLineY + topLineY) * 0.5

        ' A new cranking helper is built on each call, using the text clearance from the basic
        ' settings, and it is set to place two clusters on top.
        topCranking = New clsGeneralCranky5
        topCranking.clearance = basicSetting.data.txtDTextAboveBelowOffset
        topCranking.TwoClusterStrategy = clsGeneralCranky5.eTwoClusterStrategy.eOnTop
        'lets rather use a list of offsetposition
        Dim intersectedSection As clsSection1 = offsetValue.section
        ' Only offsets inside the text drawing window, allowing a 0.001 tolerance, are labelled;
        ' any other offset is passed over without output.
        If inBetweenWithTolerance(offsetValue.actualChainage, localSettings.xleftDrawText.world, localSettings.xrightDrawText.world, 0.001) Then
            ' FindLevelOnSection returns the level and a code index through ByRef arguments; when
            ' it returns False, no label is made for this offset.
            If intersectedSection.FindLevelOnSection(offsetValue.actualChainage, level, vcid) Then
                Dim itemString As New clsTagsIntersection
                itemString.tagclass = New clsTags
                itemString.level = level
                itemString.offset = offsetValue.actualChainage
                itemString.chainage = localSettings.chainage
                itemString.alignmentname = localSettings.roadName
                itemString.tagclass.objectType = ""
                itemString.tagclass.layer = ""
                ' A positive vcid selects that code's label from xsectCLS. Zero or a negative
                ' value leaves the tag blank, and further down the blank tag becomes the "XX" key
                ' handle.
                If vcid > 0 Then
                    itemString.tagclass.tagText = intersectedSection.xsectCLS(vcid).desLabelQZ
                Else
                    itemString.tagclass.tagText = ""
                End If
                ' The plotting coordinates come from the section passed in through
                ' passInSectionClasses, not from intersectedSection.
                section.computeXY(itemString.offset, itemString.xint, itemString.yint)
                ' The label style is cleared before addbanddata, so it holds only this one
                ' intersection when it is plotted.
                labelStyle.clearData()
                addbanddata(labelStyle, itemString)
                'this routine creates the label style and makes the string from the given text
                'each offset is then cranked and then plot
                Select Case newData.labelStyles.cboCrankSettings
                    Case "Recompute", "Combine"
                        offsetlevel = 0
                        ' Levels at or below -1.0E+30 are treated as having no level, and the
                        ' label is then placed at the top line position. With any crank setting
                        ' other than these two, offsetlevel and plotaspect stay at the Double
                        ' default of zero.
                        If level > -1.0E+30 Then
                            plotaspect = plotmm(level, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                        Else
                            plotaspect = localSettings.positionOfTopLine
                        End If

                End Select
                ' A blank tag is replaced by "XX" so that the key never has an empty handle.
                keyedItem.entityHandle = itemString.tagclass.tagText
                If Trim(keyedItem.entityHandle) = "" Then
                    keyedItem.entityHandle = "XX"
                End If
                keyedItem.chainage = localSettings.chainage
                keyedItem.offset = offsetValue.actualChainage
                keyedItem.rowID = newData.baseSettings.txtIDrawingID
                ' The key string is read out before the page number, profile number and road plot
                ' id are set, so those later assignments cannot change keyString.
                keyString = keyedItem.makestring
                keyedItem.pageNumber = localSettings.pageNum
                keyedItem.profileNumber = localSettings.profileNumber
                keyedItem.roadPlotID = localSettings.roadPlotID
                Dim keyFigure As Integer = newData.baseSettings.txtIDrawingID
                ' This method plots straight into labelsPlotting on layer "LR-XS" and does not
                ' pass the result through the cranking helper.
                labelStyle.plot("LR-XS", labelsPlotting, False, keyFigure, offsetlevel, plotaspect, True, 0, keyString, 1, -1, Nothing, labelscache, False, plotSetting, Nothing)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Chooses the surface whose section is used, according to useGUID.
    ''' </summary>
    Function returnSection() As clsSection1
        If useGUID() = False Then
            Return normalSurface.section
        Else
            Return GUIDSurface.section
        End If
    End Function
    ''' <summary>
    ''' Plots a list of offset labels, each with its own label style and extra items. Each label is
    ''' registered with topCranking as its own group, and the stack is cranked once after the whole
    ''' list is done.
    ''' </summary>
    Sub plotMergedLists(ByVal offsetstoplot As List(Of clsfrmprofilePlotChainagePosition))
        Dim intersectedSection As clsSection1
        Dim offsetlevel As Double
        Dim plotaspect As Double
        Dim vcid As Integer
        Dim keyedItem As New clsPlotLayers21ItemKey
        Dim level As Double
        labelsPlotting = New List(Of clsMyObjectCollection)
        plotobjects = New clsMyObjectCollection
        Dim keyString As String
        Dim plotSetting As New clsPlotSettings99
        plotSetting.ignoreDelete = False
        plotSetting.layoutXScale = 1 / globalSettings.scalex
        plotSetting.layoutYScale = 1 / globalSettings.scaley
        plotSetting.layoutBandBottom = bottomLineY
        plotSetting.layoutBandTop = topLineY
        plotSetting.layoutBandMid = (bottomLineY + topLineY) * 0.5
        topCranking = New clsGeneralCranky5
        topCranking.clearance = basicSetting.data.txtDTextAboveBelowOffset
        topCranking.TwoClusterStrategy = clsGeneralCranky5.eTwoClusterStrategy.eOnTop
        'lets rather use a list of offsetposition

        For Each labelstoPLot In offsetstoplot

            ' The same window test is used as in plotDuplicateOffset; offsets outside the window
            ' add nothing to labelsPlotting or to the cranking stack.
            If inBetweenWithTolerance(labelstoPLot.actualChainage, localSettings.xleftDrawText.world, localSettings.xrightDrawText.world, 0.001) Then
                intersectedSection = labelstoPLot.section
                ' offsetlevel and plotaspect are declared outside the loop, so with a crank
                ' setting other than "Recompute" or "Combine" a label reuses the previous label's
                ' values (zero for the first label).
                If intersectedSection.FindLevelOnSection(labelstoPLot.actualChainage, level, vcid) Then
                    'calculates the level for the offset value
                    'the offset value is placed at compute position
                    'so need to calculate  intersected or line position point
                    'find code point
                    Dim labelStyle As clsPlotDrawAllItems = labelstoPLot.labelsStyleToUse
                    ' The label style comes from each position rather than from a parameter, so
                    ' different offsets in one list can use different styles.
                    Dim itemString As New clsTagsIntersection
                    itemString.tagclass = New clsTags
                    itemString.level = level
                    itemString.offset = labelstoPLot.actualChainage
                    itemString.chainage = localSettings.chainage
                    itemString.alignmentname = localSettings.roadName
                    itemString.tagclass.objectType = ""
                    itemString.tagclass.layer = ""
                    If vcid > 0 Then
                        itemString.tagclass.tagText = intersectedSection.xsectCLS(vcid).desLabelQZ
                    Else
                        itemString.tagclass.tagText = ""
                    End If
                    section.computeXY(itemString.offset, itemString.xint, itemString.yint)
                    labelStyle.clearData()
                    addbanddata(labelStyle, itemString)

                    ' The position's extra items are attached after addbanddata and before plot,
                    ' so they are included in this label's output.
                    labelStyle.extras = labelstoPLot.extraItems

                    'this routine crates the lable style and make the string from the given text
                    'each offset is then cranked and then plot
                    Select Case newData.labelStyles.cboCrankSettings
                        Case "Recompute", "Combine"
                            ' The position's original scaled position serves as the label's
                            ' placement and as its cranking position.
                            offsetlevel = labelstoPLot.originalScaledPosition
                            If level > -1.0E+30 Then
                                plotaspect = plotmm(level, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                            Else
                                plotaspect = localSettings.positionOfTopLine
                            End If
                    End Select
                    keyedItem.entityHandle = itemString.tagclass.tagText
                    If Trim(keyedItem.entityHandle) = "" Then
                        keyedItem.entityHandle = "XX"
                    End If
                    keyedItem.chainage = localSettings.chainage
                    keyedItem.offset = labelstoPLot.actualChainage
                    keyedItem.rowID = newData.baseSettings.txtIDrawingID
                    keyString = keyedItem.makestring
                    keyedItem.pageNumber = localSettings.pageNum
                    keyedItem.profileNumber = localSettings.profileNumber
                    keyedItem.roadPlotID = localSettings.roadPlotID
                    Dim keyFigure As Integer = newData.baseSettings.txtIDrawingID
                    ' Each label plots into a new list of its own, so its objects can be handed to
                    ' topCranking as one group before being added to labelsPlotting.
                    Dim objectplotted As New List(Of clsMyObjectCollection)
                    labelStyle.plot("LR-XS", objectplotted, False, keyFigure, offsetlevel, plotaspect, True, 0, keyString, 1, -1, Nothing, labelscache, False, plotSetting, Nothing)

                    ' The same offsetlevel is given to the cranking helper, so cranking moves the
                    ' group away from the place where it was plotted.
                    topCranking.addPlotGroup(offsetlevel, objectplotted, True, 0)
                    Me.labelsPlotting.AddRange(objectplotted)

                End If
            End If
        Next
        'crank the stack of labels

        topCranking.leftLimit = offsetstoplot(0).originalScaledPosition - 10
        ' The cranking limits are 10 taken from the first entry and 10 added to the last; for
        ' example, 120 and 480 give limits of 110 and 490. Index 0 is read even when no label was
        ' plotted, so the list must hold at least one entry.
        topCranking.rightlimit = offsetstoplot(offsetstoplot.Count - 1).originalScaledPosition + 10
        crankTheStuff(topCranking, True)
    End Sub

    ''' <summary>
    ''' Returns at once when no groups were added. Otherwise it cranks first and then adjusts the
    ''' plotted objects to the cranked positions, passing on the adjuststart flag.
    ''' </summary>
    Sub crankTheStuff(ByVal cranking As clsGeneralCranky5, ByVal adjuststart As Boolean)
        If cranking.Items.Count = 0 Then Exit Sub
        cranking.crankit()
        cranking.addjustplottedpositions(adjuststart)
    End Sub

    Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub

    ''' <summary>
    ''' The band's vertical text height is the figures text height from the base settings.
    ''' </summary>
    Function bandVerticalTextHeight() As Double Implements iBand.bandVerticalTextHeight, IMultiPlotting.bandVerticalTextHeight
        Return newData.baseSettings.txtdFiguresHeight
    End Function

    ''' <summary>
    ''' Passes lastPosition back unchanged, so this band does not move the running position.
    ''' </summary>
    Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions

        Return lastPosition
    End Function

    ''' <summary>
    ''' Stores references for later plotting. The parameter named section hides the field, so Me is
    ''' needed here, and sectionlist is not kept.
    ''' </summary>
    Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettings = xsectGlobals
        localSettings = xsectlocal
        basicSetting = formBasics
    End Sub

    Property RowPositionTop() As Double Implements iBand.RowPositionTop, IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(value As Double)
            topLineY = value
        End Set
    End Property

    Property RowPositionBottom() As Double Implements iBand.RowPositionBottom, IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(value As Double)
            bottomLineY = value
        End Set
    End Property

    Property bandHeight() As Double Implements iBand.bandHeight, IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property

    ''' <summary>
    ''' A band height under 0.002 collapses the band onto its bottom line. For example, bottom 50
    ''' with height 12 gives a top of 62, and height 0.001 gives a top of 50.
    ''' </summary>
    Sub computeRowPositions() Implements iBand.computeRowPositions, IMultiPlotting.computeRowPositions

        If _bandHeight < 0.002 Then

            topLineY = bottomLineY
        Else

            topLineY = bottomLineY + _bandHeight
        End If
    End Sub

    Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettingsProfile = commonSettings
    End Sub

    Property drawingID() As Int32 Implements IMultiPlotting.drawingID, IXsectCollect.drawingID
        Get
            Return newData.baseSettings.txtIDrawingID
        End Get
        Set(value As Int32)
            newData.baseSettings.txtIDrawingID = value
        End Set
    End Property
    ''' <summary>
    ''' The height is zero when bands are omitted, when the data source has a profile plot code, or
    ''' when band plotting is not ticked. Otherwise the stored height is used, unless it is below
    ''' 0.0001, in which case the default passed in is used; for example, stored 0 with default 15
    ''' gives 15, and stored 8 gives 8.
    ''' </summary>
    Sub setdefaultbandheight(ByVal bandHeight As Double) Implements iBand.setdefaultbandheight, IMultiPlotting.setdefaultbandheight

        If basicSetting.data.chkOmitBands = "1" Then
            _bandHeight = 0
            Exit Sub

        End If
        ' The stored height is read before the early exits but is only used in the final branch.
        Dim existingHeight As Double = newData.baseSettings.txtDBandHeight

        If profilePlotCodeFound(newData.baseSettings.optDataSource) Then
            _bandHeight = 0
            Exit Sub

        End If

        If basicSetting.data.chkOmitBands = "1" Then
            _bandHeight = 0
            Exit Sub
        End If
        If newData.baseSettings.chkPlotBand <> "1" Then
            _bandHeight = 0
        Else
            If existingHeight < 0.0001 Then
                _bandHeight = bandHeight
            Else
                _bandHeight = existingHeight
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each heading line is measured only when it is not blank and the heading height is over
    ''' 0.001. The width is the larger of the two, and w3 only takes the second output of textSize;
    ''' two blank lines give a width of 0.
    ''' </summary>
    Sub computeHeadingTextWidth() Implements iBand.computeHeadingTextWidth, IMultiPlotting.computeHeadingTextWidth
        Dim w1 As Double
        Dim w2 As Double
        Dim w3 As Double
        If basicSetting.data.chkOmitBands = "1" Then
            headingWidth = 0
            Return
        End If

        If Trim(newData.baseSettings.txtsHeadingLine1) <> "" And newData.baseSettings.txtdHeadingHeight > 0.001 Then clsACW.textSize(newData.baseSettings.txtsHeadingLine1, newData.baseSettings.cboHeadingTextStyle, newData.baseSettings.txtdHeadingHeight, w1, w3)
        If Trim(newData.baseSettings.txtsHeadingLine2) <> "" And newData.baseSettings.txtdHeadingHeight > 0.001 Then clsACW.textSize(newData.baseSettings.txtsHeadingLine2, newData.baseSettings.cboHeadingTextStyle, newData.baseSettings.txtdHeadingHeight, w2, w3)

        ' For example, widths of 42 and 35 give 42.
        headingWidth = Math.Max(w1, w2)
    End Sub
    Property HeadingTextWidthValue() As Double Implements iBand.HeadingTextWidthValue, IMultiPlotting.HeadingTextWidthValue
        Get

            Return headingWidth
        End Get
        Set(value As Double)

            headingWidth = value
        End Set
    End Property

    Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(value As Boolean)
            _firstPlotted = value
        End Set
    End Property

    Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(value As Boolean)
            _lastPlotted = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the same three tests that make setdefaultbandheight set a zero height, so a band that
    ''' is not plotted in bands also gets no height.
    ''' </summary>
    ReadOnly Property plottedInBands() As Boolean Implements iBand.plottingInBands, IMultiPlotting.plottedInBands
        Get
            If profilePlotCodeFound(newData.baseSettings.optDataSource) Then Return False
            If basicSetting.data.chkOmitBands = "1" Then
                Return False
            End If
            If newData.baseSettings.chkPlotBand <> "1" Then
                Return False
            End If
            Return True

        End Get

    End Property
    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(value As String)
            _CurrentUsage = value
        End Set
    End Property

    ''' <summary>
    ''' The three layers are returned in the order line, figures, heading, without removing blanks
    ''' or repeats.
    ''' </summary>
    Function returnLayers() As List(Of String) Implements IXsectCollect.returnLayers, IMultiPlotting.returnLayers
        Dim returnList As New List(Of String)
        'adds layers used by the functions
        returnList.Add(newData.baseSettings.cboLineLayer)
        returnList.Add(newData.baseSettings.cboFiguresLayer)
        returnList.Add(newData.baseSettings.cboHeadingLayer)

        Return returnList
    End Function

    ''' <summary>
    ''' Only answers when PlotLineWork is true. For the two centre-line settings, the standard
    ''' selection must match, compared in upper case, and miny becomes the normal surface level at
    ''' offset 0. For any other setting, miny becomes the low end of the section's y range over the
    ''' line drawing window. minx and maxx are ByVal, so the caller never sees them overwritten.
    ''' </summary>
    Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IXsectCollect.returnDatum, IMultiPlotting.returnDatum

        If PlotLineWork() Then
            If setting = "NS C.L." Then
                If UCase(newData.baseSettings.cboStandardSelection) <> "[EXISTING]" Then Return False
            End If
            If setting = "Design C.L." Then
                If UCase(newData.baseSettings.cboStandardSelection) <> "[DESIGN]" Then Return False
            End If

            ' A failed level lookup at offset 0 returns False and leaves miny as the caller passed
            ' it.
            If setting = "Design C.L." Or setting = "NS C.L." Then
                Dim vcid As Int32
                Dim isectionValue As clsSection1 = normalSurface.section
                Dim valueB As Double = 0

                If isectionValue.FindLevelOnSection(valueB, miny, vcid) = False Then Return False
            Else
                minx = localSettings.xleftDrawLines.world
                maxx = localSettings.xrightdrawlines.world

                Dim l1, h1 As Double

                ' yRange is skipped for layer data, so l1 and h1 stay 0. The same isLayer test
                ' below then stops miny from being set.
                If Not isLayer() Then
                    normalSurface.section.yRange(l1, h1, minx, maxx)
                End If
                ' A low value with magnitude 1.0E+14 or more is not used, and miny keeps the
                ' caller's value; True is still returned.
                If Not isLayer() AndAlso Math.Abs(l1) < 1.0E+14 Then

                    miny = l1
                End If
                Dim value As Double
                If Math.Abs(h1) < 1.0E+14 Then

                    value = h1
                End If

            End If
            Return True
        End If
        Return False
    End Function

    Property bandLocation() As Int32 Implements IXsectCollect.bandLocation, IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Int32)
            _bandLocation = value
        End Set
    End Property
    Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            ' The assigned value is ignored: any assignment stamps a new date string from
            ' clsDateString instead.
            Dim datestring As New clsDateString
            _editDateTime = datestring.makeDateString
        End Set
    End Property

    ''' <summary>
    ''' Only data source 2 adds anything. The advanced type picks which single data object goes into
    ''' the list, after its edit time is copied from dateTimeofEdit. "HTDIFF" and unlisted types add
    ''' nothing.
    ''' </summary>
    Function addXsectData(ByVal thelist As List(Of IXsectCollect)) As Int32 Implements IXsectCollect.addXsectData, IMultiPlotting.addXsectData
        Select Case newData.baseSettings.optDataSource
            Case 2
                Select Case newData.baseSettings.cboAdvancedType
                    Case "HTDIFF"
                    Case "BYLAY"
                        newData.dLayers.editTime = dateTimeofEdit
                        thelist.Add(newData.dLayers)
                    Case "BYSURF"
                        newData.dSUrface.editTime = dateTimeofEdit
                        ' The surface is marked as a datum only when a heading line contains
                        ' DATUM. An existing True flag is never cleared here.
                        If isDatum Then newData.dSUrface.isDatum = True
                        thelist.Add(newData.dSUrface)
                    Case "BYLINE"
                        newData.dRoadIndex.editTime = dateTimeofEdit
                        thelist.Add(newData.dRoadIndex)
                End Select

        End Select
    End Function

    Function imultiFunction11() As Int32 Implements IMultiPlotting.imultiFunction11

    End Function
    Function imultiFunction12() As Int32 Implements IMultiPlotting.imultiFunction12

    End Function
    Function imultiFunction13() As Int32 Implements IMultiPlotting.imultiFunction13

    End Function
    Function imultiFunction14() As Int32 Implements IMultiPlotting.imultiFunction14

    End Function
    Function imultiFunction15() As Int32 Implements IMultiPlotting.imultiFunction15

    End Function
    Function imultiFunction16() As Int32 Implements IMultiPlotting.imultiFunction16

    End Function
    Function imultiFunction17() As Int32 Implements IMultiPlotting.imultiFunction17

    End Function
    Function imultiFunction18() As Int32 Implements IMultiPlotting.imultiFunction18

    End Function
    Function imultiFunction19() As Int32 Implements IMultiPlotting.imultiFunction19

    End Function

    Property drawTopDownLeaders() As Boolean Implements IXsectCollect.drawTopDownLeaders, IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property

    ''' <summary>
    ''' True when either heading line contains "DATUM", in any case. Otherwise the getter reaches
    ''' its end and returns the Boolean default, False. The setter discards its value.
    ''' </summary>
    Property isDatum() As Boolean Implements IXsectCollect.isDatum
        Get
            If InStr(UCase(newData.baseSettings.txtsHeadingLine1), "DATUM", CompareMethod.Text) > 0 Then
                Return True
            Else
                If InStr(UCase(newData.baseSettings.txtsHeadingLine2), "DATUM", CompareMethod.Text) > 0 Then
                    Return True
                End If
            End If

        End Get
        Set(value As Boolean)
        End Set
    End Property

    Function isActive() As Int32 Implements IMultiPlotting.isActive

    End Function
    Function imultiFunction3() As Int32 Implements IMultiPlotting.imultiFunction3

    End Function
    Function imultiFunction4() As Int32 Implements IMultiPlotting.imultiFunction4

    End Function
    Function imultiFunction5() As Int32 Implements IMultiPlotting.imultiFunction5

    End Function
    Function imultiFunction6() As Int32 Implements IMultiPlotting.imultiFunction6

    End Function
    Function imultiFunction7() As Int32 Implements IMultiPlotting.imultiFunction7

    End Function
    Function imultiFunction8() As Int32 Implements IMultiPlotting.imultiFunction8

    End Function
    Function imultiFunction9() As Int32 Implements IMultiPlotting.imultiFunction9

    End Function

    ''' <summary>
    ''' Gathers up to four style names: the three line styles under "PLOTLAYERS" when label styles
    ''' are applied, and the surface style under "PLOTLAYERSSURFACE" when surface labels are on.
    ''' Blank names are skipped.
    ''' </summary>
    Function returnStyles() As List(Of clsGenericLabelStyleItem)
        Dim returnlist As New List(Of clsGenericLabelStyleItem)

        Dim item As clsGenericLabelStyleItem
        'linework
        If newData.labelStyles.chkApplyLabelStyle = "1" Then
            Dim style As String = Trim(newData.labelStyles.cboLabelStyle)
            If style <> "" Then
                item = New clsGenericLabelStyleItem(style, "PLOTLAYERS")
                returnlist.Add(item)
            End If
            style = Trim(newData.labelStyles.cboLeftLabelStyle)
            If style <> "" Then
                item = New clsGenericLabelStyleItem(style, "PLOTLAYERS")
                returnlist.Add(item)
            End If
            style = Trim(newData.labelStyles.cboLineLabelStyle)
            If style <> "" Then
                item = New clsGenericLabelStyleItem(style, "PLOTLAYERS")
                returnlist.Add(item)
            End If
        End If
        If newData.baseSettings.chkSurfaceLabels = "1" Then
            Dim style As String = Trim(newData.labelStyles.cboSUrfaceLabelStyle)
            If style <> "" Then
                item = New clsGenericLabelStyleItem(style, "PLOTLAYERSSURFACE")
                returnlist.Add(item)
            End If
        End If
        Return returnlist
    End Function

    ''' <summary>
    ''' Copies the crossfall text settings into fields that plotOneXFall passes on. The sheet's
    ''' place in the grid then decides between plotting every crossfall and plotting only the
    ''' differences list.
    ''' </summary>
    Sub plotCrossFalls()

        ' Exits before any settings are copied when there is no crossfall data.
        If crossFallData Is Nothing Then Exit Sub
        With newData.xfall

            If .chkShowXFalls <> "1" Then Exit Sub

            cboXFallDecimalPlaces = .cboxfalldecimals

            ' A blank decimal-places setting falls back to "2".
            If Trim(cboXFallDecimalPlaces) = "" Then cboXFallDecimalPlaces = "2"

            fontName = .cboxfalltextstyle

            textLayer = .cboxfalltextlayer

            tempHeight = .txtdxfallheight

            xfCharacterHeight = tempHeight

            maximumslope = .txtdxfallmax

            cboXFallTrailingZero = .chkRemoveTrailingZeros

            cboXFallTrailingDecimal = .chkRemoveTrailingDecimal
        End With
        ' "Turn off all crossfalls" wins over chkall, because it is tested first.
        If xfallsettingData IsNot Nothing Then
            With xfallsettingData
                If .cboXFALLSetting = "Turn off all crossfalls" Then Return
                If .chkall = "1" Then
                    plotall()
                    Return
                End If
            End With
        End If
        ' The column picks the flag group: the first column uses chkLB, chkLT and chkLM, the last
        ' column the chkR flags, and any other column the chkM flags. Within a group, the B flag
        ' covers row 1, the T flag the last row, and the M flag the rows between. A sheet that is
        ' both row 1 and the last row is tested against the B flag first, then the T flag.
        If xfallsettingData IsNot Nothing Then
            With localSettings
                If .columnNum = 1 Then

                    If xfallsettingData.chkLB = "1" And .rowNum = 1 Then
                        plotall()
                        Exit Sub
                    End If
                    If xfallsettingData.chkLT = "1" And .lastRow Then
                        plotall()
                        Exit Sub
                    End If
                    If xfallsettingData.chkLM = "1" And .rowNum > 1 And Not .lastRow Then
                        plotall()
                        Exit Sub
                    End If
                Else
                    ' The first-column branch is tested before this one, so a single-column layout
                    ' always uses the left flags.
                    If .lastColumn = True Then
                        If xfallsettingData.chkRB = "1" And .rowNum = 1 Then
                            plotall()
                            Exit Sub
                        End If
                        If xfallsettingData.chkRT = "1" And .lastRow Then
                            plotall()
                            Exit Sub
                        End If
                        If xfallsettingData.chkRM = "1" And .rowNum > 1 And Not .lastRow Then
                            plotall()
                            Exit Sub
                        End If
                    Else
                        If xfallsettingData.chkMB = "1" And .rowNum = 1 Then
                            plotall()
                            Exit Sub
                        End If
                        If xfallsettingData.chkMT = "1" And .lastRow Then
                            plotall()
                            Exit Sub
                        End If
                        If xfallsettingData.chkMM = "1" And .rowNum > 1 And Not .lastRow Then
                            plotall()
                            Exit Sub
                        End If
                    End If
                End If

            End With
        Else
            ' Without setting data, only the first row of the first column plots every crossfall.
            ' Every other sheet falls through to the differences list.
            If localSettings.columnNum = 1 Then
                If localSettings.rowNum = 1 Then
                    plotall()
                    Return
                End If

            End If
        End If

        ' The differences list is the fallback for every sheet that did not plot everything above.
        If crossFallData.differences.Count = 0 Then Exit Sub

        For Each xfall In crossFallData.differences
            plotOneXFall(xfall)
        Next
    End Sub
    ''' <summary>
    ''' Labels one crossfall with the crossfall band's routine, given this band's settings, sheet
    ''' and plot objects.
    ''' </summary>
    Private Sub plotOneXFall(xfall As clsfrmXsectPlotXfall0)
        ' A new crossfall band object is made for each crossfall. It shares this band's
        ' plotobjects collection, so its output is added here.
        Dim band As New clsfrmxsectplotXfalls15 With {.globalSettings = globalSettings, .localSettings = localSettings,
            .plotobjects = plotobjects, .fontName = fontName, .textLayer = textLayer, .xfCharacterHeight = xfCharacterHeight}
        band.data.txtDXFallMaxSlope = maximumslope
        band.data.cboXFallDecimalPlaces = cboXFallDecimalPlaces
        band.data.cboXFallTrailingZero = cboXFallTrailingZero
        band.data.cboXFallTrailingDecimal = cboXFallTrailingDecimal
        band.plotOneXFall(xfall, False, newData.xfall)
    End Sub
    Private Sub plotall()
        For Each xfall In crossFallData.xfalllist
            ' plotall takes its crossfalls from xfalllist, not from the differences list, and
            ' skips any entry whose Value is Nothing.
            If xfall.Value Is Nothing Then Continue For
            plotOneXFall(xfall.Value)
        Next
    End Sub


End Class

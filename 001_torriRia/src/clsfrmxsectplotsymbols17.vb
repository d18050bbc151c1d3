' Places block symbols, and optional text labels, at design code points on one cross section, as a
' plot item behind IMultiPlotting. The settings travel as a single string: makeString writes them
' and breakString reads them back into data.SYmbols, a 1-based array whose slot 0 is not used.
' passInSectionClasses must run before plotVerticalFrameAndTextSection or returnMaxMinVals,
' because both read section, localSettings and globalSettings. Plotting fills plotobjects with
' blocks and labelsObjectsPlot with labels. drawTheDataNow then shifts both onto the sheet,
' appends them to the caller's list and drops the label list.
Option Compare Text
Imports RoadsDrainsCommunicator

Public Class clsfrmxsectplotsymbols17
    Implements IMultiPlotting

    Dim headingWidth As Double
    Dim basicSettingsProfile As clsFrmProfilePlotCommonData
    Dim _bandHeight As Double
    Dim _datumLevel As Double
    ''' <summary>
    ''' Band row positions, set through RowPositionBottom/RowPositionTop or computeRowPositions.
    ''' Label plotting passes them on as the band bottom, top and mid.
    ''' </summary>
    Dim bottomLineY As Double
    Dim topLineY As Double
    Dim datum As Double
    ''' <summary>
    ''' Created in the constructor and collects every block placed by
    ''' plotVerticalFrameAndTextSection. drawTheDataNow hands this same object to the caller's list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Dim headingCLearance As Double
    Dim _firstPlotted As Boolean
    Dim _lastPlotted As Boolean
    Public section As clsSection2
    Public basicSetting As clsfrmProfBasics
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2
    Public labelscache As clsAutocadEntities

    ''' <summary>
    ''' Stays Nothing until the first label is plotted, and is reset to Nothing after drawTheDataNow
    ''' has passed it on.
    ''' </summary>
    Dim labelsObjectsPlot As List(Of clsMyObjectCollection)

    Public data As New clsfrmxsectplotsymbols17Data
    Dim _CurrentUsage As String
    Dim _editDateTime As String
    Dim _bandLocation As Integer
    Dim _drawDownTopLeaders As Boolean

    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList
        'not needed and not needed in profile

    End Function
    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList
        'not needed and not needed in profile

    End Function

    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList
        'not needed and not needed in profile

    End Function

    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed
        'not used here

    End Function
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        Dim counter As Integer
        ' A record with too few fields raises an error on the failing assignment. Execution
        ' resumes at the next statement, so that field keeps its earlier value instead of aborting
        ' the whole read.
        On Error Resume Next
        Dim alldata() As String
        Dim j1() As String
        Dim i As String
        Dim i1() As String
        alldata = Split(param, "\G#@")

        ' j1(0) holds the FID and is ignored; only the drawing ID and the layer are read.
        j1 = Split(alldata(0), "|")
        data.txtIDrawingID = Val(j1(1))
        data.cboSymbolLayer = j1(2)

        ' The trailing "\#@" leaves an empty last element, which the blank check below skips.
        j1 = Split(alldata(1), "\#@")
        counter = 0
        ' Sized for every split element plus spare room, with slot 0 unused. It is trimmed to the
        ' real count once parsing ends.
        ReDim data.SYmbols(UBound(j1) + 2)
        For Each i In j1
            If Trim(i) <> "" Then
                i1 = Split(i, "|")
                counter = counter + 1
                With data.SYmbols(counter)
                    .startChain = Val(i1(0))
                    .endChain = Val(i1(1))
                    .code = i1(2)
                    .Symbol = i1(3)
                    .scalebyX = Val(i1(4))
                    .scalebyY = Val(i1(5))
                    .xoffset = Val(i1(6))
                    .yoffset = Val(i1(7))
                    .labelStyle = Trim(i1(8))
                End With
            End If
        Next i
        ' Shrinks the array so that UBound equals the number of records stored. With no records it
        ' becomes a one-slot array, and callers' 1-to-UBound loops do nothing.
        ReDim Preserve data.SYmbols(counter)
    End Sub

    'consider renaming as distanceFromBottomLine
    Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            'not used
        End Get
        Set(value As Double)
            'not used
        End Set
    End Property

    ''' <summary>
    ''' Every object has the same translation: corner offset plus page offset plus the passed offset
    ''' plus the sheet's left x/y. Labels get the same shift as blocks, so they stay aligned.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        With cornerAdjustments
            plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft
            plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettings.sheetforxy.yleft
        End With
        ' Tags the symbol objects with the driveway ID and this item's drawing ID.
        Dim xData As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = xData.makeString
        plotting.Add(plotobjects)

        If labelsObjectsPlot IsNot Nothing Then
            If labelsObjectsPlot.Count > 0 Then

                With cornerAdjustments
                    For Each i1 In labelsObjectsPlot
                        i1.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft
                        i1.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettings.sheetforxy.yleft
                    Next
                End With

                plotting.AddRange(labelsObjectsPlot)
            End If
            ' Cleared even when empty, so the next section starts a fresh list;
            ' plotVerticalFrameAndTextSection recreates it on demand.
            labelsObjectsPlot = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Written as the first field by makeString; breakString does not check it.
    ''' </summary>
    ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "sectionplotSymbols17"
        End Get
    End Property


    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS
        'not needed in X sections or multi
    End Sub

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed
        'not used in X sectionstexts

    End Function
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Return "Symbols"

    End Function
    ''' <summary>
    ''' Every field and every record is closed by a delimiter, so each record carries an extra empty
    ''' field after labelStyle. breakString reads only indexes 0 to 8, which makes that extra field
    ''' harmless.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim param As String
        Dim i As Integer
        param = FID & "|" & data.txtIDrawingID & "|" & data.cboSymbolLayer & "|"

        Dim txt As String = ""
        ' Starts at 1 because slot 0 of data.SYmbols is never filled.
        For i = 1 To UBound(data.SYmbols)
            With data.SYmbols(i)
                txt = txt & .startChain & "|" & .endChain & "|" & .code & "|" & .Symbol & "|"
                txt = txt & .scalebyX & "|" & .scalebyY & "|" & .xoffset & "|" & .yoffset & "|"
                txt = txt & .labelStyle & "|"
                txt = txt & "\#@"
            End With
        Next
        ' The separator is added even when there are no symbols, so the header can always be split
        ' off by breakString.
        param = param & "\G#@" & txt

        Return param
    End Function
    Public Sub maximumYatChainagePositions(position As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions
        'need both these routines to initialise variables used in other routines and they are allways called in order


    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        'never called as only when drawing a profile


    End Sub

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
        'no code needed

    End Sub
    Public Sub plotMidBand(ByVal drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand
        'not applicable here
    End Sub
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub
    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
    End Sub
    Public Sub plotTopBand(ByVal drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand
        'not used here
    End Sub

    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        'not needed for profile
    End Sub

    ''' <summary>
    ''' A symbol is drawn only when the current chainage lies in its start to end range and its code
    ''' exists in the section design. The block is placed at the code point moved by the symbol's
    ''' own x/y offsets. The label is placed at the unmoved code point.
    ''' </summary>
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection


        Dim blk As clsAutocadBlock

        Dim code As Integer
        Dim width As Double
        Dim yOffset As Double
        Dim i As Integer
        For i = 1 To UBound(data.SYmbols)
            ' The 0.001 tolerance lets a section exactly at a range end, give or take rounding,
            ' still match.
            If inBetweenWithTolerance(localSettings.chainage, data.SYmbols(i).startChain, data.SYmbols(i).endChain, 0.001) Then
                ' Fills code (the index used for xsectCLS below), width (the horizontal offset)
                ' and yOffset (the level) of the matching design code.
                If section.design.findCODE(data.SYmbols(i).code, code, width, yOffset) Then
                    blk = New clsAutocadBlock
                    blk.name = data.SYmbols(i).Symbol
                    ' A blank symbol name skips the block, but a label can still be plotted for
                    ' the same code.
                    If Trim(blk.name) <> "" Then
                        ' The base scale is the inverse of the plot scale. Example: scalex 0.5
                        ' gives 2; a scalebyX of 1.5 then makes it 3.
                        blk.xScale = 1.0# / globalSettings.scalex
                        blk.yScale = 1.0# / globalSettings.scaley
                        ' Factors of 0.001 or less, including 0 from an unset field, leave the
                        ' base scale unchanged.
                        If data.SYmbols(i).scalebyX > 0.001 Then blk.xScale = blk.xScale * data.SYmbols(i).scalebyX
                        If data.SYmbols(i).scalebyY > 0.001 Then blk.yScale = blk.yScale * data.SYmbols(i).scalebyY

                        ' Horizontal positions are measured from offset 0, so there is no origin
                        ' or datum shift.
                        blk.x = plotmm(width + data.SYmbols(i).xoffset, 0.0#, 0.0#, globalSettings.scalex)
                        ' Vertical positions are taken relative to the top line position and the
                        ' world datum level, at the vertical scale.
                        blk.y = plotmm(yOffset + data.SYmbols(i).yoffset, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                        blk.blockLayer = data.cboSymbolLayer
                        plotobjects.blocks.Add(blk)
                    End If

                    ' A label is drawn only when a label style is named and that style exists in
                    ' zdat.localPlotItems.
                    If Trim(data.SYmbols(i).labelStyle) <> "" Then
                        'see if there is some data and plot it


                        Dim ipoff As New clsPlotSettings99


                        ' The layout scales and band lines handed to the style match the block
                        ' scaling above, so labels come out at the same plot scale.
                        ipoff.ignoreDelete = True
                        ipoff.layoutXScale = 1.0# / globalSettings.scalex
                        ipoff.layoutYScale = 1.0# / globalSettings.scaley
                        ipoff.layoutBandBottom = bottomLineY
                        ipoff.layoutBandTop = topLineY
                        ipoff.layoutBandMid = (bottomLineY + topLineY) * 0.5

                        ' The key combines the section chainage, the fixed tag "S" and this item's
                        ' drawing ID.
                        Dim itemkey As New clsPlotLayers21ItemKey
                        itemkey.chainage = localSettings.chainage
                        itemkey.entityHandle = "S"
                        itemkey.rowID = data.txtIDrawingID
                        Dim key As String = itemkey.makestring
                        Dim plotstyle As clsPlotDrawAllItems
                        plotstyle = zdat.localPlotItems.getstyle(data.SYmbols(i).labelStyle)
                        If plotstyle IsNot Nothing Then


                            ' The list is created lazily, so drawTheDataNow adds nothing when no
                            ' label was plotted.
                            If labelsObjectsPlot Is Nothing Then labelsObjectsPlot = New List(Of clsMyObjectCollection)

                            Dim tgclass As New clsTagsIntersection
                            tgclass.tagclass = New clsTags
                            tgclass.level = yOffset
                            tgclass.offset = width
                            tgclass.chainage = localSettings.chainage
                            tgclass.alignmentname = localSettings.roadName
                            tgclass.tagclass.objectType = ""
                            tgclass.tagclass.layer = ""
                            ' Uses the design label of the code found by findCODE as the tag text;
                            ' layer and object type stay empty.
                            tgclass.tagclass.tagText = section.design.xsectCLS(code).desLabelQZ
                            ' Fills xint/yint with the world coordinates of the code's offset on
                            ' this section.
                            section.computeXY(tgclass.offset, tgclass.xint, tgclass.yint)
                            Dim listSettings As New List(Of clsTextAndSet)
                            addbanddata(listSettings, tgclass)


                            ' The style's variables are cleared first, so values from an earlier
                            ' symbol do not carry into this label.
                            plotstyle.clearData()
                            For Each item1 In listSettings
                                ' dType decides whether a value is loaded as text or as a number;
                                ' "D" entries go through Val.
                                Select Case item1.dType
                                    Case "S"
                                        plotstyle.addToPlotVarString(item1.settingName, item1.text)
                                    Case "D"
                                        plotstyle.addToPlotVarDouble(item1.settingName, Val(item1.text))
                                End Select
                            Next

                            'no rotation but if we want we could rotate it similiar to headings and makestring etc
                            Dim xmm As Double = plotmm(width, 0.0#, 0.0#, globalSettings.scalex)
                            ' Unlike the block, these positions leave out the symbol's
                            ' xoffset/yoffset, so the label sits on the code point itself.
                            Dim ymm As Double = plotmm(yOffset, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)

                            ' Output goes into labelsObjectsPlot, not plotobjects, so it is
                            ' positioned separately in drawTheDataNow.
                            plotstyle.plot("LR-XB", labelsObjectsPlot, False, data.txtIDrawingID, xmm, ymm, True, 0, key, 1.0#, -1, Nothing, labelscache, False, ipoff, Nothing)
                        End If
                    End If
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Builds the fixed set of named variables a label style can read: chainage, offset, level, x,
    ''' y, tag name, alignment name, layer and entity name, plus an empty "plBlank". Numbers are
    ''' tagged "D" and text "S".
    ''' </summary>
    Public Sub addbanddata(toplot As List(Of clsTextAndSet), tagdata As clsTagsIntersection)

        Dim item As New clsTextAndSet(tagdata.chainage, "plotlayAlignCh-1", "D")
        toplot.Add(item)
        item = New clsTextAndSet(tagdata.offset, "plotlayOffset-2", "D")
        toplot.Add(item)
        item = New clsTextAndSet(tagdata.level, "plotlayLevel-3", "D")
        toplot.Add(item)
        item = New clsTextAndSet(tagdata.xint, "plotlayX-4", "D")
        toplot.Add(item)
        item = New clsTextAndSet(tagdata.yint, "plotlayY-5", "D")
        toplot.Add(item)
        item = New clsTextAndSet(tagdata.tagclass.tagText, "plotlayTagName-6", "S")
        toplot.Add(item)
        item = New clsTextAndSet(tagdata.alignmentname, "plotlayAlignName-7", "S")
        toplot.Add(item)
        item = New clsTextAndSet(tagdata.tagclass.layer, "plotlayLayerName-8", "S")
        toplot.Add(item)
        item = New clsTextAndSet(tagdata.tagclass.objectType, "plotlayENtityName-9", "S")
        toplot.Add(item)
        item = New clsTextAndSet("", "plBlank", "S")
        toplot.Add(item)

    End Sub

    ''' <summary>
    ''' Gives the vertical extent of the symbols drawn at this chainage whose code offset lies
    ''' between minx and maxx. minx and maxx act only as a filter and are not changed. It returns
    ''' False when nothing qualifies.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        'plot and code are not needed
        Dim code As Integer
        Dim width As Double
        Dim yoffset As Double
        Dim validData As Boolean = False
        ' Start values that any real level replaces. When the result is False, they come back as
        ' 1e30 and -1e30.
        miny = 1.0E+30
        maxy = -1.0E+30
        Dim i As Integer
        For i = 1 To UBound(data.SYmbols)
            If inBetweenWithTolerance(localSettings.chainage, data.SYmbols(i).startChain, data.SYmbols(i).endChain, 0.001) Then
                Dim symb As clsXsectRetainingSymbol1
                ' A symbol without a size entry is left out of the extent, even though it may
                ' still be drawn.
                symb = zdat.xsectSymbolSize.findsymbol(data.SYmbols(i).Symbol)
                If symb IsNot Nothing Then

                    If section.design.findCODE(data.SYmbols(i).code, code, width, yoffset) Then
                        'they are grounddatum heights (above or below) without any adjustments up or down or by using existing ground datum values (like below kerb datum)

                        If inBetweenWithTolerance(width, minx, maxx, 0.001) Then

                            'compute bottom of symbol
                            Dim level1 As Double

                            ' The bottom of the symbol is the code level plus the symbol's y
                            ' offset minus its height. Example: level 100, yoffset 0.5, height 2
                            ' gives 98.5. The top is not computed, so maxy also receives this
                            ' bottom value.
                            level1 = yoffset + data.SYmbols(i).yoffset - symb.height
                            miny = Math.Min(miny, level1)

                            maxy = Math.Max(maxy, level1)
                            validData = True
                        End If
                    Else
                        'only need to read the label if the code symbol is correctly found
                    End If
                End If
            End If
        Next
        Return validData
    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        'not needed
    End Function
    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets
        'not needed here as there are no fixed bands
    End Sub
    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets
        'not used here
    End Sub
    Public Sub setUpData() Implements IMultiPlotting.setUpData
        'can do all this when we plot it

    End Sub
    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

        'not used for retaining walls
    End Function


    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight

        Return 0.0#
    End Function

    Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions

        'not used

        Return lastPosition
    End Function

    ''' <summary>
    ''' Stores the section context that the plotting and extent methods read. It must run first for
    ''' each section.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        Me.globalSettings = xsectGlobals
        Me.localSettings = xsectlocal
        Me.basicSetting = formBasics
    End Sub

    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return Me.topLineY
        End Get
        Set(value As Double)
            Me.topLineY = value
        End Set
    End Property

    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return Me.bottomLineY
        End Get
        Set(value As Double)
            Me.bottomLineY = value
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
    ''' Uses the current bottomLineY, so the bottom position must be set before this is called.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        ' A band height below 0.002 counts as zero, so top and bottom coincide.
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If

    End Sub

    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        Me.basicSettingsProfile = commonSettings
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
    ''' The passed height is not stored. Only when bands are omitted ("1") is _bandHeight forced to
    ''' 0; otherwise it keeps its current value.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        'needed as we can change the overall heights of the printed area. eg the bottom line is at a specific level. Then make all the bands small
        'eg if chainage string then make bandheight larger as we might have the text vertical and long
        If basicSetting.data.chkOmitBands = "1" Then
            _bandHeight = 0.0#
            'omit spaces
        Else

        End If
    End Sub
    ''' <summary>
    ''' Symbols have no heading text, so the width is always zero.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        headingWidth = 0.0#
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
    ''' Always False, so this item does not take part in band layout.
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' updateBlock is set on the block collection before any symbols are added.
    ''' </summary>
    Public Sub New()
        plotobjects = New clsMyObjectCollection
        plotobjects.updateBlock = True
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
        Return Nothing
    End Function

    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property

    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        'does nothing here. We add or change
    End Sub

    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum
        'not really applicable here
        Return False
    End Function

    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Integer)
            _bandLocation = value
        End Set
    End Property

    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData
        'not needed
    End Function
    Public Function imultiFunction11() As Integer Implements IMultiPlotting.imultiFunction11
        'not needed

    End Function

    Public Function imultiFunction12() As Integer Implements IMultiPlotting.imultiFunction12
        'no code
    End Function

    Public Function imultiFunction13() As Integer Implements IMultiPlotting.imultiFunction13
        'no code
    End Function

    Public Function imultiFunction14() As Integer Implements IMultiPlotting.imultiFunction14
        'no code
    End Function

    Public Function imultiFunction15() As Integer Implements IMultiPlotting.imultiFunction15
        'no code
    End Function

    Public Function imultiFunction16() As Integer Implements IMultiPlotting.imultiFunction16
        'no code
    End Function

    Public Function imultiFunction17() As Integer Implements IMultiPlotting.imultiFunction17
        'no code
    End Function

    Public Function imultiFunction18() As Integer Implements IMultiPlotting.imultiFunction18
        'no code
    End Function

    Public Function imultiFunction19() As Integer Implements IMultiPlotting.imultiFunction19
        'nocode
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
        'no code

    End Function

    Public Function imultiFunction3() As Integer Implements IMultiPlotting.imultiFunction3
        'no code
    End Function

    Public Function imultiFunction4() As Integer Implements IMultiPlotting.imultiFunction4
        'no code
    End Function

    Public Function imultiFunction5() As Integer Implements IMultiPlotting.imultiFunction5
        'nocode
    End Function

    Public Function imultiFunction6() As Integer Implements IMultiPlotting.imultiFunction6
        'nocode
    End Function

    Public Function imultiFunction7() As Integer Implements IMultiPlotting.imultiFunction7
        'nocode
    End Function

    Public Function imultiFunction8() As Integer Implements IMultiPlotting.imultiFunction8
        'no code
    End Function

    Public Function imultiFunction9() As Integer Implements IMultiPlotting.imultiFunction9
        'nocode
    End Function
    ''' <summary>
    ''' Replaces the symbol list with lines from a file when the first symbol's name contains
    ''' "FROMFILE". The file's entries go in after slot 1, which keeps the marker entry itself.
    ''' </summary>
    Public Sub readSymbolFromFile(roadname As String)
        ' Does nothing when there are no symbols at all.
        If UBound(data.SYmbols) >= 1 Then
            Dim symbolname As String = Trim(UCase(data.SYmbols(1).Symbol))
            If InStr(symbolname, "FROMFILE", CompareMethod.Text) > 0 Then
                ' The file name is the data folder plus the road name, with an optional "-n" and
                ' then ".symfudge". Example: "FromFile-4" on road "Main" gives
                ' "<datafolder>Main-4.symfudge".
                Dim filename As String = pbFixed(zdat.filePaths.datafolder) & roadname
                Dim i As Integer = InStr(symbolname, "-") 'for 'FromFile-4' we do all the code 4
                If i > 0 Then
                    ' Val reads the digits after the first "-". With nothing after it, Val returns
                    ' 0, which gives "-0".
                    i = Val(Mid(symbolname, i + 1))
                    filename = filename & "-" & i.ToString
                End If
                filename = filename & ".symfudge"
                ' A missing file only shows a message; the symbol list is left as it was.
                If PBFileExists(filename) Then
                    'open the file
                    Dim str As String() = System.IO.File.ReadAllLines(filename)
                    ' Grows the array to at least the number of lines plus spare room, and keeps
                    ' the existing entries, slot 1 included.
                    ReDim Preserve data.SYmbols(UBound(str) + 5)
                    'read the data
                    Dim counter As Integer = 1
                    ' The scales, offsets and label style are fixed for every line read; only the
                    ' chainages, code and symbol come from the file.
                    Dim dataitem As SymbolListTYPE
                    dataitem.scalebyX = 1.0
                    dataitem.scalebyY = 1.0
                    dataitem.xoffset = 0.0
                    dataitem.yoffset = 0.0
                    dataitem.labelStyle = ""
                    ' Blank lines are skipped without using a slot.
                    For Each itm As String In str
                        If Trim(itm) <> "" Then
                            ' Incremented before storing, so the first file entry lands in slot 2.
                            counter = counter + 1
                            ' Each line holds start chainage, end chainage, code and symbol,
                            ' separated by commas. Any fields after the fourth are ignored.
                            Dim parts() As String = Split(itm, ",")
                            Try
                                dataitem.startChain = myUVal(parts(0))
                                dataitem.endChain = myUVal(parts(1))
                                dataitem.code = Trim(parts(2))
                                dataitem.Symbol = Trim(parts(3))
                            Catch ex As Exception
                                Dim err As String = GETTEXT(-9999, "Error in line") & " " & itm
                                MsgBox(err, MsgBoxStyle.OkOnly, "Civil Site Design")
                                ' Takes back the slot claimed for this line, so the next good line
                                ' reuses it.
                                counter = counter - 1
                                Continue For
                            End Try
                            ' The same item is reused for every line. A short line is reported
                            ' and skipped, so it is not stored.
                            data.SYmbols(counter) = dataitem
                        End If
                    Next
                    ' Cuts off the unused spare slots, so UBound equals the last stored entry.
                    ReDim Preserve data.SYmbols(counter)
                Else
                    MsgBox(GETTEXT(-9999, "Unable to open file") & " " & filename, MsgBoxStyle.OkOnly, "Civil Site Design")
                End If
            End If
        End If
    End Sub

    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone


    End Sub

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists
        'nocode for x sections 
    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName
        'Some X sects and other code needs it to differentiate.

    End Function

End Class

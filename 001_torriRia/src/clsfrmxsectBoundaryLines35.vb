' Builds the drawing objects for one boundary marker on a cross-section: a vertical line at a
' stored offset and level, with optional label text and an optional symbol block, all styled from
' the settings held in data. passInSectionClasses must supply the scale and datum settings before
' plotVerticalFrameAndTextSection runs. Each call adds to one shared plotobjects collection, which
' drawTheDataNow later shifts to the sheet position, tags, appends to the caller's list and
' clears. Settings are saved and restored through data, under the same tag that FID returns. The
' row-position properties and computeRowPositions keep a top and bottom line a band height apart.
Option Compare Text

Public Class clsfrmxsectBoundaryLines35
    Implements IMultiPlotting
    ''' <summary>
    ''' Holds this instance's copy of the surface sections; the constructor starts it as a
    ''' one-element array and passInSurface replaces it.
    ''' </summary>
    Dim xsect() As sectionTYPEQZ

    Public Sub passInSurface(ByRef tXsect() As sectionTYPEQZ)
        ' CopyArray stores a copy, so resizing or reassigning the caller's array later does not
        ' change xsect.
        xsect = Microsoft.VisualBasic.Compatibility.VB6.Support.CopyArray(tXsect)
    End Sub
    Private Sub Class_Initialize_Renamed()
        ReDim xsect(0)
    End Sub
    ''' <summary>
    ''' data is created here because addSUrfaceToList, makeString, breakString and the plotting code
    ''' all read it with no null check.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
        data = New clsfrmxsectBoundaryLines35Data()
    End Sub
    Public data As clsfrmxsectBoundaryLines35Data
    ''' <summary>
    ''' Interface members with empty bodies return their type's default (False, 0 or Nothing) and
    ''' change no state.
    ''' </summary>
    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList
    End Function

    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function

    ''' <summary>
    ''' Adds the main and alternate surface names, trimmed and upper-cased, as both key and value,
    ''' skipping keys already present; for example " ex " is added as "EX", and a second "EX" is
    ''' ignored. The function sets no return value, so it returns False.
    ''' </summary>
    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList
        Dim myString As String
        myString = Trim(UCase(data.cboMainSurface))
        If Not list.ContainsKey(myString) Then
            list.Add(myString, myString)
        End If
        myString = Trim(UCase(data.cboAlternateSurface))
        If Not list.ContainsKey(myString) Then
            list.Add(myString, myString)
        End If
    End Function

    ''' <summary>
    ''' Backing fields for RowPositionBottom and RowPositionTop; computeRowPositions derives the top
    ''' from the bottom.
    ''' </summary>
    Public bottomLineY As Double
    Public topLineY As Double

    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function

    Private _bandHeight As Double
    Private _lastPlotted As Boolean
    Private _firstPlotted As Boolean
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight

    End Function

    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        data.breakString(param)
    End Sub

    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth

    End Sub

    Public Function computeVCGradeAndLengPositions(lastDistanceFromDatum As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions

    End Function

    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

    End Sub

    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
        Get
        End Get
        Set(value As String)
        End Set
    End Property

    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get
        End Get
        Set(value As String)
        End Set
    End Property

    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
        End Get
        Set(value As Double)
        End Set
    End Property

    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
        End Get
        Set(value As Integer)
        End Set
    End Property

    ''' <param name="xoffset">The page sheet border top left point - NOT SCALED</param>
    ''' <param name="yoffset">The page sheet border top left point - NOT SCALED</param>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        ' With no marker built since the last hand-off (for example, when the offset or level was
        ' below the cutoff), nothing is added to the list.
        If plotobjects Is Nothing Then Exit Sub
        With cornerAdjustments
            ' The translation adds the corner, page and sheet-border offsets to the left edge from
            ' the local settings; for example 5 + 10 + 20 + 2 gives an xTrans of 37.
            plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft
            plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettings.sheetforxy.yleft
        End With
        ' The extended data attached to the whole collection records the driveway ID passed in and
        ' this item's drawing ID.
        Dim myxdata As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = myxdata.makeString
        ' The collection is handed on and then cleared, so the next sheet starts a new one.
        plotting.Add(plotobjects)
        plotobjects = Nothing
    End Sub

    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            ' Matches the prefix that makeString writes, so a saved string can be linked back to
            ' this plot type.
            Return "sectionPlotOldBdy35"
        End Get
    End Property

    Public Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(value As Boolean)
            _firstPlotted = value
        End Set
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue

    Public Property lastPlotted As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(value As Boolean)
            _lastPlotted = value
        End Set
    End Property

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function

    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim mystring As String = "Plot Boundary "
        ' optOffset picks the suffix: 1 adds the alignment GUID text, 2 the road label, 3 the
        ' fixed distance formatted by fPbFormat and trimmed; any other value leaves just "Plot
        ' Boundary ".
        If data.optOffset = 1 Then mystring &= myalign.guidstuffCH(data.cboAlignment, modEnums.GUIDSTuff.output)
        If data.optOffset = 2 Then mystring &= data.cboRoadLabel
        If data.optOffset = 3 Then mystring &= Trim(myUtility.fPbFormat(data.txtDFixed, 10, 3))
        Return mystring
    End Function

    Public Function makeString() As String Implements IMultiPlotting.makeString
        ' Prefixes the saved settings with the same tag that FID returns.
        Return "sectionPlotOldBdy35|" & data.makeARDString()
    End Function

    Public Sub maximumYatChainagePositions(position As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub

    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        ' Stores references only; globalSettings and localSettings are needed by
        ' plotVerticalFrameAndTextSection and drawTheDataNow, and basicSetting by
        ' setdefaultbandheight, so this must run first. sectionlist is not kept.
        Me.section = section
        globalSettings = xsectGlobals
        localSettings = xsectlocal
        basicSetting = formBasics
    End Sub


    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

    End Sub

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub


    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub

    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            ' Always False: this item is drawn per section rather than as a band row.
            Return False
        End Get
    End Property

    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub


    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText

    End Sub

    Public section As clsSection2
    Public basicSetting As clsfrmProfBasics
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2
    Public counterLocation As Integer
    Public dateStamp As String
    ''' <summary>
    ''' Offset and level pairs; thisChainageOffset is the pair drawn by the next
    ''' plotVerticalFrameAndTextSection call.
    ''' </summary>
    Public oldBoundaryOffsets As List(Of bdy35OffsetAndLevel)
    Public thisChainageOffset As bdy35OffsetAndLevel
    ''' <summary>
    ''' Filled by plotVerticalFrameAndTextSection and handed on and cleared by drawTheDataNow.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection
        ' An offset or level below -10^29 is treated as having no value, so no marker is drawn and
        ' plotobjects is left untouched.
        If thisChainageOffset.offset < -1 * 10 ^ 29 Or thisChainageOffset.level < -1 * 10 ^ 29 Then Exit Sub
        ' The collection is created only when missing, so several markers drawn before
        ' drawTheDataNow share one collection.
        If plotobjects Is Nothing Then plotobjects = New clsMyObjectCollection
        Dim myLT As New clsLineTag
        Dim datumY, worldX, worldY As Double

        With thisChainageOffset
            worldX = .offset
            datumY = .level
        End With

        ' The offset is scaled horizontally from a zero origin, while the level is placed against
        ' the local datum level and top-line position with the vertical scale, so both coordinates
        ' are in the same plot space.
        worldX = plotmm(worldX, 0, 0, globalSettings.scalex)
        datumY = plotmm(datumY, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)

        'work out vertical line
        Dim leftLineX, LeftlineYTop As Double
        Dim rightLineX, rightLineYBottom As Double
        leftLineX = worldX
        ' The line runs straight up and down through the marker; for example, with datumY 100, a
        ' distance above of 5 and a distance below of 3, it runs from y 105 to y 97.
        LeftlineYTop = datumY + data.txtDDistAbove
        rightLineX = worldX
        rightLineYBottom = datumY - data.txtDDistBelow
        Dim myline As New clsAutocadLine(leftLineX, LeftlineYTop, rightLineX, rightLineYBottom)
        myline.lineLayer = data.cboLineLayer
        plotobjects.lines.Add(myline)

        ' All three update flags are raised whenever a line is added, even when no text or block
        ' follows.
        plotobjects.updateLines = True
        plotobjects.updateText = True
        plotobjects.updateBlock = True


        If data.chkAddText = "1" Then
            Dim horMode, vertmode As Integer
            horMode = 0
            vertmode = 0
            ' Alignment names are matched after upper-casing; an unrecognised name keeps the
            ' default mode 0 for both directions. The vertical codes are 0, 2 and 3, so 1 is never
            ' produced.
            Select Case UCase(data.cboTextHorizontal)
                Case "LEFT"
                    horMode = 0
                Case "MIDDLE"
                    horMode = 1
                Case "RIGHT"
                    horMode = 2
            End Select

            Select Case UCase(data.cboTextVertical)
                Case "BOTTOM"
                    vertmode = 0
                Case "MIDDLE"
                    vertmode = 2
                Case "TOP"
                    vertmode = 3
            End Select

            Dim text1 As String
            Dim arraysize, decimals As Integer
            Dim textAngle As Double
            Dim hu As Single

            text1 = Trim(data.txtText)
            If data.chkAddOffset = "1" Then
                ' Once set, On Error Resume Next stays active for the rest of this Sub, so any
                ' later failing statement is skipped instead of raising an error.
                On Error Resume Next
                decimals = Val(data.cboDecimalsOffset)
                ' Decimal places outside 1 to 3 become 3; a non-numeric entry gives Val 0, which
                ' also becomes 3.
                If decimals < 1 Or decimals > 3 Then
                    decimals = 3
                End If
                ' The label grows as text, prefix, then value, separated by single spaces; Trim
                ' drops the leading space when the text before it is empty, so "BDY" with prefix
                ' "OS" gives "BDY OS" followed by the formatted offset.
                text1 = Trim(text1) & " " & data.txtSOffsetPrefix
                text1 = Trim(text1) & " " & Trim(myUtility.fPbFormat(thisChainageOffset.offset, 10, decimals))
            End If
            If data.chkAddLevel = "1" Then
                On Error Resume Next
                decimals = Val(data.cboDecimalsLevel)
                If decimals < 1 Or decimals > 3 Then
                    decimals = 3
                End If
                text1 = Trim(text1) & " " & data.txtSLevelPrefix
                text1 = Trim(text1) & " " & Trim(myUtility.fPbFormat(thisChainageOffset.level, 10, decimals))
            End If
            ' A text height of zero or less becomes 3 and is written back into data, so the
            ' corrected height is also what makeString saves.
            If data.txtDHeight <= 0 Then data.txtDHeight = 3
            ' The angle is entered in degrees and passes through a Single before conversion to
            ' radians.
            hu = data.txtDTextAngle
            textAngle = fDegToRadians(hu)

            Dim mytext As New clsAutocadText
            With mytext
                .text = text1
                ' Text is placed at the marker's base point (scaled offset, datum y) moved by the
                ' configured text offsets.
                .x = worldX + data.txtDXOffsetforText
                .y = datumY + data.txtDYOffsetForText
                .textLayer = data.cboTextLayer
                .textStyle = data.cboTextFont
                .horizontalMode = horMode
                .verticalMode = vertmode
                .textAngle = textAngle
                .textSize = data.txtDHeight
            End With
            plotobjects.text.Add(mytext)
        End If

        ' A symbol is inserted only when the option is ticked and a block name is given; it sits
        ' at the base point moved by the symbol offsets, always at angle 0.
        If data.chkAttachSymbol = "1" And Trim(data.cboSymbolName) <> "" Then
            Dim symbol As New clsAutocadBlock
            With symbol
                .x = worldX + data.txtDSymbolXOffset
                .y = datumY + data.txtDSymbolYOffset
                .name = data.cboSymbolName
                .blockLayer = data.cboSymbolLayer
                .angle = 0
            End With
            plotobjects.blocks.Add(symbol)
        End If

    End Sub

    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function


    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals

    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function

    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets
    End Sub

    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            ' Reads and writes topLineY directly, so computeRowPositions overwrites any value set
            ' here.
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


    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

        ' Band heights below 0.002 count as zero, so top equals bottom; for example, a bottom of
        ' 50 with a height of 12 gives a top of 62, and with a height of 0.001 it gives 50.
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If


    End Sub

    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings

    End Sub

    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        ' When the basic settings omit bands, the band height is set to 0; otherwise _bandHeight
        ' keeps its current value, and the bandHeight argument is not read.
        If basicSetting.data.chkOmitBands = "1" Then
            _bandHeight = 0
        Else

        End If
    End Sub

    Public Sub setUpData() Implements IMultiPlotting.setUpData
    End Sub

    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function

    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function

    ''' <summary>
    ''' Builds a key from the surface name followed directly by the left and right limits, each
    ''' formatted by fPbFormat and trimmed, with no separator between the parts.
    ''' </summary>
    Public Function mainsurfacekey(left As Double, right As Double) As String
        Dim mystring As String = data.cboMainSurface
        mystring = mystring & Trim(myUtility.fPbFormat(left, 10, 3)) & Trim(myUtility.fPbFormat(right, 10, 3))
        Return mystring
    End Function

    Public Function altsurfacekey(left As Double, right As Double) As String
        ' Same key layout as mainsurfacekey, built from the alternate surface name.
        Dim mystring As String = data.cboAlternateSurface
        mystring = mystring & Trim(myUtility.fPbFormat(left, 10, 3)) & Trim(myUtility.fPbFormat(right, 10, 3))
        Return mystring
    End Function

    Public mainsurfacesections As clsFrmXsectPlotWidthsCalcs
    Public altSurfaceSections As clsFrmXsectPlotWidthsCalcs
    Public dsUnit As Dictionary(Of String, Object)
    Public dsUnitMainSurf As Dictionary(Of String, Object)
    Public dsUnitAltSurf As Dictionary(Of String, Object)
    Public storedSetting As String
    Public mainSurfSetting As String
    Public altSurfSetting As String
    Public lastUpdate As clsDateString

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
            ' Backed by _drawDownTopLeaders, which is declared after this property.
            Return _drawDownTopLeaders
        End Get
        Set(value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property

    Private _drawDownTopLeaders As Boolean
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

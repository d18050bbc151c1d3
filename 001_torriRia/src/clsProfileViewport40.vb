' Implements one IMultiPlotting band that stands for a drawing viewport in a multi-band profile
' plot. Its settings sit in a clsProfileViewportData plus a clsARDViewport, and both are saved and
' restored as one "|"-delimited string. At draw time it hands its shared plotobjects collection,
' offset and tagged with the viewport, to the caller's plotting list. The row methods need
' RowPositionBottom set before computeRowPositions, and the plot methods need setCommonSettings
' and passInSectionClasses first. The frame and heading methods bail out through plottedInBands,
' which returns False in both of its branches, and Option Compare Text makes string tests here,
' such as _CurrentUsage = "X", case-insensitive.
Option Compare Text

''' <summary>
''' a viewport class for IMULTI profile plotting
''' </summary>
Public Class clsProfileViewport40
  Implements IMultiPlotting

  ''' <summary>
  ''' FID goes at index 0, the seventeen band fields at indexes 1 to 17, each followed by "|", and
  ''' the viewport string takes everything from index 18 on. breakString reads the same indexes, so
  ''' any new field has to be added at the same position in both methods.
  ''' </summary>
  Public Function makeString() As String Implements IMultiPlotting.makeString
    Dim txt As String
    ' The band's viewport (its handle, so a later plot updates the viewport it made) follows
    ' cboLocation, in clsARDViewport's own "|"-terminated fields.
    txt = FID & "|"
    txt = txt & data.txtsHeading1 & "|"
    txt = txt & data.txtsHeading2 & "|"
    txt = txt & data.txtIDrawingID & "|"
    txt = txt & data.cboTextLayer & "|"
    txt = txt & data.cboTextStyle & "|"
    txt = txt & data.txtDTextHeight & "|"
    txt = txt & data.txtSTextPrefix & "|"
    txt = txt & data.cboDecimals & "|"
    txt = txt & data.txtSTextSuffix & "|"
    txt = txt & data.txtDRowHeight & "|"
    txt = txt & data.cboHeadingLayer & "|"
    txt = txt & data.cboHeadingStyle & "|"
    txt = txt & data.txtDHeadingHeight & "|"
    txt = txt & data.txtdleftwidth & "|"
    txt = txt & data.txtdrightwidth & "|"
    txt = txt & data.chkOutLineOnly & "|"
    txt = txt & data.cboLocation & "|"
    txt = txt & viewportData.makeString
    Return txt
  End Function



  Public Sub breakString(param As String) Implements IMultiPlotting.breakString
    ' Index 0 holds the FID and is never read back. Example: a viewport part "a|b" makes 20 bits;
    ' Bits.Skip(18) gives {"a","b"} and Join restores "a|b" for clsARDViewport.breakString.
    Dim Bits() = Split(param, "|")

    'be carefull of backwards comapatibility when adding new text fields

    On Error Resume Next
    data.txtsHeading1 = Bits(1)
    data.txtsHeading2 = Bits(2)
    ' Val reads leading digits and yields 0 for text with none, so a malformed drawing ID becomes
    ' 0 rather than an error.
    data.txtIDrawingID = Val(Bits(3))
    data.cboTextLayer = Bits(4)
    data.cboTextStyle = Bits(5)
    data.txtDTextHeight = Bits(6)
    data.txtSTextPrefix = Bits(7)
    data.cboDecimals = Bits(8)
    data.txtSTextSuffix = Bits(9)
    data.txtDRowHeight = Bits(10)
    data.cboHeadingLayer = Bits(11)
    data.cboHeadingStyle = Bits(12)
    data.txtDHeadingHeight = Bits(13)
    data.txtdleftwidth = Bits(14)
    data.txtdrightwidth = Bits(15)
    data.chkOutLineOnly = Bits(16)
    data.cboLocation = Bits(17)
    viewportData.breakString(Join(Bits.Skip(18).ToArray, "|"))

  End Sub

  ''' <summary>
  ''' Written as field 0 by makeString and skipped by breakString.
  ''' </summary>
  Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
    Get
      Return "profileViewPort40"
    End Get
  End Property


  ''' <summary>
  ''' Short form summary, e.g. "Plan Viewport Layer =0  " for heading layer "0".
  ''' </summary>
  Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
    Dim txt As String
    txt = "Plan Viewport Layer ="
    txt = txt & data.cboHeadingLayer & "  "

    Return txt
  End Function

  ''' <summary>
  ''' Its chkOmitBands flag is read by setdefaultbandheight, computeHeadingTextWidth and
  ''' plottedInBands, and its cranking distances by plotVerticalFrameAndText.
  ''' </summary>
  Public basicSettingSection As clsfrmProfBasics
  Public globalSettingsSection As clsXsectGlobals1
  Public localSettingsSection As clsXsectLocal2

  ''' <summary>
  ''' Width of the wider heading line, filled by computeHeadingTextWidth or the
  ''' HeadingTextWidthValue setter and handed to the heading drawer.
  ''' </summary>
  Private headingWidth As Double


  ''' <summary>
  ''' Common plot data from setCommonSettings; the plot methods read it without a Nothing check, so
  ''' it has to be set before they draw.
  ''' </summary>
  Private basicSettings As clsFrmProfilePlotCommonData

  Private _bandHeight As Double

  Private _datumLevel As Double
  ''' <summary>
  ''' Band bottom and top in plot units; computeRowPositions derives topLineY from bottomLineY, and
  ''' the RowPosition properties expose both.
  ''' </summary>
  Private bottomLineY As Double
  Private topLineY As Double
  Private datum As Double

  ''' <summary>
  ''' Every drawn line is added here; drawTheDataNow sets its translation and viewport and passes
  ''' this instance to the plotting list.
  ''' </summary>
  Public plotobjects As clsMyObjectCollection

  Private headingCLearance As Double

  Private _firstPlotted As Boolean
  Private _lastPlotted As Boolean


  Public data As clsProfileViewportData

  Private _CurrentUsage As String

  Public section As clsSection2
  ''' <summary>
  ''' Serialised after the band fields and attached to plotobjects at draw time; its isMoved flag
  ''' switches drawTheDataNow to its stored y offset.
  ''' </summary>
  Public viewportData As clsARDViewport
  Private _editDateTime As String
  Private _bandLocation As Integer
  Private _drawDownTopLeaders As Boolean

  Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
    If plottedInBands = False Then Exit Sub

    Dim aline As clsAutocadLine
    Dim mtext As clsAutocadText

    ' Chainage positions come from the common settings when they hold a dictionary, otherwise from
    ' the local section settings' own search.
    Dim chainageLines As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
    If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
      chainageLines = basicSettings.plotOffsetsSearchSortedDict
    Else
      chainageLines = localSettingsSection.plotOffsetsSearchSortedDict()
    End If

    For Each chainageline In chainageLines
      ''short lines for all stations
      'after going to all the bother of computing offsets on from stations (or from and to sations) where offsets are plotted in terms of the offset above their chainage instead
      ' of above their offset  position, still want the
      'bends at the end where it gets the left frame enclosing line or the topline.

      If Math.Abs(chainageline.Value.crankedScalePosition - chainageline.Value.originalScaledPosition) > 0.01 And lastPlotted Then

        Dim topPositionBend As Double
        Dim bottomofFrameBend As Double
        ' Both cranking distances measure upward from the band top: the first sets the lower
        ' corner of the bend, the second where the slant reaches the original x.
        topPositionBend = topLineY + basicSettingSection.data.txtDCrankingDistance1
        bottomofFrameBend = topLineY + basicSettingSection.data.txtdCrankingDistance2


        ' If the slant would end above the station's top it is clamped there and the lower corner
        ' moves halfway. Example: topLineY 100, distances 5 and 10, maximum 106 give
        ' bottomofFrameBend 106 and topPositionBend 100 + 0.5 × 6 = 103.
        If bottomofFrameBend > chainageline.Value.maximumScaledYValue Then
          bottomofFrameBend = chainageline.Value.maximumScaledYValue
          topPositionBend = topLineY + 0.5 * (bottomofFrameBend - topLineY)
        End If

        ' Three segments: vertical at the cranked x from the band bottom to the first bend, a
        ' slant to the original x, then vertical up to the station's maximum y.
        aline = New clsAutocadLine
        aline.x1 = chainageline.Value.crankedScalePosition
        aline.x2 = aline.x1
        aline.y1 = bottomLineY
        aline.y2 = topPositionBend
        aline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
        plotobjects.linesADD(aline)

        aline = New clsAutocadLine
        aline.x1 = chainageline.Value.crankedScalePosition
        aline.y1 = topPositionBend
        aline.x2 = chainageline.Value.originalScaledPosition
        aline.y2 = bottomofFrameBend
        aline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
        plotobjects.linesADD(aline)


        aline = New clsAutocadLine
        aline.x1 = chainageline.Value.originalScaledPosition
        aline.y1 = bottomofFrameBend
        aline.x2 = chainageline.Value.originalScaledPosition
        aline.y2 = chainageline.Value.maximumScaledYValue
        aline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
        plotobjects.linesADD(aline)
      Else

        aline = New clsAutocadLine()
        aline.x1 = chainageline.Value.crankedScalePosition
        aline.x2 = aline.x1
        aline.y1 = bottomLineY
        ' Only the last plotted band carries the line up to the station's maximum y; other bands
        ' stop at their own top line.
        If lastPlotted Then
          aline.y2 = chainageline.Value.maximumScaledYValue
        Else
          aline.y2 = topLineY
        End If
        aline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
        plotobjects.linesADD(aline)
      End If

    Next

  End Sub

  Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
    If plottedInBands = False Then Exit Sub

    'in gather profile info adds up and draws the angle terms text only
    'draws lines into the allplotitems list
    'these are then added to the drawing via an imulti process of draw text - wiull add in all the additional picket text items as well to make the drawing.


    Dim vc As clsProfilePlotHeadingValues

    ' Packs this band's geometry, heading text and layers into one value object for
    ' modSectionProfileDrawing.drawHeadingAndFrame, together with the shared plotobjects
    ' collection.
    vc = New clsProfilePlotHeadingValues()

    With vc
      .headingWidth = headingWidth
      .headingCLearance = headingCLearance
      .cboHeadingLayer = data.cboHeadingLayer
      .cboHeadingStyle = data.cboHeadingStyle
      .bottomLineY = bottomLineY
      .topLineY = topLineY
      .plotobjects = plotobjects
      ._MaxXValue = basicSettings.maximumXValuePlotted
      ._lastPlotted = _lastPlotted
      .txtSHeadingLine1 = data.txtsHeading1
      .txtSHeadingLine2 = data.txtsHeading2
      ._bandHeight = _bandHeight
      .txtDHeadingHeight = data.txtDHeadingHeight
      .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
      ' The right offset and the maximum x both take the common settings' maximumXValuePlotted.
      .rightXOffset = basicSettings.maximumXValuePlotted
      ' Only bandLocation 2 sets topSection; any other value leaves the object's default.
      If bandLocation = 2 Then
        .topSection = True
      End If
    End With

    modSectionProfileDrawing.drawHeadingAndFrame(vc, Nothing, 1, 1, globalSettingsSection.topsettings)

  End Sub

  Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

  End Sub


  ''' <summary>
  ''' The caller sets the bottom; the top is normally derived by computeRowPositions, and setting it
  ''' here overrides that.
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


  End Sub
  ''' <summary>
  ''' Builds default settings and fresh section objects; passInSectionClasses later replaces the
  ''' three sections, and formatting only reaches clsXsectLocal2.
  ''' </summary>
  Public Sub New(formatting As String)
    data = New clsProfileViewportData

    With data
      .cboTextLayer = "0"
      .cboTextStyle = "Standard"
      .txtDTextHeight = 2.5
      .txtSTextPrefix = ""
      .cboDecimals = "3"
      .txtSTextSuffix = ""
      .txtDRowHeight = 0
      .txtsHeading1 = "Option 40"
      .txtsHeading2 = ""
      .cboHeadingLayer = "0"
      .cboHeadingStyle = "Standard"
      .txtDHeadingHeight = 3.5
    End With

    ' Copied once at construction and later passed to the heading drawer.
    headingCLearance = profilePlotHeadingClearance

    plotobjects = New clsMyObjectCollection
    viewportData = New clsARDViewport

    plotobjects.updateLines = True
    plotobjects.updateText = True

    basicSettingSection = New clsfrmProfBasics
    globalSettingsSection = New clsXsectGlobals1
    localSettingsSection = New clsXsectLocal2(formatting)

  End Sub



  Public Function addAlignmentToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

  End Function

  Public Function addLayerToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

  End Function

  Public Function addSUrfaceToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

  End Function

  Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

  End Function

  Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

  End Function

  Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

  End Function

  ''' <summary>
  ''' Reports no extents: returns False and leaves the ByRef arguments as they came.
  ''' </summary>
  Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
    Return False
  End Function

  Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
    Return False
  End Function

  Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings

    basicSettings = commonSettings
  End Sub


  ''' <summary>
  ''' Maps onto data.txtIDrawingID, so the ID is saved as field 3 of makeString.
  ''' </summary>
  Public Property drawingID() As Integer Implements IMultiPlotting.drawingID
    Get
      Return data.txtIDrawingID
    End Get
    Set(value As Integer)
      data.txtIDrawingID = value
    End Set
  End Property

  ''' <summary>
  ''' Sets _bandHeight to 0 whether or not chkOmitBands is "1"; only the bandHeight property gives
  ''' the band a height.
  ''' </summary>
  Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight


    If basicSettingSection.data.chkOmitBands = "1" Then
      _bandHeight = 0

    Else
      _bandHeight = 0
    End If

  End Sub


  Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
    Dim width1 As Double

    Dim width2 As Double
    Dim ddcheight As Double

    ' Heading width is 0 when bands are omitted or the band is not plotted in bands.
    If basicSettingSection.data.chkOmitBands = "1" Then
      headingWidth = 0
      Exit Sub
    End If

    If plottedInBands = False Then
      headingWidth = 0
      Exit Sub
    End If

    ' A line is measured only when it is not blank and the height exceeds 0.001; an unmeasured
    ' line keeps width 0, so widths 0 and 18.4 give 18.4.
    If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
      clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, width1, ddcheight)
    End If
    If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
      clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, width2, ddcheight)
    End If
    headingWidth = System.Math.Max(width1, width2)

  End Sub

  Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
    Get
      Return headingWidth
    End Get
    Set(value As Double)
      headingWidth = value
    End Set
  End Property

  Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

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
  ''' A band height below 0.002 counts as zero. Example: bottom 50 and height 12 give top 62; height
  ''' 0.001 gives top 50.
  ''' </summary>
  Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
    If _bandHeight < 0.002 Then
      topLineY = bottomLineY
    Else
      topLineY = bottomLineY + _bandHeight
    End If
  End Sub


  ''' <summary>
  ''' Returns the running position unchanged, so this band adds nothing to it.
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


  Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
    Get
      If basicSettingSection.data.chkOmitBands = "1" Then
        Return False
      Else

        Return False
      End If
    End Get
  End Property

  Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets


  End Sub

  Public Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions


  End Sub
  ''' <summary>
  ''' Places the shared collection on the sheet and queues it with its viewport; translations add
  ''' cornerAdjust's corner and page offsets to the given offsets.
  ''' </summary>
  Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

    ' Usage "X" or "P", in any case, also adds the sheet origin from
    ' localSettingsSection.sheetforxy; other values, including Nothing, use the offsets alone.
    If _CurrentUsage = "X" Or _CurrentUsage = "P" Then
      With cornerAdjust
        plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettingsSection.sheetforxy.xleft


        ' A moved viewport uses its stored originalyoFFSET in place of the yoffset passed in; x
        ' always follows xoffset.
        If viewportData.isMoved Then
          plotobjects.yTrans = .yCornerOffset + .yPageOffset + viewportData.originalyoFFSET + localSettingsSection.sheetforxy.yleft
        Else
          plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettingsSection.sheetforxy.yleft
        End If
      End With
    Else
      With cornerAdjust
        plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset

        plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
      End With
    End If

    plotobjects.drawViewport = True
    plotobjects.ardViewport = viewportData
    ' Adds this band's own collection instance, carrying the translations just set.
    plotting.Add(plotobjects)

  End Sub

  Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
    Get
      Return 0
    End Get
    Set(value As Double)

    End Set
  End Property

  Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

  End Sub
  Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

  End Sub

  ''' <summary>
  ''' Comes straight from data.txtDTextHeight, 2.5 by default from the constructor.
  ''' </summary>
  Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
    Return data.txtDTextHeight
  End Function

  Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

  End Sub
  Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

  End Sub

  Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

  End Sub

  Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

  End Sub

  ''' <summary>
  ''' Replaces the constructor's section objects with the caller's, so later reads of sheetforxy,
  ''' cranking distances and topsettings see the caller's settings.
  ''' </summary>
  Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
    Me.section = section
    Me.globalSettingsSection = xsectGlobals
    Me.localSettingsSection = xsectlocal
    Me.basicSettingSection = formBasics

  End Sub

  ''' <summary>
  ''' Tested in drawTheDataNow to choose the offset formula.
  ''' </summary>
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



  Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles


  End Sub

  Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum


  End Function




  ''' <summary>
  ''' plotHeadingsAndHorFrame treats 2 as the top section.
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

  Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone


  End Sub

  Public Sub createPlotLists(Globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

  End Sub

  Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

  End Function
End Class

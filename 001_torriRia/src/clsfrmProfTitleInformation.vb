' Builds the title text block for a profile or section plot and saves its settings as one string:
' header fields joined by "|", then "\G#@" before the text-item list and again before the
' line-settings list, each entry ending in "\#@". The two plot methods group plotTextItems into up
' to seven lines by lineNo and style each line from plotLineSettings by list position. They append
' the text objects to plotobjects, which drawTheDataNow offsets, tags with XData and adds to the
' caller's list. setCommonSettings must run before plotting. Option Compare Text makes the Select
' Case name matches ignore case.
Option Compare Text
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Colors
Public Class clsFrmProfTitleInformation
  Implements IMultiPlotting
  ''' <summary>
  ''' Created once in New and reused, so every plot call appends text to the same collection that
  ''' drawTheDataNow later hands out.
  ''' </summary>
  Dim plotobjects As clsMyObjectCollection

  Public data As clsFrmProfTitleInformationData
  ''' <summary>
  ''' Set only by setCommonSettings and read by both plot methods for the scales, road side,
  ''' chainage and maximum X. It stays Nothing until that call.
  ''' </summary>
  Dim basicSettings As clsFrmProfilePlotCommonData
  ''' <summary>
  ''' Forced to 0 by setdefaultbandheight when bands are omitted.
  ''' </summary>
  Private _bandHeight As Double
  Dim bottomLineY As Double
  Dim topLineY As Double

  Dim _datumLevel As Double

  Private _firstPlotted As Boolean
  Private _lastPlotted As Boolean
 
  Dim _CurrentUsage As String
  Public section As clsSection2
  ''' <summary>
  ''' Separate from basicSettings: this one supplies the omit-bands flag and is replaced by
  ''' passInSectionClasses.
  ''' </summary>
  Public basicSetting As clsfrmProfBasics
  Public globalSettings As clsXsectGlobals1
  Public localSettings As clsXsectLocal2
  Public plotEngineType As modEnums.plotEngineType

  Dim _editDateTime As String
  Private _bandLocation As Integer
  Private _drawDownTopLeaders As Boolean

  ''' <summary>
  ''' With empty lists the result is, for example, "profileTitleInfo|Left|5|10|0|3|\G#@\G#@", so
  ''' breakString always finds three parts.
  ''' </summary>
  Public Function makeString() As String Implements IMultiPlotting.makeString
    Dim temp As String

    temp = FID & "|"
    temp = temp & data.cboHeadingLocation & "|"
    temp = temp & data.txtDDefaultLineSpacing & "|"
    temp = temp & data.txtDDistanceBelowPlot & "|"
    temp = temp & data.txtDXOffset & "|"
    temp = temp & data.txtIDrawingID & "|"
    temp = temp & "\G#@" & makeStringOfTextItems()
    temp = temp & "\G#@" & makeStringOfLineItems()
    makeString = temp
  End Function
  ''' <summary>
  ''' Any index or parse error is skipped, so a truncated string keeps whatever header values were
  ''' already in data.
  ''' </summary>
  Public Sub breakString(param As String) Implements IMultiPlotting.breakString
    On Error Resume Next

    Dim tempString() As String
    Dim temp() As String
    temp = Split(param, "\G#@")
    ' Field 0 is the FID and is not checked.
    tempString = Split(temp(0), "|")
    data.cboHeadingLocation = tempString(1)
    data.txtDDefaultLineSpacing = Val(tempString(2))
    data.txtDDistanceBelowPlot = Val(tempString(3))
    data.txtDXOffset = Val(tempString(4))
    data.txtIDrawingID = Val(tempString(5))
    ' Both lists are replaced rather than merged, so a string that lacks a list section leaves
    ' that list empty.
    data.plotTextItems = New List(Of clsPlotTextItems)
    data.plotLineSettings = New List(Of clsTextLineNoSpecification)
    Call makeTextList(temp(1))
    Call makeLineList(temp(2))
  End Sub
  ''' <summary>
  ''' Appends to the current list. Only breakString clears it first, so calling this alone adds to
  ''' the existing items.
  ''' </summary>
  Public Sub makeTextList(param As String)
    Dim temp() As String
    temp = Split(param, "\#@")
    For Each item As String In temp
      ' Skips the empty piece after the trailing "\#@" and any blank input.
      If Trim(item) = "" Then Continue For
      Dim dum As New clsPlotTextItems
      dum.breakString(item)
      data.plotTextItems.Add(dum)
    Next
  End Sub
  Public Sub makeLineList(param As String)
    Dim temp() As String
    temp = Split(param, "\#@")
    For Each item As String In temp
      If Trim(item) = "" Then Continue For
      Dim dum As New clsTextLineNoSpecification
      dum.breakString(item)
      data.plotLineSettings.Add(dum)
    Next
  End Sub
  Public Function makeStringOfTextItems() As String
    Dim temp As String = ""
    ' Each entry ends with "\#@", so an empty list gives "".
    For Each item As clsPlotTextItems In data.plotTextItems
      temp = temp & item.makeString() & "\#@"
    Next
    makeStringOfTextItems = temp
  End Function
  Public Function makeStringOfLineItems() As String
    Dim temp As String = ""
    For Each item As clsTextLineNoSpecification In data.plotLineSettings
      temp = temp & item.makeString & "\#@"
    Next
    makeStringOfLineItems = temp
  End Function
  ''' <summary>
  ''' Fixed key written as the first header field.
  ''' </summary>
  Public ReadOnly Property FID As String Implements IMultiPlotting.FID 
    Get
      Return "profileTitleInfo"
    End Get
  End Property

  ''' <summary>
  ''' For example, Left gives "Title Information  Position Left", with two spaces.
  ''' </summary>
  Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
    makeFormString = "Title Information "
    makeFormString = makeFormString & " Position " & data.cboHeadingLocation
  End Function
  ''' <summary>
  ''' Lays out titles relative to the profile: x comes from basicSettings.maximumXValuePlotted.
  ''' linedata index 0 is a placeholder so indexes 1 to 7 match lineNo.
  ''' </summary>
  Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
    Dim linedata(7) As clsTextLineNoSpecification
    linedata(0) = New clsTextLineNoSpecification
    For i As Integer = 0 To 6
      linedata(i + 1) = New clsTextLineNoSpecification
      ' Needs at least seven plotLineSettings entries, because entry i styles line i+1 by position
      ' and its lineNumber field is not consulted. The copy through makeString and breakString
      ' lets a Spacing item change one line without touching data.
      linedata(i + 1).breakString(data.plotLineSettings(i).makeString())
      linedata(i + 1).spacing = data.txtDDefaultLineSpacing
    Next
    'produce the text strings
    Dim decimals As Integer
    Dim textLines(7) As String
    ' Items join in list order. Items with omit "1" and lineNo values outside 1 to 7 never appear.
    For i As Integer = 1 To 7
      textLines(i) = ""
      For Each item As clsPlotTextItems In data.plotTextItems
        If item.lineNo <> i Then Continue For
        If item.omit = "1" Then Continue For
        Select Case item.itemName
          Case "Heading"
            textLines(i) = textLines(i) & item.prefix
          ' The prefix holds a number for the gap after this line. Only positive values override,
          ' so "8" sets spacing 8 and "0" or "abc" keeps the default.
          Case "Spacing"
            'don't add this to text
            Dim spacingValue As Double = Val(item.prefix)
            If spacingValue > 0 Then linedata(i).spacing = Val(item.prefix)
          Case "Hor Scale"
            ' The scale is joined as an integer string, for example prefix "H 1:", scale 500 and
            ' an empty suffix give "H 1:500".
            textLines(i) = textLines(i) & item.prefix & basicSettings.basicClass.data.txtIHorScale.ToString & item.suffix
          Case "Vert Scale"
            textLines(i) = textLines(i) & item.prefix & basicSettings.basicClass.data.txtIVerticalScale.ToString & item.suffix
          Case "Road Name"
            textLines(i) = textLines(i) & item.prefix & myalign.guidstuffCH(basicSettings.drivewayIsOnRoadName, modEnums.GUIDSTuff.output) & item.suffix
          Case "Road Chainage"
            decimals = item.decimals
            ' Decimal places outside 0 to 4 fall back to 3, so a stored 6 prints 3 places.
            If decimals < 0 Or decimals > 4 Then decimals = 3
            textLines(i) = textLines(i) & item.prefix & Trim(myUtility.fPbFormat(basicSettings.chainageOnThisRoad, 10, decimals)) & item.suffix
          Case "Side L/R"
            Dim value As String
            ' Any side other than "L" or "R" leaves value Nothing, and only the prefix and suffix
            ' are joined.
            Select Case basicSettings.driveOnRoadSide
              Case "L"
                value = "Left"
              Case "R"
                value = "Right"
            End Select

            textLines(i) = textLines(i) & item.prefix & value & item.suffix
        End Select

      Next
    Next

    'now plot it
    Dim currenty As Double = 0.0#
    ' The first printed line sits at minus the distance below. Each later line drops by the
    ' previous line's spacing and then its own height. For distance 10, spacing 5 and second
    ' height 2.5, y is -10 and then -17.5.
    currenty = currenty - data.txtDDistanceBelowPlot
    Dim firsttext As Boolean = True
    Dim t As clsAutocadText
    For i As Integer = 1 To 7
      ' A blank line is skipped entirely and takes no spacing.
      If Trim(textLines(i)) = "" Then Continue For
      t = New clsAutocadText
      plotobjects.updateText = True
      ' Underscores in the assembled text print as spaces.
      t.text = Replace(textLines(i), "_", " ")
      t.textLayer = linedata(i).layerName
      t.textStyle = linedata(i).textStyle
      t.textSize = linedata(i).textHeight
      t.verticalMode = TextVerticalMode.TextBottom
      If firsttext Then
        t.y = currenty
        firsttext = False
      Else
        currenty = currenty - t.textSize
        t.y = currenty
      End If
      ' Any other location leaves x and the horizontal mode unset here.
      Select Case data.cboHeadingLocation
        Case "Left"
          t.x = 0.0# + data.txtDXOffset
          t.horizontalMode = TextHorizontalMode.TextLeft
        Case "Right"
          t.x = basicSettings.maximumXValuePlotted + data.txtDXOffset
          t.horizontalMode = TextHorizontalMode.TextRight
        Case "Centre"
          t.x = basicSettings.maximumXValuePlotted / 2 + data.txtDXOffset
          t.horizontalMode = TextHorizontalMode.TextCenter
        ' Every Top line gets the same y above highDrawy, so the running currenty has no effect on
        ' its position.
        Case "Top"
          t.x = basicSettings.maximumXValuePlotted / 2 + data.txtDXOffset
          t.horizontalMode = TextHorizontalMode.TextCenter
          t.verticalMode = TextVerticalMode.TextBase
          t.y = localSettings.highDrawy + data.txtDDistanceBelowPlot
      End Select
      plotobjects.text.Add(t)
      currenty = currenty - linedata(i).spacing
    Next  'the lines   
  End Sub
  Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
    
  End Sub
  Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
  
  End Sub
#Region "PROPERTIES FOR PROFILE PLOTTING"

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
  ''' The lists start empty, so makeString works before any breakString. The formatting string is
  ''' passed only to clsXsectLocal2.
  ''' </summary>
  Public Sub New(formatting As String)
    data = New clsFrmProfTitleInformationData
    data.plotTextItems = New List(Of clsPlotTextItems)
    data.plotLineSettings = New List(Of clsTextLineNoSpecification)
    basicSetting = New clsfrmProfBasics
    globalSettings = New clsXsectGlobals1
    localSettings = New clsXsectLocal2(formatting)
    plotobjects = New clsMyObjectCollection
  End Sub
  ''' <summary>
  ''' These members contribute no alignments, layers, surfaces or extents. All return False.
  ''' </summary>
  Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList
    Return False
  End Function

  Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList
    Return False
  End Function

  Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList
    Return False
  End Function

  Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed
    Return False
  End Function

  Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed
    Return False
  End Function

  Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed
    Return False
  End Function

  Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
    Return False
  End Function

  Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
    Return False
  End Function

  Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
    basicSettings = commonSettings
  End Sub


#End Region

  Public Property drawingID As Integer Implements IMultiPlotting.drawingID
    Get
      Return data.txtIDrawingID
    End Get
    Set(ByVal value As Integer)
      data.txtIDrawingID = value
    End Set
  End Property


  ''' <summary>
  ''' A chkOmitBands value of "1" forces zero height whatever is passed in.
  ''' </summary>
  Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
    If basicSetting.data.chkOmitBands = "1" Then
      _bandHeight = 0.0
    Else
      _bandHeight = bandHeight
    End If

  End Sub
  Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
  End Sub

  Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
    Get
      Return 0
    End Get
    Set(value As Double)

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
  ''' Setting top equal to bottom gives this item a zero-height row.
  ''' </summary>
  Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
    topLineY = bottomLineY

  End Sub
  ''' <summary>
  ''' Takes up no space, so the running position passes through unchanged.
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

  ''' <summary>
  ''' Both paths return False, so this item is never placed in bands.
  ''' </summary>
  Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
    Get
      If basicSetting.data.chkOmitBands = "1" Then Return False
      Return False
    End Get

  End Property
  Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets
  End Sub
  Public Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions
  End Sub

  ''' <summary>
  ''' Adds this instance's own collection, so a second call adds the same object again and
  ''' overwrites its translation.
  ''' </summary>
  Public Sub drawTheDataNow(drivewayID As Integer,
                            xoffset As Double,
                             yoffset As Double,
                             plotting As List(Of clsMyObjectCollection),
                             drawTitleBlock As Boolean,
                             cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

    ' The translation sums the corner, page and caller offsets, plus the sheet corner when
    ' localSettings exists. For example 10+5+100+20 gives an xTrans of 135. localSettings is
    ' Nothing only if passInSectionClasses received Nothing.
    If Not localSettings Is Nothing Then    ' eyeshot plotting

      With cornerAdjust
        plotobjects.xTrans = +.xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft
        plotobjects.yTrans = +.yCornerOffset + .yPageOffset + yoffset + localSettings.sheetforxy.yleft
      End With
    Else    '########## these apply to old plotting method only

      With cornerAdjust
        plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset 
        plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
      End With
    End If
    ' Tags every object in the collection with the driveway and drawing IDs.
    Dim extended As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
    plotobjects.setOutXData = extended.makeString
    plotting.Add(plotobjects)

  End Sub
  Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

  End Sub
#Region "addons for sxections"
  Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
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
  Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
    Return 0
  End Function

  Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

  End Sub

  Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

  End Sub
  ''' <summary>
  ''' Section version: positions come from localSettings, and the road name comes from
  ''' data.roadname.
  ''' </summary>
  Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
    ' Within a grid of sections, only the row 1, column 1 cell gets the title.
    If Not localSettings Is Nothing Then
      If Not localSettings.rowNum = 1 Then Exit Sub
      If Not localSettings.columnNum = 1 Then Exit Sub
    End If
    Dim linedata(7) As clsTextLineNoSpecification
    linedata(0) = New clsTextLineNoSpecification
    For i As Integer = 0 To 6
      linedata(i + 1) = New clsTextLineNoSpecification
      ' With fewer than seven plotLineSettings entries, the missing lines keep the record defaults
      ' (layer "0", style "Standard", height 2.5) and spacing 0.
      Try
        linedata(i + 1).breakString(data.plotLineSettings(i).makeString())
        linedata(i + 1).spacing = data.txtDDefaultLineSpacing
      Catch ex As Exception

      End Try
    Next
    'produce the text strings
    Dim decimals As Integer
    Dim textLines(7) As String
    For i As Integer = 1 To 7
      textLines(i) = ""
      For Each item As clsPlotTextItems In data.plotTextItems
        If item.lineNo <> i Then Continue For
        If item.omit = "1" Then Continue For
        Select Case item.itemName
          Case "Heading"
            textLines(i) = textLines(i) & item.prefix
          Case "Spacing"
            'don't add this to text
            Dim spacingValue As Double = Val(item.prefix)
            If spacingValue > 0 Then linedata(i).spacing = Val(item.prefix)
          Case "Hor Scale"
            textLines(i) = textLines(i) & item.prefix & basicSettings.basicClass.data.txtIHorScale.ToString & item.suffix
          Case "Vert Scale"
            textLines(i) = textLines(i) & item.prefix & basicSettings.basicClass.data.txtIVerticalScale.ToString & item.suffix
          Case "Road Name"
            ' Reads the road name from data.roadname, not from basicSettings.
            textLines(i) = textLines(i) & item.prefix & myalign.guidstuffCH(data.roadname, modEnums.GUIDSTuff.output) & item.suffix
          Case "Road Chainage"
            decimals = item.decimals
            If decimals < 0 Or decimals > 4 Then decimals = 3
            textLines(i) = textLines(i) & item.prefix & Trim(myUtility.fPbFormat(basicSettings.chainageOnThisRoad, 10, decimals)) & item.suffix
          Case "Side L/R"
            Dim value As String
            Select Case basicSettings.driveOnRoadSide
              Case "L"
                value = "Left"
              Case "R"
                value = "Right"
            End Select

            textLines(i) = textLines(i) & item.prefix & value & item.suffix
        End Select

      Next
    Next

    'now plot it
    Dim currenty As Double = 0.0#
    If data.txtDDistanceBelowPlot = 0 Then
      currenty = -1.5 * linedata(1).textHeight
    Else
      currenty = -Math.Abs(data.txtDDistanceBelowPlot)
    End If

    Dim firsttext As Boolean = True
    Dim t As clsAutocadText
    For i As Integer = 1 To 7
      If Trim(textLines(i)) = "" Then Continue For
      t = New clsAutocadText
      plotobjects.updateText = True
      t.text = Replace(textLines(i), "_", " ")
      t.textLayer = linedata(i).layerName
      t.textStyle = linedata(i).textStyle
      t.textSize = linedata(i).textHeight
      t.verticalMode = TextVerticalMode.TextBottom
      If firsttext Then
        t.y = currenty
        firsttext = False
      Else
        currenty = currenty - t.textSize
        t.y = currenty
      End If

      Select Case data.cboHeadingLocation
        Case "Left"

          ' Left and Right align to the plotted text limits held in localSettings.
          t.x = localSettings.xleftDrawText.plotted + data.txtDXOffset
          t.horizontalMode = TextHorizontalMode.TextLeft
        Case "Right"
          t.x = localSettings.xrightDrawText.plotted + data.txtDXOffset
          t.horizontalMode = TextHorizontalMode.TextRight
        Case "Centre"
          ' For the sections engine, centring is about x 0. Otherwise it is the midpoint of the
          ' limits, so limits 0 and 200 give 100 plus the offset.
          If plotEngineType = modEnums.plotEngineType.sections Then
            t.x = 0.0# + data.txtDXOffset
          Else
            t.x = (localSettings.xleftDrawText.plotted + localSettings.xrightDrawText.plotted) / 2 + data.txtDXOffset
          End If

          t.horizontalMode = TextHorizontalMode.TextCenter
        Case "Top"
          If plotEngineType = modEnums.plotEngineType.sections Then
            t.x = 0.0# + data.txtDXOffset
          Else
            t.x = (localSettings.xleftDrawText.plotted + localSettings.xrightDrawText.plotted) / 2 + data.txtDXOffset
          End If

          t.horizontalMode = TextHorizontalMode.TextCenter
          t.verticalMode = TextVerticalMode.TextBase
          ' Uses the signed distance here, unlike the Math.Abs start point above.
          t.y = localSettings.highDrawy + data.txtDDistanceBelowPlot
      End Select
      plotobjects.text.Add(t)
      currenty = currenty - linedata(i).spacing
    Next  'the lines
  End Sub
  Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

  End Sub
  ''' <summary>
  ''' Replaces the settings objects created in New. sectionlist is not stored.
  ''' </summary>
  Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
    Me.section = section
    globalSettings = xsectGlobals
    localSettings = xsectlocal
    basicSetting = formBasics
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
  ''' Has no Return, so it yields Nothing and reports no layers.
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
  Public Function returnDatum(minx As Double,
                              maxx As Double,
                              ByRef miny As Double,
                              setting As String) As Boolean Implements IMultiPlotting.returnDatum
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

  Public Sub setUpClone(dataEntryObjectPassedIn As IMultiPlotting,
                        parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

  End Sub

  Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

  End Sub

  Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

  End Function

#End Region

End Class

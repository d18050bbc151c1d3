' Stores and restores the settings of the sectionPlotFormat24 cross-section plot item, and at draw
' time places the shapes it has gathered on the sheet. Settings travel as one pipe-delimited
' record. makeString writes FID followed by twelve data fields, and breakString reads them back by
' position, so the two must be changed together. Before drawing, the host must supply the section
' and settings objects through passInSectionClasses and the shared profile data through
' setCommonSettings. computeRowPositions then fixes the row's top from its bottom and band height,
' plotVerticalFrameAndText adds frame lines to plotobjects, and drawTheDataNow shifts plotobjects
' and any pending label collections to the sheet origin and appends them to the caller's list.
Option Compare Text
Option Explicit On
Imports Eto.Forms
Imports NetTopologySuite.Geometries
Imports System.Windows.Forms
Imports TGFLib
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.GraphicsInterface
Imports Bricscad.EditorInput
Imports Bricscad.GraphicsInterface
Public Class clsfrmxsectplotFormat24
Implements IMultiPlotting
''' <summary>
''' Width reserved for heading text. computeHeadingTextWidth resets it to zero, and
''' HeadingTextWidthValue reads and writes it.
''' </summary>
Private headingWidth As Double
''' <summary>
''' Shared profile data assigned by setCommonSettings. plotVerticalFrameAndText reads its sorted
''' offset dictionary and linework layer, so setCommonSettings must run first.
''' </summary>
Private basicSettingsProfile As clsFrmProfilePlotCommonData
Private _bandHeight As Double
Private _datumLevel As Double
''' <summary>
''' Y of the row's bottom edge, set through RowPositionBottom. computeRowPositions derives topLineY
''' from this value.
''' </summary>
Private bottomLineY As Double
''' <summary>
''' Y of the row's top edge. plotVerticalFrameAndText uses it to end frame lines on rows other than
''' the last, and as the base for the crank offsets.
''' </summary>
Private topLineY As Double
Private datum As Double
Private headingCLearance As Double
''' <summary>
''' Form values that makeString and breakString serialise and that drawingID reads and writes.
''' </summary>
Public data As New clsfrmxsectplotFormat24Data
Public counterLocation As Integer
Private _firstPlotted As Boolean
Private _lastPlotted As Boolean
Private _CurrentUsage As String
''' <summary>
''' Set by breakString even when parsing stopped early, so it shows that a record was read, not that
''' every field arrived.
''' </summary>
Private hasData As Boolean
''' <summary>
''' Field separator used both when writing the record and when splitting it back.
''' </summary>
Private csep As String = "|"
Public section As clsSection2
Public basicSetting As clsfrmProfBasics
Public globalSettings As clsXsectGlobals1
Public localSettings As clsXsectLocal2
''' <summary>
''' Lines and text for this item accumulate here across calls. drawTheDataNow gives the collection
''' its sheet translation and hands it to the output list.
''' </summary>
Public plotobjects As New clsMyObjectCollection
Public lastSetting As String
Public storedSections As clsFrmXsectPlotWidthsCalcs
Public storedSection As clsSectionWidth
Public selectedItems As List(Of clsTags)
Public surfacelabelstyle As clsPlotDrawAllItems
Public bandlabelstyle As clsPlotDrawAllItems
Public labelscache As clsAutocadEntities
''' <summary>
''' Optional extra label collections. drawTheDataNow moves them by the same translation as
''' plotobjects, appends them, and then drops the reference.
''' </summary>
Private labelsPlotting As List(Of clsMyObjectCollection)

Public headingplottedAlready As Boolean
Public plottedwithTagdata As List(Of clsfrmprofilePlotChainagePosition)
Public listOfmergesForLayers As New List(Of clsfrmxsectplotlayers23)
Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

End Sub
Private _bandLocation As Integer
Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
Get
    Return _bandLocation
End Get
Set(value As Integer)
    _bandLocation = value
End Set
End Property
Public lineOnlyStyle As clsPlotDrawAllItems
Public textStyle As clsPlotDrawAllItems
Public leftTextStyle As clsPlotDrawAllItems
''' <summary>
''' Gives stored section widths at indices 1 through Count - 1 of dataList a fresh, empty taggedpts
''' list. storedSections must be assigned before this call.
''' </summary>
Public Sub clearIntersectData()
Dim ss As clsSectionWidth
For cnt = 1 To storedSections.dataList.Count - 1
    ss = storedSections.dataList.Item(cnt)
    ' Assigns a new list instead of clearing the old one, so any other code still holding the
    ' previous list keeps its contents.
    ss.taggedpts = New List(Of clsTagsIntersection)
Next

End Sub
 Public Sub createLastSetting() 
 End Sub
 ''' <summary>
 ''' Only the text before the first "\G#@" marker is used. That part is split on csep, and index 0
 ''' holds the FID, so the data fields start at index 1 in the order makeString writes them.
 ''' </summary>
 Public Sub breakString(param As String) Implements IMultiPlotting.breakString
     Dim sa() As String = Split(param, "\G#@")
     Dim sb() As String = Split(sa(0), csep)
     ' If the record has fewer fields than expected, the first missing index throws and the error
     ' is swallowed. Fields already read keep their new values, and the rest keep whatever they
     ' held before.
     Try
     ' Val reads only a leading number, so "12abc" gives 12 and a non-numeric field gives 0 rather
     ' than an error.
     data.txtIDrawingID = Val(sb(1))
     data.chkNoBands = Trim(sb(2))
     data.chkOmitBorders = Trim(sb(3))
     data.chkSampleLine = Trim(sb(4))
     data.chkEnableOverlaps = Trim(sb(5))
     data.txtdMinLeft = Val(sb(6))
     data.txtdmaxright = Val(sb(7))
     data.txtdoverlap = Val(sb(8))
     data.cboPlotMethod = sb(9)
     data.chkReverseChainageOrder = sb(10)
     data.cboLegacyFormat = sb(11)
     data.optOffsetSelection = Val(sb(12))
     Catch ex As Exception

     End Try
     ' Reached whether or not the Try block finished, because the Catch does nothing.
     hasData = True
 End Sub

 ''' <summary>
 ''' Builds a short description from the flags that equal "1". For example, chkNoBands and
 ''' chkOmitBorders both "1" give "Formatting No Bands Omit Border ", always in the order bands,
 ''' sample line, border.
 ''' </summary>
 Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
     Dim thestring As String = "Formatting "

     If data.chkNoBands = "1" Then thestring = thestring & "No Bands "
     If data.chkSampleLine = "1" Then thestring = thestring & "Sample Line "
     If data.chkOmitBorders = "1" Then thestring = thestring & "Omit Border "
     Return thestring
 End Function
 ''' <summary>
 ''' Writes FID, then each data field, each followed by csep, so the record ends with a trailing
 ''' separator. The field order here is the index order breakString expects.
 ''' </summary>
 Public Function makeString() As String Implements IMultiPlotting.makeString
     Dim out As String
     out = FID & csep
     out = out & data.txtIDrawingID & csep
     out = out & data.chkNoBands & csep
     out = out & data.chkOmitBorders & csep
     out = out & data.chkSampleLine & csep
     out = out & data.chkEnableOverlaps & csep
     out = out & data.txtdMinLeft & csep
     out = out & data.txtdmaxright & csep
     out = out & data.txtdoverlap & csep
     out = out & data.cboPlotMethod & csep
     out = out & data.chkReverseChainageOrder & csep
     out = out & data.cboLegacyFormat & csep
     out = out & data.optOffsetSelection & csep
     Return out
 End Function

 Public ReadOnly Property startChainage() As Double
Get
End Get
End Property
Public ReadOnly Property endChainage() As Double
Get
End Get
End Property
'sectionPlotFormat24
Public ReadOnly Property FID As String Implements IMultiPlotting.FID

Get
' Identifier written as the first field of the serialised record.
Return "sectionPlotFormat24"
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
Public Property drawingID As Integer Implements IMultiPlotting.drawingID
    Get
        Return data.txtIDrawingID
    End Get
    Set(value As Integer)
        data.txtIDrawingID = value
    End Set
End Property
''' <summary>
''' Adds this item's output to the shared plotting list, moved to its place on the sheet. The
''' translation is corner offset + page offset + the passed offset + the sheet's left edge. For
''' example, x values 10, 5, 100 and 20 give xTrans 135. localSettings must already be set.
''' </summary>
Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
Dim ap As clsFrmOriginAdjustments = cornerAdjustments
plotobjects.xTrans = ap.xCornerOffset + ap.xPageOffset + xoffset + Me.localSettings.sheetforxy.xleft
plotobjects.yTrans = ap.yCornerOffset + ap.yPageOffset + yoffset + Me.localSettings.sheetforxy.yleft
' Clears only the local reference. The caller's cornerAdjustments object is unaffected and is
' picked up again below for the labels.
ap = Nothing
Dim drivewayxdata As New clsDriveXDATA(drivewayID, Me.data.txtIDrawingID)
' Tags the output with extended data built from the driveway ID and this item's drawing ID.
plotobjects.setOutXData = drivewayxdata.makeString
plotting.Add(plotobjects)
' Labels get exactly the same translation as plotobjects, so they stay aligned with the linework.
If labelsPlotting IsNot Nothing Then
    ap = cornerAdjustments
    For Each ap1 As clsMyObjectCollection In labelsPlotting
        ap1.xTrans = ap.xCornerOffset + ap.xPageOffset + xoffset + Me.localSettings.sheetforxy.xleft
        ap1.yTrans = ap.yCornerOffset + ap.yPageOffset + yoffset + Me.localSettings.sheetforxy.yleft
    Next
    ap = Nothing
    plotting.AddRange(labelsPlotting)
End If
' Dropped after use so a later call does not append the same label collections a second time.
labelsPlotting = Nothing
End Sub
Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

End Sub
Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

End Function
'pass in the classes
Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
' Keeps references to the caller's objects; sectionlist is not stored. plotVerticalFrameAndText
' and drawTheDataNow depend on basicSetting and localSettings set here.
Me.section = section
Me.globalSettings = xsectGlobals
Me.localSettings = xsectlocal
Me.basicSetting = formBasics
End Sub
Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

End Sub
Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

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
Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets


End Sub
Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
basicSettingsProfile = commonSettings
End Sub
Public Sub setUpData() Implements IMultiPlotting.setUpData

End Sub
Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

End Function

''' <summary>
''' plotobjects already exists from its field initialiser, so its update flags can be set here.
''' headingCLearance copies the shared value at construction, so later changes to that value do not
''' reach this instance.
''' </summary>
Public Sub New()
plotobjects.updateLines = True
plotobjects.updateText = True
headingCLearance = profilePlotHeadingClearance
End Sub
''' <summary>
''' x limits come from the local draw-line extents in world units. These are passed with miny and
''' maxy to section.design.yRange to obtain the y limits. The function returns True without checking
''' the result.
''' </summary>
Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
minx = localSettings.xleftDrawLines.world
maxx = localSettings.xrightdrawlines.world
section.design.yRange(miny, maxy, minx, maxx)
Return True
End Function
Public Sub maximumYatChainagePositions(position As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions


End Sub
''' <summary>
''' For each entry in the sorted offset dictionary, draws a vertical frame line starting at
''' bottomLineY. When the position was cranked and this is the last row, it draws a dogleg instead.
''' Example: cranked x 50, original x 48, topLineY 100, crank distances 5 and 10 give
''' (50,bottom)-(50,105), then (50,105)-(48,110), then (48,110)-(48,maximumScaledYValue).
''' </summary>
Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
'plot the bottom vertical frame
    Dim li As clsAutocadLine
    Dim t As clsAutocadText
    For Each kvp In basicSettingsProfile.plotOffsetsSearchSortedDict
        ' Differences of 0.01 or less count as uncranked, so near-equal positions get a single
        ' straight line.
        If Math.Abs(kvp.Value.crankedScalePosition - kvp.Value.originalScaledPosition) > 0.01 And lastPlotted Then
            Dim y4 As Double = Me.topLineY + basicSetting.data.txtDCrankingDistance1
            Dim y5 As Double = Me.topLineY + basicSetting.data.txtdCrankingDistance2
            li = New clsAutocadLine
            li.x1 = kvp.Value.crankedScalePosition
            li.x2 = li.x1
            li.y1 = Me.bottomLineY
            li.y2 = y4
            li.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
            Me.plotobjects.linesADD(li)
            li = New clsAutocadLine
            li.x1 = kvp.Value.crankedScalePosition
            li.y1 = y4
            li.x2 = kvp.Value.originalScaledPosition
            li.y2 = y5
            li.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
            Me.plotobjects.linesADD(li)
            li = New clsAutocadLine
            li.x1 = kvp.Value.originalScaledPosition
            li.y1 = y5
            li.x2 = kvp.Value.originalScaledPosition
            li.y2 = kvp.Value.maximumScaledYValue
            li.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
            Me.plotobjects.linesADD(li)
        Else
            li = New clsAutocadLine
            li.x1 = kvp.Value.crankedScalePosition
            li.x2 = li.x1
            li.y1 = Me.bottomLineY
            ' Only the last row runs up to the maximum scaled y at that position. Lower rows stop
            ' at their own top edge.
            If Me.lastPlotted = True Then
                li.y2 = kvp.Value.maximumScaledYValue
            Else
                li.y2 = Me.topLineY
            End If

            li.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
            Me.plotobjects.linesADD(li)

        End If
    Next
End Sub
Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

End Sub
''' <summary>
''' Appends section points 1 through ptCount to the polyline in order. x converts offset with plotmm
''' against a zero origin and scalex. y converts level against the top-line position and world datum
''' level with scaley.
''' </summary>
Private Sub addLinesToPoly(theSection As clsSection1, polyline As clsAutocadPolyLine)
Dim x, y As Double
For cnt = 1 To theSection.ptCount
    With theSection.xsectCLS(cnt)
        Dim pt As Teigha.Geometry.Point2d
        x = plotmm(.offsetQZ, 0, 0, globalSettings.scalex)
        y = plotmm(.levelQZ, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
        pt = New Teigha.Geometry.Point2d(x, y)
        polyline.addNextPoint(pt)
    End With
Next

End Sub
Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

End Sub
''' <summary>
''' Registers one intersection's chainage, offset, level, coordinates and tag details in the given
''' label style under fixed key names. Here data is the parameter, which hides the class's data
''' field.
''' </summary>
Public Sub addbanddata(bandlabelstyle As clsPlotDrawAllItems, data As clsTagsIntersection)

     Dim ob1 As clsPlotDrawAllItems = bandlabelstyle
        ob1.addToPlotVarDouble("plotlayAlignCh-1", data.chainage)
        ob1.addToPlotVarDouble("plotlayOffset-2", data.offset)
        ob1.addToPlotVarDouble("plotlayLevel-3", data.level)
        ob1.addToPlotVarDouble("plotlayX-4", data.xint)
        ob1.addToPlotVarDouble("plotlayY-5", data.yint)
        ob1.addToPlotVarString("plotlayTagName-6", data.tagclass.tagText)
        ob1.addToPlotVarString("plotlayAlignName-7", data.alignmentname)
        ob1.addToPlotVarString("plotlayLayerName-8", data.tagclass.layer)
        ob1.addToPlotVarString("plotlayENtityName-9", data.tagclass.objectType)
        ob1.addToPlotVarString("plBlank", "")
        ob1 = Nothing

End Sub
Private Sub plotstuff(asection As clsSection1)
  
Dim plotVarLines As Boolean = True
Dim ll As clsAutocadLine
Dim tt As clsAutocadText
    
End Sub
''' <summary>
''' Returns the band label style's text size, or 0 (the function's default value) when no band style
''' is set.
''' </summary>
Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight

    If bandlabelstyle IsNot Nothing Then
        bandVerticalTextHeight = bandlabelstyle.textSize
    Else
    End If
End Function
''' <summary>
''' Returns lastPosition unchanged, so a caller accumulating positions gets no advance from this
''' item.
''' </summary>
Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double  Implements IMultiPlotting.computeVCGradeAndLengPositions
   Return  lastPosition
End Function
Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
    Get
        Return Me.topLineY
    End Get
    Set(value As Double)
        topLineY = value
    End Set
End Property
Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
    Get
        Return Me.bottomLineY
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
''' Band heights below 0.002 are treated as zero. With bottom 40: height 8 gives top 48, and height
''' 0.001 gives top 40.
''' </summary>
Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
    If _bandHeight < 0.002 Then
        Me.topLineY = bottomLineY
    Else
        Me.topLineY = bottomLineY + _bandHeight
    End If
End Sub
''' <summary>
''' Ignores its argument and always sets the band height to zero, so a following computeRowPositions
''' collapses the row to a line.
''' </summary>
Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
    _bandHeight = 0
End Sub
Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
    headingWidth = 0
    Dim ht As Double


End Sub
Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
    Get
        Return headingWidth
    End Get
    Set(value As Double)
        headingWidth = value
    End Set
End Property
Private _justAdded As Boolean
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
''' Always False for this item.
''' </summary>
Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
    Get
        Return False
    End Get
End Property
Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
    Get
        Return Me._CurrentUsage
    End Get
    Set(value As String)
        Me._CurrentUsage = value
    End Set
End Property

Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

End Function
Private _editDateTime As String
Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
    Get
        Return Me._editDateTime
    End Get
    Set(value As String)
        Me._editDateTime = value
    End Set
End Property
Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

End Function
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

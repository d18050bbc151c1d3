' Provides plot items for cross-section drawings that plug into the IMultiPlotting interface, plus
' small holders for their settings. clsfrmXsectPlotPageParam only saves and reloads page settings
' as one text line; almost every drawing member is empty or returns a default.
' clsfrmXsectPlotPipe18 loads its settings through breakString and gets its section, global, local
' and basic settings from passInSectionClasses. A caller assigns pipelist, and
' plotHeadingsAndHorFrameSection turns each pipe into ellipses, boxes, lines and text in
' plotobjects. drawTheDataNow then sets the translation and extended data on that collection and
' adds it to the caller's plotting list, so passInSectionClasses must run before either drawing
' method reads the settings.
Option Compare Text
Imports System.Text
Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' Holds the settings of one plotted page as public fields so they can travel as one stored line;
''' the interface members that draw or measure do nothing here.
''' </summary>
Public Class clsfrmXsectPlotPageParam
    Implements torriRia.IMultiPlotting

    Public pageNo As String
    Public chainage As String
    ''' <summary>
    ''' These defaults stay in place until breakString overwrites them, or when a stored line is too
    ''' short to reach their index.
    ''' </summary>
    Public mode As String = "All"
    Public range As Double = 100
    ''' <summary>
    ''' startCh and endCh begin at -1.0E+30 and keep that value until a loaded line or a caller
    ''' replaces it.
    ''' </summary>
    Public startCh As Double = -1.0E+30
    Public endCh As Double = -1.0E+30
    Public topCheck As String
    Public extraCheck As String
    Public bandsCheck As String
    Public annoCheck As String
    Public baseStyle As String
    ''' <summary>
    ''' justchangetheStart is not written by makeString, so it does not survive a save and reload.
    ''' </summary>
    Public justchangetheStart As Boolean
    Public cboChainageList As String
    Public chkApplyStartEnd As String
    ''' <summary>
    ''' Writes FID first, then the thirteen settings in a fixed order; breakString reads them back
    ''' by position, so a field added here must get the next index there too.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        'make the string for storage as a single line of text (one line in a file)
        Dim sb As New StringBuilder
        appendItem(sb, FID)
        appendItem(sb, pageNo)
        appendItem(sb, chainage)
        appendItem(sb, mode)
        ' The three numeric settings go through myf, while breakString reads them back with Val,
        ' which parses only a leading number and gives 0 for text that does not start with one.
        appendItem(sb, myf(startCh))
        appendItem(sb, myf(endCh))
        appendItem(sb, myf(range))
        appendItem(sb, topCheck)
        appendItem(sb, extraCheck)
        appendItem(sb, bandsCheck)
        appendItem(sb, annoCheck)
        appendItem(sb, baseStyle)
        appendItem(sb, cboChainageList)
        appendItem(sb, chkApplyStartEnd)
        Return sb.ToString
    End Function
    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "sectionPlotPage"
        End Get
    End Property

    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        ' The index of each read below matches the order of the appendItem calls in makeString:
        ' element 0 is the FID, and the settings start at 1.
        Dim s() As String = Split(param, "|")

        ' A line with fewer than fourteen parts throws on the first missing index. The Catch
        ' swallows it, so earlier fields keep their new values and later ones keep whatever they
        ' held; an empty line splits into one element and changes nothing.
        Try
            pageNo = Trim(s(1))
            ' A blank page number after trimming is replaced with "1", so a loaded page is never
            ' left without a number.
            If pageNo = "" Then pageNo = "1"
            chainage = s(2)
            mode = s(3)
            startCh = Val(s(4))
            endCh = Val(s(5))
            range = Val(s(6))
            topCheck = s(7)
            extraCheck = s(8)
            bandsCheck = s(9)
            annoCheck = s(10)
            baseStyle = s(11)
            cboChainageList = s(12)
            chkApplyStartEnd = s(13)
        Catch ex As Exception

        End Try
    End Sub

    Public Function addAlignmentToList(ByVal list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList
        'not needed from a page parameters object
    End Function

    Public Function addLayerToList(ByVal list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList
        'not needed from a page parameters object
    End Function

    Public Function addSUrfaceToList(ByVal list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList
        'not needed from a page parameters object
    End Function

    Public Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed
        'not needed from a page parameters object - alignment for YS only
    End Function

    ''' <summary>
    ''' This auto-property keeps whatever is set, unlike distanceAboveDatum, RowPositionTop and
    ''' RowPositionBottom below, which always read 0 and drop any value set.
    ''' </summary>
    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
    End Function

    Private _editDateTime As String
    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(ByVal value As String)
            _editDateTime = value
        End Set
    End Property

    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        'not needed from a page parameters object - alignment for YS only
    End Sub

    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        'not needed from a page parameters object - alignment for YS only
    End Sub

    Public Function computeVCGradeAndLengPositions(ByVal lastDistanceFromDatum As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        'not needed from a page parameters object - alignment for YS only
    End Function

    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0
        End Get
        Set(ByVal value As Double)

        End Set
    End Property

    Public Property drawingID() As Integer Implements IMultiPlotting.drawingID
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawtitleblock As Boolean, ByVal cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

    End Sub

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue

    Public Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstplotted
        End Get
        Set(ByVal value As Boolean)
            _firstplotted = value
        End Set
    End Property
    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastplotted
        End Get
        Set(ByVal value As Boolean)
            _lastplotted = value
        End Set
    End Property

    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed
        'N/A 
    End Function
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        ' Fixed text shown for this item in the list, whatever settings it holds.
        Return "Page Settings [Cannot be edited]"
    End Function
    Public Sub maximumYatChainagePositions(ByVal position As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions
        'not needed from a page parameters object
    End Sub

    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        'N/A
    End Sub
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
    End Sub

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
        'not needed from a page parameters object
    End Sub

    Public Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
        'not needed from a page parameters object
    End Sub

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub
    ''' <summary>
    ''' Always False, so this item is never treated as plotted in a band.
    ''' </summary>
    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get
            Return False
        End Get
    End Property

    Public Sub plotTopBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText

    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection
        'not needed from a page parameters object
    End Sub

    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        'not needed from a page parameters object
    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        'not needed from a page parameters object
    End Function
    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets
        'make sure you set up the offsets correctly
    End Sub

    Public Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets
        'make sure you set up the offsets correctly
    End Sub

    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return 0
        End Get
        Set(ByVal value As Double)

        End Set
    End Property

    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return 0
        End Get
        Set(ByVal value As Double)

        End Set
    End Property

    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        'not needed from a page parameters object
    End Sub

    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        'not needed from a page parameters object
    End Sub
    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub

    Public Function surfaceUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed
        'not needed from a page parameters object
    End Function
    Private _CurrentUsage As String
    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(ByVal value As String)
            _CurrentUsage = value
        End Set
    End Property
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        'nowt to do
    End Sub

    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function
    ''' <summary>
    ''' Backing fields for firstPlotted and lastPlotted, declared after the properties that use
    ''' them.
    ''' </summary>
    Private _lastplotted As Boolean
    Private _firstplotted As Boolean

    Private _bandLocation As Integer
    Public Property bandLocation() As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(ByVal value As Integer)
            _bandLocation = value
        End Set
    End Property

    Public Function addXsectData(ByVal thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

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
    Public Property drawTopDownLeaders() As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(ByVal value As Boolean)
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

    Public Sub setUpClone(ByVal dataEntryObject As IMultiPlotting, ByVal parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(ByVal globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
End Class

''' <summary>
''' Settings for clsfrmXsectPlotPipe18, filled by its breakString and written by its makeString. The
''' chk fields are compared with "1" when plotting, and any other text counts as off.
''' </summary>
Public Class clsfrmXsectPlotPipe18Data
    Public chkPlotInvertRL As String
    Public chkPlotDescription As String
    Public chkPlotDiameter As String
    Public chkPlotPipes As String
    Public txtIDrawingID As Integer
    Public cboTextLayer As String
    Public cboTextStyle As String
    Public txtDTextHeight As Double
    Public cboPipeLayer As String
End Class
''' <summary>
''' Draws pipes crossing a cross-section: single-offset pipes as circles or boxes seen end-on,
''' two-offset pipes as a pair of parallel lines, each with optional diameter, invert and
''' description text.
''' </summary>
Public Class clsfrmXsectPlotPipe18
    Implements IMultiPlotting

    Private headingWidth As Double
    Private basicSettingsProfile As clsFrmProfilePlotCommonData
    Private _bandHeight As Double
    Private _datumLevel As Double
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double 'level associated with the RL for the top band.
    ''' <summary>
    ''' The one drawing collection this item fills in plotHeadingsAndHorFrameSection and hands over
    ''' in drawTheDataNow; it is created in the constructor.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection ' All the objcets in this text string plot
    Private headingCLearance As Double
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean
    Public section As clsSection2
    Public basicSetting As clsfrmProfBasics
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2
    Public data As New clsfrmXsectPlotPipe18Data
    Private _CurrentUsage As String
    ''' <summary>
    ''' Set True by breakString even when some fields were missing from the stored line.
    ''' </summary>
    Private hasData As Boolean
    Private _justAdded As Boolean

    Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        ' csep is "|", so each stored setting is one part of the line, and index 0 holds the FID
        ' written by makeString.
        Dim s() As String = Split(param, csep)
        ' With On Error Resume Next, a missing trailing field only skips its own assignment; that
        ' field keeps its previous value and the rest still load.
        On Error Resume Next
        data.chkPlotInvertRL = s(1)
        data.chkPlotDescription = s(2)
        data.chkPlotDiameter = s(3)
        data.chkPlotPipes = s(4)
        ' Val returns a Double that is narrowed to the Integer field, so "5" loads as 5 and
        ' non-numeric text loads as 0.
        data.txtIDrawingID = Val(s(5))
        data.cboTextLayer = s(6)
        data.cboTextStyle = s(7)
        data.txtDTextHeight = Val(s(8))
        data.cboPipeLayer = s(9)
        hasData = True
    End Sub

    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        'make the string for display on the form (one line in a listview)
        Dim t As String = ""
        t = "Pipe Plotting"
        Return t
    End Function

    Public Function makeString() As String Implements IMultiPlotting.makeString
        'make the string for storage as a single line of text (one line in a file)
        Dim s As String = FID & csep
        s = s & data.chkPlotInvertRL & csep
        s = s & data.chkPlotDescription & csep
        s = s & data.chkPlotDiameter & csep
        s = s & data.chkPlotPipes & csep
        ' Str puts a leading space before a non-negative number, so it is trimmed to keep the
        ' stored field as bare digits.
        s = s & Trim(Str(data.txtIDrawingID)) & csep
        s = s & data.cboTextLayer & csep
        s = s & data.cboTextStyle & csep
        s = s & data.txtDTextHeight & csep
        s = s & data.cboPipeLayer & csep

        Return s
    End Function

    ''' <summary>
    ''' An instance field initializer, so it already holds "|" before any method runs, even though
    ''' it is declared below the methods that use it.
    ''' </summary>
    Private csep As String = "|"

    ''' <summary>
    ''' Encodes a check box as "1" or "0", the same text the plot code tests for.
    ''' </summary>
    Private Function readCheckBox(ByVal chkBox As CheckBox) As String
        If chkBox.Checked = True Then
            Return "1"
        Else
            Return "0"
        End If
    End Function
    ''' <summary>
    ''' Any value other than "1", including Nothing or an empty string, leaves the box unchecked.
    ''' </summary>
    Private Sub SetCheckBox(ByVal chkBox As CheckBox, ByVal value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If

    End Sub
    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "sectionPlotPipes18"
        End Get
    End Property

    Public Function addAlignmentToList(ByVal list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList
    End Function

    Public Function addLayerToList(ByVal list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList
    End Function

    Public Function addSUrfaceToList(ByVal list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList
    End Function

    Public Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed
    End Function

    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0
        End Get
        Set(ByVal value As Double)

        End Set
    End Property

    ''' <summary>
    ''' Filled by the caller. plotHeadingsAndHorFrameSection draws nothing while it is Nothing or
    ''' empty.
    ''' </summary>
    Public pipelist As List(Of PipeDrawType)
    ''' <summary>
    ''' Places the collection on the sheet by summing four x and four y offsets: corner edit, page,
    ''' the caller's offset and the sheet's left point. It then tags the collection with the
    ''' driveway ID and this item's drawing ID, and adds this same collection to the caller's list.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawtitleblock As Boolean, ByVal cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

        'has there been an edit, if so use the adjusted coords and offset of the parent driveway
        With cornerAdjustments
            plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft
            plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettings.sheetforxy.yleft
        End With
        ' The extended data carries data.txtIDrawingID, the same value exposed through the
        ' drawingID property.
        Dim drivex As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = drivex.makeString
        plotting.Add(plotobjects)
    End Sub

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed
        'N/A
    End Function

    Public Sub maximumYatChainagePositions(ByVal position As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

    End Sub

    ''' <summary>
    ''' Converts each pipe's offsets and levels to paper units with plotmm and adds its shapes and
    ''' labels to plotobjects. It reads localSettings, globalSettings and basicSetting, so
    ''' passInSectionClasses must have run first. A pipe whose numOffsets is neither 1 nor 2 adds
    ''' nothing.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

        If pipelist Is Nothing Then
            Exit Sub
        Else
            If pipelist.Count = 0 Then
                Exit Sub
            End If
        End If
        Dim x0 As Double
        Dim x1 As Double
        ' V and csect are declared with upper bound 2, giving the three elements that DrawEllipse
        ' copies.
        Dim V(2) As Double
        Dim i As Double
        Dim yOff As Double
        Dim j As Double
        Dim k As Double
        Dim C1 As Double
        Dim c2 As Double
        Dim x0offs As Double
        Dim PipeLine As New clsLineTag
        Dim aline As New clsLineTag
        Dim cpc As Double
        Dim csect(2) As Double
        Dim ii As Integer
        ii = r.CurrentRoadNumber
        ' Every level is converted against this datum level and the position of the top line;
        ' offsets are converted with zeros in those two places.
        Dim datumLevel As Double = localSettings.datumlevelWorld
        Dim posTopLine As Double = localSettings.positionOfTopLine
        Dim layerName As String = data.cboPipeLayer
        Dim styleName As String = data.cboTextStyle
        Dim textHeight As Single = data.txtDTextHeight
        For Each P1 As PipeDrawType In pipelist
            With P1

                Dim OffS As String
                If UCase(.Class_Renamed) = "OBSTN" Then
                    OffS = ""
                Else
                    OffS = ""
                End If

                ' One offset: the pipe is seen end-on at a single point, with its invert at
                ' level1.
                If .numOffsets = 1 Then
                    'we have a single point.
                    'get the offsets
                    x0 = plotmm(.offset1, 0, 0, globalSettings.scalex)
                    yOff = plotmm(.level1, posTopLine, datumLevel, globalSettings.scaley)
                    ' j is the paper y of the pipe top: the invert plus the diameter converted
                    ' from millimetres to metres. For example, a diameter of 300 adds 0.3 to the
                    ' level before conversion.
                    j = plotmm(.level1 + (.DiameterMM / 1000), posTopLine, datumLevel, globalSettings.scaley)
                    'draw the little circle for a point
                    V(0) = x0
                    ' The centre sits halfway between invert and top, and i is the vertical
                    ' half-size. For example, yOff 40 and j 46 give centre y 43 and i 3.
                    V(1) = (j + yOff) / 2
                    i = (j - yOff) / 2

                    csect(0) = 0
                    csect(1) = i
                    ' k is the horizontal half-size on paper: the point half a diameter to the
                    ' right (DiameterMM / 2000 in metres) minus the centre x. Because x and y can
                    ' use different scales, k and i can differ, and that is why the shape is drawn
                    ' as an ellipse.
                    k = plotmm(.offset1 + (.DiameterMM / 2000), 0, 0, globalSettings.scalex) - x0

                    ' Box pipes use half the external width, added to the offset as it stands, for
                    ' the horizontal half-size, and i for the vertical half-size.
                    If .actualData.isBox Then
                        C1 = i
                        c2 = plotmm(.offset1 + (.actualData.externalWidth / 2), 0, 0, globalSettings.scalex) - x0
                        Dim l As New List(Of clsXYPoint)
                        clsACW.calculateBox(V, C1, c2, layerName, l)
                        clsACW.drawBox(plotobjects, l, layerName)
                    Else
                        ' The major-axis vector starts as (0, i), and sortOutEllipse also receives
                        ' k and sets cpc. DrawEllipse draws nothing unless cpc ends up above
                        ' 0.0000002 and at most 1.
                        sortOutEllipse(k, i, csect, cpc)
                        DrawEllipse(plotobjects, V, csect, cpc, data.cboPipeLayer)
                    End If

                    Dim aus As String = ""
                    ' Box pipes get no diameter number, only a blank that the Trim below removes.
                    ' Circles get Str of the diameter, which carries a leading space that Trim
                    ' also removes when it opens the label.
                    If data.chkPlotDiameter = "1" Then
                        If .actualData.isBox Then
                            aus = OffS & " "
                        Else
                            aus = OffS & Str(.DiameterMM) & " "
                        End If
                    End If
                    If data.chkPlotInvertRL = "1" Then
                        aus = aus & "Inv " & Trim(myUtility.fPbFormat(.level1, 10, 3))
                    End If
                    aus = Trim(aus)
                    ' The label is drawn only when some text remains after trimming, so turning
                    ' off both the diameter and invert options draws nothing here.
                    If Trim(aus) <> "" Then
                        ' The label starts 0.5 above the pipe top at the centre x. The value
                        ' passed in the ninth place is π/2 here but 0 in the two-offset branch.
                        VdToACText(plotobjects, data.cboTextStyle, aus, x0, j + 0.5, data.txtDTextHeight, acAlignmentLeft, 0, 7, 1.570796326794895, data.cboTextLayer)
                    End If

                    If data.chkPlotDescription = "1" Then
                        aus = .Class_Renamed
                        aus = Trim(aus)
                        ' x0 moves right by one text height plus 0.5 so the description sits
                        ' beside the first label instead of on top of it. x0 is set again for the
                        ' next pipe, so this shift does not carry over.
                        x0 = x0 + data.txtDTextHeight + 0.5
                        VdToACText(plotobjects, data.cboTextStyle, aus, x0, j + 0.5, data.txtDTextHeight, acAlignmentLeft, 0, 7, 1.570796326794895, data.cboTextLayer)
                    End If


                ' Two offsets: a run across the section from dist1 to dist2, with invert levels
                ' level1 and level2 at its ends.
                ElseIf .numOffsets = 2 Then
                    'we have two points . one at each end. and a level at each end in positions 1 and 2
                    'get the offsets
                    x0 = plotmm(.dist1, 0, 0, globalSettings.scalex)
                    C1 = plotmm(.level1, posTopLine, datumLevel, globalSettings.scaley)
                    x1 = plotmm(.dist2, 0, 0, globalSettings.scalex)
                    c2 = plotmm(.level2, posTopLine, datumLevel, globalSettings.scaley)
                    ' A run starting left of the left sheet line is cut there. Its level at that
                    ' offset is interpolated between the two ends, and x0offs, which receives it,
                    ' is plotted as a level. The cut end is then drawn at the left sheet line.
                    If .dist1 < basicSetting.data.txtdleftlines Then
                        myUtility.RoadPtsInterpolate(.dist1, .level1, .dist2, .level2, basicSetting.data.txtdleftlines, x0offs)
                        x0 = plotmm(basicSetting.data.txtdleftlines, 0, 0, globalSettings.scalex)
                        C1 = plotmm(x0offs, posTopLine, datumLevel, globalSettings.scaley)
                    End If
                    ' Same clipping at the right sheet line. x0offs is reused for this end because
                    ' the left result has already been converted into C1.
                    If .dist2 > basicSetting.data.txtdrightlines Then
                        myUtility.RoadPtsInterpolate(.dist1, .level1, .dist2, .level2, basicSetting.data.txtdrightlines, x0offs)
                        x1 = plotmm(basicSetting.data.txtdrightlines, 0, 0, globalSettings.scalex)
                        c2 = plotmm(x0offs, posTopLine, datumLevel, globalSettings.scaley)

                    End If
                    ' First line: the invert from end to end, after any clipping.
                    clsACW.drawLinePaper(plotobjects, x0, C1, x1, c2, 0, layerName, PipeLine)

                    'draw parallel line to pipe width
                    C1 = C1 + ((.DiameterMM / 1000) / globalSettings.scaley)
                    c2 = c2 + ((.DiameterMM / 1000) / globalSettings.scaley)

                    clsACW.drawLinePaper(plotobjects, x0, C1, x1, c2, 0, layerName, PipeLine)
                    Dim aus As String = ""
                    If data.chkPlotDiameter = "1" Then
                        aus = OffS & Str(.DiameterMM) & " "
                    End If
                    If data.chkPlotInvertRL = "1" Then
                        ' The invert shown is the stored level1 at dist1, even when that end has
                        ' been clipped back to the sheet line.
                        aus = aus & "Inv " & Trim(myUtility.fPbFormat(.level1, 10, 3))
                    End If
                    If Trim(aus) <> "" Then
                        ' Because C1 now holds the upper line, this label sits 0.5 above the
                        ' pipe's top line at its left end.
                        VdToACText(plotobjects, styleName, aus, x0, C1 + 0.5, textHeight, acAlignmentLeft, 0, 7, 0, data.cboTextLayer)
                    End If

                    If data.chkPlotDescription = "1" Then
                        aus = .description
                        ' The description goes one text height plus 1 above that top line, clear
                        ' of the diameter and invert label at C1 + 0.5.
                        i = C1 + textHeight + 1

                        VdToACText(plotobjects, styleName, aus, x0, i, textHeight, acAlignmentLeft, 0, 7, 0, data.cboTextLayer)
                    End If

                End If

            End With
        Next
    End Sub
    ''' <summary>
    ''' Copies the centre and major-axis vector into a new ellipse on the given layer, adds it to
    ''' the collection and sets updateEllipse so the collection knows it now holds ellipses.
    ''' Out-of-range ratios add nothing and leave the flag unchanged.
    ''' </summary>
    Public Sub DrawEllipse(ByVal paperCache As clsMyObjectCollection, ByRef pc() As Double, ByRef pMajor() As Double, ByRef radiusRatio As Double, ByRef pipeLayer As String)
        ' pc(0) BASE pmajor x radiusratio is vector to the ellipse centre
        'pMajor(0) vector to one end from the centre
        'radiusRatio is R3 x R9 or R3 y R9 can be 1
        If radiusRatio <= 0.0000002 Or radiusRatio > 1 Then Exit Sub
        Dim obj As New clsAutocadEllipse

        obj.Layer = pipeLayer
        obj.location(0) = pc(0)
        obj.location(1) = pc(1)
        obj.location(2) = pc(2)
        obj.pmajor(0) = pMajor(0)
        obj.pmajor(1) = pMajor(1)
        obj.pmajor(2) = pMajor(2)
        obj.radiusRatio = radiusRatio
        paperCache.updateEllipse = True
        paperCache.ellipsess.Add(obj)

    End Sub

    Public Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
        'Not needed

    End Sub

    Public Sub plotTopBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand


    End Sub

    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText



    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub

    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals

    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

        'return value is if plotting in a band
    End Function
    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets
        'make sure you set up the offsets correctly
    End Sub
    Public Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub

    Public Function surfaceUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function

    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        'not used for sections
        Return 0
    End Function

    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        'not used for sections
        Return lastPosition
    End Function

    ''' <summary>
    ''' Keeps references to the section and the three settings objects that the drawing methods
    ''' read; sectionlist is not kept.
    ''' </summary>
    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettings = xsectGlobals
        localSettings = xsectlocal
        basicSetting = formBasics
    End Sub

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
    ''' A band height below 0.002 counts as none. For example, bottom 50 with height 10 gives top
    ''' 60, while height 0.001 gives top 50.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub

    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettingsProfile = commonSettings
    End Sub

    ''' <summary>
    ''' Reads and writes the stored drawing ID, so a value set here is saved by makeString and used
    ''' in drawTheDataNow.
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
    ''' The argument is ignored. The band height becomes 0 only when the omit-bands option reads
    ''' "1"; otherwise it is left as it was.
    ''' </summary>
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        If basicSetting.data.chkOmitBands = "1" Then
            _bandHeight = 0
        End If
    End Sub

    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        headingWidth = 0
    End Sub

    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(ByVal value As Double)
            headingWidth = value
        End Set
    End Property

    Public Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(ByVal value As Boolean)
            _firstPlotted = value
        End Set
    End Property
    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(ByVal value As Boolean)
            _lastPlotted = value
        End Set
    End Property
    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The new collection has its line and text flags set up front, since every pipe adds lines or
    ''' text; the ellipse flag is set only when DrawEllipse adds an ellipse.
    ''' </summary>
    Public Sub New()
        headingCLearance = profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True
    End Sub
    Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(ByVal value As String)
            _CurrentUsage = value
        End Set
    End Property
    Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function
    Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
    Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        'nowt to do
    End Sub

    Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function
    Property bandLocation() As Integer Implements IMultiPlotting.bandLocation

    Function addXsectData(ByVal thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

    End Function

    Function imultiFunction11() As Integer Implements IMultiPlotting.imultiFunction11

    End Function

    Function imultiFunction12() As Integer Implements IMultiPlotting.imultiFunction12

    End Function

    Function imultiFunction13() As Integer Implements IMultiPlotting.imultiFunction13

    End Function

    Function imultiFunction14() As Integer Implements IMultiPlotting.imultiFunction14

    End Function

    Function imultiFunction15() As Integer Implements IMultiPlotting.imultiFunction15

    End Function

    Function imultiFunction16() As Integer Implements IMultiPlotting.imultiFunction16

    End Function

    Function imultiFunction17() As Integer Implements IMultiPlotting.imultiFunction17

    End Function

    Function imultiFunction18() As Integer Implements IMultiPlotting.imultiFunction18

    End Function

    Function imultiFunction19() As Integer Implements IMultiPlotting.imultiFunction19

    End Function

    Property drawTopDownLeaders() As Boolean Implements IMultiPlotting.drawTopDownLeaders


    Function isActive() As Integer Implements IMultiPlotting.isActive
    End Function

    Function imultiFunction3() As Integer Implements IMultiPlotting.imultiFunction3

    End Function

    Function imultiFunction4() As Integer Implements IMultiPlotting.imultiFunction4

    End Function

    Function imultiFunction5() As Integer Implements IMultiPlotting.imultiFunction5

    End Function

    Function imultiFunction6() As Integer Implements IMultiPlotting.imultiFunction6

    End Function

    Function imultiFunction7() As Integer Implements IMultiPlotting.imultiFunction7

    End Function

    Function imultiFunction8() As Integer Implements IMultiPlotting.imultiFunction8

    End Function

    Function imultiFunction9() As Integer Implements IMultiPlotting.imultiFunction9

    End Function

    Sub setUpClone(ByVal dataEntryObject As IMultiPlotting, ByVal parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Sub createPlotLists(ByVal globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
End Class



''' <summary>
''' Plain holder for a chainage and a list of labelled coordinate records; the class only stores
''' them.
''' </summary>
Public Class clsfrmxsectplotSUBGRADE
    Public subCoords As New List(Of clsSubGradeArrayXYLabels)
    Public chainage As Double
End Class

''' <summary>
''' Plain holder for a line-work layer, an active flag kept as text, and a drawing ID.
''' </summary>
Public Class clsfrmxsectplotSubgrade21Data
    Public cboLineWorkLayer As String
    Public chkActive As String
    Public txtIDrawingID As Integer

End Class

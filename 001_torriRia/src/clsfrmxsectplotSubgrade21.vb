' Draws subgrade lines on a cross-section plot as one plug-in behind the IMultiPlotting interface,
' with many interface members left empty or returning fixed values. Its settings (linework layer,
' active flag, drawing ID) live in data and round-trip through makeString and breakString as a
' pipe-delimited string. passInSectionClasses must supply the section, global and local settings,
' and subgradeStuff must be filled, before plotSectionLine or returnMaxMinVals run.
' plotSectionLine builds clipped, scaled polylines into the shared plotobjects collection;
' drawTheDataNow then places that collection on the sheet, tags it with XData and appends it to
' the caller's plot list. Option Compare Text makes the string tests on the active flag and layer
' names case-insensitive.
Option Compare Text

Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports System.Math


Public Class clsfrmxsectplotSubgrade21
Implements IMultiPlotting

    Private headingWidth As Double
    Private basicSettingsProfile As clsFrmProfilePlotCommonData
    Private _bandHeight As Double
    Dim _datumLevel As Double
    Private bottomLineY As Double

    Private topLineY As Double

    Private datum As Double

    ''' <summary>
    ''' Output collection created in the constructor; plotSectionLine adds polylines to it and
    ''' drawTheDataNow sets its translation and XData before handing it to the caller's list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    ''' <summary>
    ''' Takes the shared profilePlotHeadingClearance value when the object is created.
    ''' </summary>
    Private headingCLearance As Double = profilePlotHeadingClearance
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean
    ''' <summary>
    ''' Persisted settings: the linework layer, the active flag held as the string "1" when on, and
    ''' the drawing ID.
    ''' </summary>
    Public data As New clsfrmxsectplotSubgrade21Data
    Private _CurrentUsage As String
    Public section As clsSection2
    Public basicSetting As clsfrmProfBasics
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2
    ''' <summary>
    ''' Supplies the subgrade coordinate sets; it is not assigned anywhere in this class, so it must
    ''' be set from outside before plotSectionLine or returnMaxMinVals is called.
    ''' </summary>
    Public subgradeStuff As clsfrmxsectplotSUBGRADE
    Private _editDateTime As String

    ''' <summary>
    ''' Reverses makeString: field 0 holds the FID and is skipped, so
    ''' "sectionPlotSubgrade21|Layer1|1|5" gives layer Layer1, active "1" and drawing ID 5. The
    ''' string needs at least four fields, or the indexing raises an out-of-range error.
    ''' </summary>
    Sub breakString(param As String) Implements IMultiPlotting.breakString
        Dim TransStr() As String

        TransStr = Split(param, "|")
        data.cboLineWorkLayer = TransStr(1)
        data.chkActive = TransStr(2)
        ' Val returns 0 for text that does not start with a number, so a bad ID field becomes
        ' drawing ID 0 and raises no error.
        data.txtIDrawingID = Val(TransStr(3))


    End Sub


    Public Function addAlignmentToList(list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function

    Public Function addLayerToList(list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function

    Public Function addSUrfaceToList(list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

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
    ''' Sets the collection's translation to the sum of the corner offset, page offset, caller
    ''' offset and the sheet's left corner. For example, corner 10, page 200, caller 5 and sheet
    ''' left 15 put xTrans at 230. It then tags the collection and adds it to plotting.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        With cornerAdjustments
            plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft
            plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettings.sheetforxy.yleft

        End With

        ' XData built from the driveway ID and this object's drawing ID lets the drawn entities be
        ' traced back to this setting.
        Dim d As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = d.makeString()
        plotting.Add(plotobjects)
    End Sub

    ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            ' Must equal the first field written by makeString, since breakString skips that
            ' field.
            Return "sectionPlotSubgrade21"
        End Get
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function


    ''' <summary>
    ''' Short summary text for a list display; the layer name appears only when the active flag is
    ''' "1".
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        If data.chkActive = "1" Then
            Return "Subgrade On " & data.cboLineWorkLayer
        Else

            Return "Subgrade Off"
        End If

    End Function

    ''' <summary>
    ''' Field order must match the indices that breakString reads back.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Return FID & "|" & data.cboLineWorkLayer & "|" & data.chkActive & "|" & data.txtIDrawingID
    End Function

    Public Sub maximumYatChainagePositions(position As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub


    ''' <summary>
    ''' Must run before plotSectionLine, returnMaxMinVals or drawTheDataNow, which read
    ''' localSettings and globalSettings; setdefaultbandheight reads basicSetting. The sectionlist
    ''' argument is not kept.
    ''' </summary>
    Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        Me.globalSettings = xsectGlobals
        Me.localSettings = xsectlocal
        Me.basicSetting = formBasics
    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame


    End Sub
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
        'Nothing plotted
    End Sub

    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine


    End Sub

    ''' <summary>
    ''' Builds one polyline per subgrade coordinate set, clipped to the left and right draw-line
    ''' limits and converted from world units to plot units. Nothing is drawn unless the active flag
    ''' is "1".
    ''' </summary>
    Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
        Dim poly As clsAutocadPolyLine
        If data.chkActive <> "1" Then
            Exit Sub
        End If


        ' Marks the collection's polylines as changed for the code that draws them.
        plotobjects.updatePolyLines = True
        Dim newpt As Double
        Dim Z As Double
        Dim x As Double
        Dim compPT As Double


        For Each i As clsSubGradeArrayXYLabels In subgradeStuff.subCoords
            poly = New clsAutocadPolyLine
            poly.polyLineLayer = data.cboLineWorkLayer

            ' A set's own non-blank drawLayer overrides the configured linework layer.
            If Trim(i.drawLayer) <> "" Then
                poly.polyLineLayer = i.drawLayer
            End If


            ' The clipper receives the raw x and y arrays and the world positions of the left and
            ' right draw lines, and writes the clipped points into poly.coords.
            Dim t As New clspolyclipperToVerticals
            t.clipper(i.x, i.y, localSettings.xleftDrawLines.world, localSettings.xrightdrawlines.world, poly)

            For ii = 0 To poly.coords.Count - 1

                ' Horizontal conversion passes zero for both reference values, so X is scaled by
                ' scalex alone.
                Z = poly.coords(ii).X
                x = 0
                compPT = 0
                newpt = plotmm(Z, x, compPT, globalSettings.scalex)


                ' Vertical conversion measures Y against the local datum level and places it
                ' relative to the top line position, using scaley.
                Z = poly.coords(ii).Y
                x = plotmm(Z, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)

                ' The converted point replaces the world point in place, so after the loop
                ' poly.coords holds plot units only.
                poly.coords(ii) = New Point2d(newpt, x)

            Next ii

            ' A set clipped down to fewer than two points makes no line, so it is not added.
            If poly.coords.Count >= 2 Then

                plotobjects.polylines.Add(poly)  'add line to array
            End If
        Next


    End Sub

    ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            Return False
        End Get
    End Property


    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub

    Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText


    End Sub
    Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection
        'nothing plotted
    End Sub

    ''' <summary>
    ''' Returns the world-unit extents of all subgrade sets through the ByRef arguments. It returns
    ''' False and leaves the arguments unchanged when the setting is inactive or there are no
    ''' coordinate sets.
    ''' </summary>
    Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        If data.chkActive <> "1" Then
            Return False
        End If


        If subgradeStuff.subCoords.Count = 0 Then Return False

        Dim maxminData As New clsMaxMinVals


        For Each i As clsSubGradeArrayXYLabels In subgradeStuff.subCoords
            ' Visits indices 1 up to each x array's upper bound, reading the y array at the same
            ' index.
            For ii = 1 To UBound(i.x)
                maxminData.maxMin(i.x(ii), i.y(ii))
            Next
        Next
        With maxminData
            minx = .xmin
            maxx = .xMax
            miny = .ymin
            maxy = .ymax

        End With

        Return True
    End Function
    Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

        ' No scaled extents are reported, so callers get False and unchanged arguments.
        Return False
    End Function

    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub

    Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub

    Sub setUpData() Implements IMultiPlotting.setUpData


    End Sub
    Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function

    ''' <summary>
    ''' Creates the collection here so plotSectionLine and drawTheDataNow always have an object to
    ''' fill.
    ''' </summary>
    Public Sub New()
        plotobjects = New clsMyObjectCollection
        plotobjects.updatePolyLines = True
    End Sub

    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return 0

    End Function

    ''' <summary>
    ''' Takes no vertical space, so the running position passes through unchanged.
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

    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight

        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property

    ''' <summary>
    ''' A band height below 0.002 counts as zero. With bottom 10, a height of 0.001 puts the top at
    ''' 10, while a height of 5 puts it at 15.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub

    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettingsProfile = commonSettings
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
    ''' The bandHeight argument is ignored; the stored height is zeroed only when the basic
    ''' settings' omit-bands flag is "1", and is otherwise left as it is.
    ''' </summary>
    Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        If basicSetting.data.chkOmitBands = "1" Then
            _bandHeight = 0
        Else

        End If

    End Sub
    ''' <summary>
    ''' This plot writes no heading text, so its width is always reset to 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        headingWidth = 0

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

    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage

        Get
            Return _CurrentUsage

        End Get
        Set(value As String)
            _CurrentUsage = value
        End Set
    End Property

    ''' <summary>
    ''' Lists only the configured linework layer, not any per-set drawLayer used by plotSectionLine.
    ''' </summary>
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers
        Dim l As New List(Of String)
        l.Add(data.cboLineWorkLayer)
        Return l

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

    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Integer)
            _bandLocation = value
        End Set
    End Property

    Private _bandLocation As Integer

    Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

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


    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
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

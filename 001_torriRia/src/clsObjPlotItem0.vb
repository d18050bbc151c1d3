''' <summary>
''' Plots one cross-section as a single polyline and also acts as a minimal IMultiPlotting entry
''' identified only by its plot type ID. passInData copies the section's points into plotList.
''' plotSections then calls computePlottedDataZeroLocation, which converts each point's offset and
''' level into plotted positions using the parent clsObjPlotItems1's scales, top band height and
''' datum, and adds them to a new polyline shifted by the insertion point. Because of this, parent
''' must be assigned before plotting. Serialization stores just the type ID: makeString writes it
''' and breakString reads it back.
''' </summary>
Public Class clsObjPlotItem0
    Implements IMultiPlotting
    ''' <summary>
    ''' Band height in plotted units; it stays 0 for an item built with no band, because the setter
    ''' then ignores assignments.
    ''' </summary>
    Private _bandHeight As Double
    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(value As Double)
            ' A no-band item rejects any height, so for such an item topYValue always equals
            ' bottomYValue.
            If _noBand Then Exit Property
            _bandHeight = value
        End Set
    End Property

    Private _bottomYValue As Double
    Public Property bottomYValue As Double
        Get
            Return _bottomYValue
        End Get
        Set(value As Double)
            _bottomYValue = value
        End Set
    End Property
    ''' <summary>
    ''' Top edge of this item's band, found as bottom plus height; for example, bottom 40 and height
    ''' 15 give 55.
    ''' </summary>
    ReadOnly Property topYValue As Double
        Get
            Return _bottomYValue + bandHeight
        End Get
    End Property
    ''' <summary>
    ''' Fixed at construction from bandsetting; there is no setter.
    ''' </summary>
    Private _noBand As Boolean
    ReadOnly Property noband As Boolean
        Get
            Return _noBand
        End Get
    End Property
    ''' <summary>
    ''' Plot type code; FID, makeString and makeFormString all read it, and breakString replaces it.
    ''' </summary>
    Private _PlotTypeID As Integer
    Public savedString As String
    ''' <summary>
    ''' The owning item list. It supplies the scales, datum, top band height and insertion point
    ''' that computePlottedDataZeroLocation and plotSections read, so it must be set before either
    ''' runs.
    ''' </summary>
    Public parent As clsObjPlotItems1

    ''' <summary>
    ''' A bandsetting of True marks the item as having no band. Both point lists are created here so
    ''' later calls can clear them without checking for Nothing.
    ''' </summary>
    Public Sub New(ByVal bandsetting As Boolean, ByVal setID As Integer)

        _noBand = bandsetting
        If noband Then _bandHeight = 0
        _PlotTypeID = setID
        plotList = New List(Of sectionTYPEQZ)
        actualPlottedData = New List(Of sectionTYPEQZ)
    End Sub
    ''' <summary>
    ''' Source points in data units (offset and level), refilled by passInData.
    ''' </summary>
    Public plotList As List(Of sectionTYPEQZ)

    ''' <summary>
    ''' Replaces plotList with the section's points, reading xsectCLS from index 1 through ptCount;
    ''' a ptCount of 0 leaves the list empty.
    ''' </summary>
    Public Sub passInData(ByVal data As clsSection1)
        Dim i As Integer

        plotList.Clear()
        For i = 1 To data.ptCount
            plotList.Add(data.xsectCLS(i))
        Next i

    End Sub
    ''' <summary>
    ''' The points of plotList with xQZ and yQZ set to plotted positions; rebuilt on every
    ''' computePlottedDataZeroLocation call.
    ''' </summary>
    Public actualPlottedData As List(Of sectionTYPEQZ)

    ''' <summary>
    ''' Rebuilds actualPlottedData from plotList. The offset is scaled with xScale and passes 0 for
    ''' both the band and datum arguments. The level is measured from the parent's datum elevation
    ''' with yScale and is also given the parent's top band height.
    ''' </summary>
    Public Sub computePlottedDataZeroLocation()
        Dim xplot As Double, yplot As Double
        Dim newsect As sectionTYPEQZ

        actualPlottedData.Clear()

        For Each k In plotList
            xplot = plotmm(k.offsetQZ, 0, 0, parent.globals2.xScale)
            yplot = plotmm(k.levelQZ, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)

            ' newsect starts from k and gets its plotted coordinates set; these are relative to
            ' the insertion point, which plotSections adds afterwards.
            newsect = k
            newsect.xQZ = xplot
            newsect.yQZ = yplot
            actualPlottedData.Add(newsect)

        Next
    End Sub


    ''' <summary>
    ''' Draws the section as one polyline in plotting. The polyline is added to the collection
    ''' before its points are filled. computePlottedDataZeroLocation runs first so the vertices
    ''' reflect the parent's current scales and datum.
    ''' </summary>
    Public Sub plotSections(ByVal plotting As clsMyObjectCollection)

        Dim i As Integer, xcorner1 As Double, ycorner1 As Double
        Dim sectionline As clsAutocadPolyLine


        xcorner1 = parent.locals3.insertPoint.x
        ycorner1 = parent.locals3.insertPoint.y

        sectionline = New clsAutocadPolyLine
        plotting.polylines.Add(sectionline)

        computePlottedDataZeroLocation()

        ' Each plotted point is shifted by the insertion point; for example, insertion (1000, 500)
        ' and plotted point (12, 30) give the vertex (1012, 530).
        For i = 0 To actualPlottedData.Count - 1
            sectionline.addNextPoint(xcorner1 + actualPlottedData(i).xQZ, ycorner1 + actualPlottedData(i).yQZ)
        Next i
    End Sub

    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function

    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function

    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function

    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

    End Function

    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function
    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation

    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight

    End Function

    ''' <summary>
    ''' The saved text is only the type ID written by makeString, such as "5"; CInt throws if the
    ''' text is not numeric.
    ''' </summary>
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        _PlotTypeID = CInt(param)

    End Sub


    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth

    End Sub

    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

    End Sub

    Public Function computeVCGradeAndLengPositions(lastDistanceFromDatum As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions

    End Function

    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

    End Sub

    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage

    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit

    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
    Private _DrawingBandID As Integer
    ''' <summary>
    ''' Band ID that clsObjPlotItems1 uses to find this item; a value of 0 makes that class assign a
    ''' fresh ID when the item is added or saved.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return _DrawingBandID
        End Get
        Set(value As Integer)
            _DrawingBandID = value
        End Set
    End Property

    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

    End Sub

    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders

    ''' <summary>
    ''' The plot type code as text, which is also the whole serialized form of this item.
    ''' </summary>
    ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return CStr(_PlotTypeID)
        End Get
    End Property

    Public Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue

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

    Public Property lastPlotted As Boolean Implements IMultiPlotting.lastPlotted

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function

    ''' <summary>
    ''' Maps the plot type code to a display label. For profileBand6 and for any code not listed,
    ''' the Select falls through: a message box reports the code and the function returns Nothing.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Select Case _PlotTypeID

            Case objectDraw.designProfile1 : Return "Design"
            Case objectDraw.existing2 : Return "Exist"
            Case objectDraw.profileGrid3 : Return "Grid"
            Case objectDraw.profileScales4 : Return "Scales"
            Case objectDraw.profileSetting5 : Return "Settings"
            Case objectDraw.offset7 : Return "Offset Profile"
            Case objectDraw.pipes34 : Return "Pipe Profiles"
            Case objectDraw.profileAnnotationStyles201 : Return "Profile Annotation Styles"

            Case objectDraw.profileBand6
        End Select
        MsgBox("error Case missing " & _PlotTypeID)

    End Function

    Public Function makeString() As String Implements IMultiPlotting.makeString
        Return FID

    End Function

    Public Sub maximumYatChainagePositions(position As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub

    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses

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

    ''' <summary>
    ''' The getter assigns no value, so the property reads False.
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get

        End Get
    End Property

    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub

    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText

    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub

    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function

    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function
    ''' <summary>
    ''' Widens the caller's bounds with each point's offset (x) and level (y). For example, minx 5
    ''' and a point at offset 3 give minx 3. The by-ref arguments must already hold starting bounds,
    ''' and an empty plotList leaves them unchanged. The Boolean result is never assigned, so it is
    ''' False.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals

        For Each k In plotList
            minx = Math.Min(minx, k.offsetQZ)
            miny = Math.Min(miny, k.levelQZ)
            maxx = Math.Max(maxx, k.offsetQZ)
            maxy = Math.Max(maxy, k.levelQZ)
        Next

    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function

    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom

    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop

    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings

    End Sub

    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight


    End Sub

    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub

    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function

    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(Globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists
    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName
    End Function
End Class

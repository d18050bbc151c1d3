' Stores a free-text profile comment tied to a drawing ID and makes it one more IMultiPlotting
' entry, so the multi-plot code can hold, save and list it alongside real bands. makeString and
' breakString turn the ID and text into and out of a pipe-delimited record keyed by the FID
' "ProfileREM", and makeFormString gives the label shown in lists. Every drawing, extent, datum
' and layer member either does nothing or returns the default of its type, so the entry adds no
' geometry. Its band takes no space: setdefaultbandheight zeroes the height, computeRowPositions
' sets the top equal to the bottom, and computeVCGradeAndLengPositions passes the position
' through.
Option Compare Text

Imports torriRia.clsProfilePlotOnePt1
Imports torriRia.clsHorizontalGeometry1
Imports torriRia.clsVerticalGeometry1
Imports torriRia.clsVCCopy
Imports torriRia.clsProfilesAtChainage1
Imports torriRia.clsFrmOriginAdjustments
Imports torriRia.clsMyObjectCollection
Imports torriRia.clsObjPlotItems1
Imports torriRia.clsSection2
Imports torriRia.clsXsectLocal2
Imports torriRia.clsXsectGlobals1
Imports torriRia.clsSectionsAtChainage
Imports torriRia.clsfrmProfBasics
Imports torriRia.clsObjGlobals

Public Class clsfrmProfComment
    Implements IMultiPlotting

    Sub New()

    End Sub

    ''' <summary>
    ''' Heading width stays 0 unless a caller writes HeadingTextWidthValue, because
    ''' computeHeadingTextWidth does nothing.
    ''' </summary>
    Private headingWidth As Double = 0
    Private basicSettings As clsFrmProfilePlotCommonData
    Public txtIDrawingID As Integer
    Public txtSComment As String
    ''' <summary>
    ''' Band height; setdefaultbandheight forces it to 0, so it only gets another value through a
    ''' direct write to bandHeight.
    ''' </summary>
    Private _BandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' Row edges of the comment band; computeRowPositions copies the bottom onto the top, so the
    ''' row has zero height.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double
    Private _firstPlotted As Boolean, _lastPlotted As Boolean
    Private _CurrentUsage As String
    Private _editDateTime As String
    Private _bandLocation As Int32
    Private _drawDownTopLeaders As Boolean


    Public Function makeString() As String Implements IMultiPlotting.makeString

        ' The record layout is FID|drawingID|comment| with a trailing pipe. For ID 5 and comment
        ' "Check kerb" the result is "ProfileREM|5|Check kerb|". The comment must not contain a
        ' pipe, because breakString reads only the text up to the next one.
        makeString = FID & "|"
        makeString = makeString & txtIDrawingID & "|"
        makeString = makeString & txtSComment & "|"

        Return makeString
    End Function
    Public Sub breakString(ByVal data As String) Implements IMultiPlotting.breakString
        ' Errors are skipped, so a record with fewer than three fields leaves the missing members
        ' at their previous values instead of throwing.
        On Error Resume Next
        Dim datas() As String
        datas = Split(data, "|")

        ' Field 0, the FID, is not checked. Val reads the leading number, so "5" gives 5 and a
        ' non-numeric field gives 0.
        txtIDrawingID = Val(datas(1))
        txtSComment = datas(2)

    End Sub

    ''' <summary>
    ''' Returns False and adds nothing, as addLayerToList and addSUrfaceToList also do; a comment
    ''' contributes no alignment, layer or surface names.
    ''' </summary>
    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function

    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function

    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function

    ''' <summary>
    ''' Like layerUsed and surfaceUsed, this returns False, so a lookup of any name finds no use in
    ''' a comment.
    ''' </summary>
    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function

    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return txtIDrawingID
        End Get
        Set(value As Integer)
            txtIDrawingID = value
        End Set
    End Property


    ''' <summary>
    ''' Constant record key, written as the first field by makeString.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            FID = "ProfileREM"
        End Get
    End Property

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function

    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        ' Label for list display; for example, the comment "Check kerb" gives "Comment Check
        ' kerb".
        Return "Comment " & txtSComment
    End Function


    ''' <summary>
    ''' This and the other plot and draw members are empty, so the comment produces no drawn output
    ''' through them.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText

    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub

    ''' <summary>
    ''' Returns False and leaves the ByRef extents untouched, so callers get no extents from a
    ''' comment; returnMaxMinValsScaled behaves the same.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals

    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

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

    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub


    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub


    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function

    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        ' Ignores the requested height and sets 0, so the comment band takes no vertical room in
        ' the layout.
        _BandHeight = 0
    End Sub

    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
    End Sub

    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return Me.headingWidth
        End Get
        Set(ByVal Value As Double)
            Me.headingWidth = Value
        End Set
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub


    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return _BandHeight
        End Get
        Set(value As Double)
            _BandHeight = value
        End Set
    End Property

    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

        ' Collapses the row to zero height: with a bottom of 120, the top also becomes 120.
        ' RowPositionBottom has to be set before this call for the result to mean anything.
        topLineY = bottomLineY

    End Sub

    Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        ' Passes the running position through unchanged; for example, 45 in gives 45 out, so the
        ' following bands stack as if this entry took no space.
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
            ' False reports that this entry is not drawn in bands.
            Return False
        End Get
    End Property

    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions
    End Sub

    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

    End Sub

    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            ' Always reports 0; the setter discards whatever is assigned.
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

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub

    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses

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
    ''' The body is empty, so the function returns Nothing rather than an empty list; callers must
    ''' test for Nothing before iterating.
    ''' </summary>
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function

    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property

    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

    End Sub

    ''' <summary>
    ''' Returns False and leaves miny unchanged, so a comment never supplies a datum.
    ''' </summary>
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

    ''' <summary>
    ''' Returns 0 and adds nothing to the list.
    ''' </summary>
    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

    End Function

    ''' <summary>
    ''' This and the other numbered imultiFunction members have empty bodies and so each return 0,
    ''' the Integer default.
    ''' </summary>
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

    ''' <summary>
    ''' Returns 0 on every call, because the body is empty.
    ''' </summary>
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

    ''' <summary>
    ''' Does nothing with dataEntryObject or parent, so no state is copied into this entry here.
    ''' </summary>
    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    ''' <summary>
    ''' Returns Nothing, and createPlotLists builds no list.
    ''' </summary>
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function

End Class

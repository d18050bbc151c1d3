' Stores the settings used to name layouts in a cross-section multi-plot and builds each layout
' name from them. The settings make a round trip as text: makeString writes the FID and then nine
' values, and breakString splits on "|" and reads those values back by position. layoutname joins
' the prefix, a zero-padded counter, an optional road name and the suffix. Among the
' IMultiPlotting members, only the row-position, band-height, band-location and flag properties
' hold state, and computeRowPositions derives the top row from the bottom row and the band height.
' Most other interface members have empty bodies and return their type's default value.
Option Compare Text
Public Class clsFrmXsectLayouts29
    Implements torriRia.IMultiPlotting
    ''' <summary>
    ''' Backing fields for bandHeight, RowPositionBottom and RowPositionTop; computeRowPositions
    ''' reads the first two and writes the third.
    ''' </summary>
    Private _bandHeight As Double
    Private bottomLineY As Double
    Private topLineY As Double

    ''' <summary>
    ''' Settings saved by makeString and restored by breakString; the flag and choice values are
    ''' kept as strings, and layoutname tests chkAddRoadName against "1".
    ''' </summary>
    Public txtsSuffix As String
    Public txtsPrefix As String
    Public chkAddRoadName As String
    Public cboUpdate As String
    Public cboDigits As String
    Public txtIDrawingID As Integer
    Public txtIStartSheetNo As Integer
    Public txtsoutputfolder As String
    Public chkUseLayoutNameForFIleName As String

    ''' <summary>
    ''' Like the other empty Functions here, this returns the default for its type (False, 0 or
    ''' Nothing) and does not touch its arguments.
    ''' </summary>
    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function


    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function

    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function

    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function

    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight

    End Function

    ''' <summary>
    ''' Index 0 holds the FID that makeString writes first, so reading starts at index 1 and follows
    ''' the order of makeString.
    ''' </summary>
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        Dim s() As String = Split(param, "|")
        ' If the string has fewer than ten fields, or CInt overflows on a huge number, the
        ' exception is swallowed. Fields assigned before the failure keep their new values and
        ' later fields keep their old ones.
        Try
            txtsSuffix = Trim(s(1))
            txtsPrefix = Trim(s(2))
            chkAddRoadName = Trim(s(3))
            cboUpdate = Trim(s(4))
            cboDigits = Trim(s(5))
            ' Val returns 0 for text that is not numeric, so a blank or garbled field sets 0 and
            ' does not throw.
            txtIDrawingID = CInt(Val(s(6)))
            txtIStartSheetNo = CInt(Val(s(7)))
            txtsoutputfolder = Trim(s(8))
            chkUseLayoutNameForFIleName = Trim(s(9))
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Writes the FID first so that breakString can skip it, then writes the nine settings in
    ''' exactly the order breakString reads them; changing either order breaks the round trip.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim sb As New Text.StringBuilder

        appendItem(sb, FID)
        appendItem(sb, txtsSuffix)
        appendItem(sb, txtsPrefix)
        appendItem(sb, chkAddRoadName)
        appendItem(sb, cboUpdate)
        appendItem(sb, cboDigits)
        appendItem(sb, txtIDrawingID)
        appendItem(sb, txtIStartSheetNo)
        appendItem(sb, txtsoutputfolder)
        appendItem(sb, chkUseLayoutNameForFIleName)

        Return sb.ToString

    End Function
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
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

    End Sub
    ''' <summary>
    ''' A fixed identifier, written as the first field of every string from makeString.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "sectionPlotLayoutName29"
        End Get
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    ''' <summary>
    ''' An auto-implemented property that no code in this class reads or writes.
    ''' </summary>
    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue

    Public Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstplotted
        End Get
        Set(value As Boolean)
            _firstplotted = value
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

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        ' A fixed label that does not depend on any setting.
        Return "Layout Naming"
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
    ''' A ReadOnly auto-property that the constructor never assigns, so it always returns False.
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands

    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText

    End Sub
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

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

    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings

    End Sub

    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight

    End Sub

    Public Sub setUpData() Implements IMultiPlotting.setUpData
    End Sub

    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed


    End Function
    ''' <summary>
    ''' Builds the name for one layout. For example, with prefix "Xsect-", counter 7, cboDigits "4",
    ''' suffix "" and chkAddRoadName not "1", the result is "Xsect-0007".
    ''' </summary>
    Public Function layoutname(roadname As String, counter As Integer) As String
        'get the names of each new layout
        Dim name As String = txtsPrefix
        Dim padding As String = counter.ToString
        ' An empty or non-numeric cboDigits gives 0, so the counter is left unpadded.
        Dim x As Integer = CInt(Val(cboDigits))
        ' Padding is added only when the counter has fewer digits than asked for. Counter 12345
        ' with 4 digits stays "12345".
        If x > Len(padding) Then
            ' PadLeft fills with spaces, which the next line turns into zeros: "7" becomes "   7"
            ' and then "0007".
            padding = padding.PadLeft(x)
            padding = Replace(padding, " ", "0")
        End If
        ' Trim removes leading and trailing spaces, including any around the prefix.
        name = Trim(name & padding)
        ' Under Option Compare Text this is a text comparison. The road name goes after a single
        ' space and before the suffix.
        If chkAddRoadName = "1" Then name = name & " " & myalign.guidstuffCH(roadname, GUIDSTuff.output)
        name = name & txtsSuffix
        Return name
    End Function


    ''' <summary>
    ''' Defaults used until breakString loads saved values. txtIDrawingID stays 0, and the output
    ''' folder and file-name flag stay Nothing.
    ''' </summary>
    Public Sub New()

        chkAddRoadName = "1"
        txtsPrefix = "Xsect-"
        txtsSuffix = ""
        cboDigits = "4"
        cboUpdate = "Prompt"
        txtIStartSheetNo = 1


    End Sub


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
    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property
    ''' <summary>
    ''' Call this after bandHeight and RowPositionBottom are set, because it overwrites
    ''' RowPositionTop.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        ' Any band height below 0.002, including zero or a negative value, counts as no band, so
        ' the top and bottom rows coincide. For example, bottom 10 with height 0.001 gives top 10,
        ' and bottom 10 with height 5 gives top 15.
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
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

    ''' <summary>
    ''' Backing field for firstPlotted.
    ''' </summary>
    Private _firstplotted As Boolean

    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property
    ''' <summary>
    ''' Backing fields for lastPlotted and bandLocation.
    ''' </summary>
    Private _lastPlotted As Boolean
    Private _bandLocation As Integer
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
    ''' Backing field for drawTopDownLeaders.
    ''' </summary>
    Private _drawDownTopLeaders As Boolean
    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone


    End Sub

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function


End Class

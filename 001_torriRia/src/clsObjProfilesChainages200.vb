' Stores a list of chainage ranges for plot type 200, turns them to and from a delimited text
' string, and draws one section's points as a single polyline. For drawing, passInData copies the
' section points into plotList. plotSections then calls computePlottedDataZeroLocation, which
' scales each point using the parent's scales and datum, and adds the insert point to each point.
' makeString and breakString share the string layout. createChRanges builds ranges and can hand
' them to fixupNumbers for numbering. The parent must be assigned before drawing, because the
' scales, datum and insert point are read through it.
Option Compare Text
Imports TD_Mgd
Imports TD_Db
Imports TD_Ap
Imports TD_DatabaseServices
Imports TD_ApplicationServices
Imports TD_EditorInput


Public Class clsObjProfilesChainages200
    Implements IMultiPlotting
    ''' <summary>
    ''' Vertical extent of the band: the bottom plus this height gives the top. The constructor
    ''' zeroes it when no band is wanted.
    ''' </summary>
    Private _bandHeight As Double
    Private _bottomYValue As Double

    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property

    Public Property bottomYValue As Double
        Get
            Return _bottomYValue
        End Get
        Set(value As Double)
            _bottomYValue = value
        End Set
    End Property

    ''' <summary>
    ''' Computed on each read, never stored, so changing either the bottom or the height moves the
    ''' top. For example, bottom 40 and height 12 give a top of 52.
    ''' </summary>
    ReadOnly Property topYValue As Double
        Get
            Return _bottomYValue + bandHeight
        End Get
    End Property
    ReadOnly Property noband() As Boolean
        Get
            Return _noBand
        End Get
    End Property
    ''' <summary>
    ''' Set only in the constructor, so whether a band is drawn is fixed for the object's lifetime.
    ''' </summary>
    Private _noBand As Boolean

    ''' <summary>
    ''' With bandsetting True the height is zero, so the top equals the bottom. The plot type ID 200
    ''' set here is what FID returns and what makeString writes first.
    ''' </summary>
    Public Sub New(bandsetting As Boolean, setID As Integer)
        _noBand = bandsetting
        If noband Then
            _bandHeight = 0
        End If
        _PlotTypeID = 200
        plotList = New List(Of sectionTYPEQZ)
        actualPlottedData = New List(Of sectionTYPEQZ)

        chkInclude = New clsDataStorage("chkInclude", "", modEnums.controltype.check)
        bandID = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        ' The order of formvar is the order of the "|"-separated form fields. bandID sits at index
        ' 0 and chkInclude at index 1, for both makeString and breakString.
        formvar = New List(Of clsDataStorage)
        formvar.Add(bandID)
        formvar.Add(chkInclude)

        rowData = New List(Of clsObjProfilesChainages0)
    End Sub

    Private _PlotTypeID As Integer
    Public chkInclude As clsDataStorage

    Public rowData As List(Of clsObjProfilesChainages0)

    Public bandID As clsDataStorage
    Public formvar As List(Of clsDataStorage)
    Public savedString As String
    Public parent As clsObjPlotItems1

    Public plotList As List(Of sectionTYPEQZ)
    Public actualPlottedData As List(Of sectionTYPEQZ)

    ''' <summary>
    ''' Replaces rather than appends: the list is cleared, then points 1 through ptCount are taken,
    ''' so xsectCLS is read from index 1. A ptCount of zero leaves plotList empty.
    ''' </summary>
    Public Sub passInData(data As clsSection1)
        plotList.Clear()

        For I = 1 To data.ptCount
            plotList.Add(data.xsectCLS(I))
        Next
    End Sub

    ''' <summary>
    ''' Converts each stored point into drawing units. The offset is scaled by the global x scale
    ''' with no shift. The level is measured from the local datum elevation, shifted by the parent's
    ''' top band value, and scaled by the y scale. The results are written back into each point and
    ''' collected in actualPlottedData.
    ''' </summary>
    Sub computePlottedDataZeroLocation()

        ' Cleared first so that repeated drawing calls do not pile up points from earlier runs.
        actualPlottedData.Clear()

        Dim offsetX As Double
        Dim offsetY As Double

        For Each pt In plotList
            offsetX = plotmm(pt.offsetQZ, 0, 0, parent.globals2.xScale)
            offsetY = plotmm(pt.levelQZ, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)
            pt.xQZ = offsetX
            pt.yQZ = offsetY
            actualPlottedData.Add(pt)
        Next

    End Sub

    ''' <summary>
    ''' The polyline is registered in the collection before any vertex is added. With no points, an
    ''' empty polyline is still added. Vertices follow the order of plotList, each offset by the
    ''' insert point.
    ''' </summary>
    Public Sub plotSections(plotting As clsMyObjectCollection)


        Dim pline As clsAutocadPolyLine
        Dim InsX = parent.locals3.insertPoint.x
        Dim InsY = parent.locals3.insertPoint.y

        pline = New clsAutocadPolyLine()
        plotting.polylines.Add(pline)
        computePlottedDataZeroLocation()

        For I = 0 To actualPlottedData.Count - 1
            pline.addNextPoint(InsX + actualPlottedData(I).xQZ, InsY + actualPlottedData(I).yQZ)
        Next

    End Sub

    ''' <summary>
    ''' These lookups return False and leave the passed dictionary unchanged.
    ''' </summary>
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
    ''' Expects form values before the "\G#@" marker and rows after it. Form values are split on "|"
    ''' and matched to formvar by position. Blank entries keep the current value, and entries beyond
    ''' the formvar count are ignored.
    ''' </summary>
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        Dim strarray() As String = Split(param, "\G#@")
        ' rowData is emptied before parsing, so a string without a row section leaves no rows at
        ' all.
        rowData.Clear()

        Dim formstrings() As String = Split(strarray(0), "|")

        For I = 0 To UBound(formstrings)
            If Trim(formstrings(I)) <> "" Then
                If I < formvar.Count Then
                    formvar(I).setTextAndCompute(formstrings(I), 0)
                End If

            End If
        Next

        Try
            'this could crash if the form string is just title block data instead
            formstrings = Split(strarray(1), "\#@")

            ' Rows are separated by "\#@". Blank pieces, including the one after makeString's
            ' trailing separator, are skipped. Each remaining piece is parsed by the row's own
            ' breakstring.
            For Each p In formstrings
                If Trim(p) <> "" Then
                    Dim pt As New clsObjProfilesChainages0
                    rowData.Add(pt)
                    pt.breakstring(p)
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Builds a new list of rows whose active text equals "1"; rowData itself is not changed. Under
    ''' Option Compare Text this comparison ignores case.
    ''' </summary>
    Public Function activeList() As List(Of clsObjProfilesChainages0)
        Dim list As New List(Of clsObjProfilesChainages0)

        For Each p In rowData
            If p.active = "1" Then
                list.Add(p)
            End If
        Next
        Return list
    End Function
    ''' <summary>
    ''' Splits start to end into back-to-back ranges of maxLength, and the last range is cut at the
    ''' end chainage. For example, 0 to 250 with length 100 gives 0–100, 100–200 and 200–250. If
    ''' start plus length already reaches the end, a single range from start to end results. The
    ''' safety counter stops the loop after 1001 ranges when the length never lets it reach the end.
    ''' </summary>
    Public Function createChRanges(startChainage As Double,
                               endchainage As Double,
                               maxLength As Double,
                               addProfileNumbers As Boolean) As List(Of clsObjProfilesChainages0)

        Dim safety As Integer = 0
        Dim current As Boolean = False

        Dim newstart As Double
        Dim newend As Double
        Dim pt As clsObjProfilesChainages0

        Dim thelist As New List(Of clsObjProfilesChainages0)
        newstart = startChainage
        While current = False
            safety += 1
            If safety > 1000 Then
                current = True
            End If

            newend = newstart + maxLength
            ' Uses >= so that an exact multiple ends cleanly. For example, 0 to 200 by 100 gives
            ' two ranges, not a third zero-length one.
            If newend >= endchainage Then
                current = True
                newend = endchainage
            End If

            pt = New clsObjProfilesChainages0
            thelist.Add(pt)
            pt.startCh = newstart
            pt.endCh = newend
            ' Each range starts where the previous one ended, so the ranges share boundaries and
            ' leave no gaps.
            newstart = newend
        End While
        ' When numbering is requested, the new ranges replace rowData completely, discarding the
        ' earlier rows, before IDs are assigned.
        If addProfileNumbers Then
            rowData = thelist
            fixupNumbers()
        End If
        createChRanges = thelist
    End Function

    ''' <summary>
    ''' Finds the highest existing ID, then gives each row with ID zero the next number, in list
    ''' order. For example, IDs 3, 0, 5, 0 become 3, 6, 5, 7. Nonzero IDs, duplicates included, are
    ''' left as they are. Because max starts at 0, numbering never starts below 1.
    ''' </summary>
    Public Sub fixupNumbers()
        Dim max As Integer = 0
        For Each pt In rowData
            max = Math.Max(max, pt.chainageRangeID)
        Next

        For Each pt In rowData
            If pt.chainageRangeID = 0 Then
                max += 1
                pt.chainageRangeID = max
            End If
        Next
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

    ''' <summary>
    ''' Kept as text in bandID, so it is written out by makeString as form field 0. Val reads the
    ''' leading number, so text that is not numeric reads as 0.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return Val(bandID.text)
        End Get
        Set(value As Integer)
            bandID.text = value
        End Set
    End Property

    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

    End Sub

    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
    ''' <summary>
    ''' Returns the plot type ID as text, "200", which makeString places at the very start of the
    ''' string.
    ''' </summary>
    ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return _PlotTypeID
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
    ''' The heading text comes through GETTEXT, with "Chainage Ranges" as the supplied text, rather
    ''' than from a stored field.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Return GETTEXT(-9999, "Chainage Ranges")
    End Function

    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim strInput As New System.Text.StringBuilder
        strInput.Append(FID)

        strInput.Append("/*\")

        For Each v In formvar
            appendItem(strInput, v.text)
        Next
        strInput.Append("\G#@")
        For Each p In rowData
            strInput.Append(p.makestring())
            strInput.Append("\#@")
        Next
        Return strInput.ToString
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

    ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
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
    ''' Widens the caller's running bounds using raw offsets and levels, not scaled ones. Values
    ''' only ever extend the bounds, so the caller must seed them first. An empty plotList leaves
    ''' them unchanged, and the Boolean result stays at its default of False.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        For Each pt In plotList
            minx = Math.Min(minx, pt.offsetQZ)
            miny = Math.Min(miny, pt.levelQZ)
            maxx = Math.Max(maxx, pt.offsetQZ)
            maxy = Math.Max(maxy, pt.levelQZ)
        Next
    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function

    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub

    ''' <summary>
    ''' Another name for bottomYValue: the getter reads it and the setter writes the same field.
    ''' </summary>
    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomYValue
        End Get
        Set(value As Double)
            _bottomYValue = value
        End Set
    End Property

    ''' <summary>
    ''' Derived from bottom plus band height. The setter discards its value, so the top moves only
    ''' through the bottom or the band height.
    ''' </summary>
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topYValue
        End Get
        Set(value As Double)
        End Set
    End Property

    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings

    End Sub

    ''' <summary>
    ''' Leaves the band height untouched; only the bandHeight property and the constructor change
    ''' it.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight

    End Sub

    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub

    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function

    Public Sub setUpClone(dataEntryObjectPassedIn As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub


    Public Sub createPlotLists(Globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
End Class

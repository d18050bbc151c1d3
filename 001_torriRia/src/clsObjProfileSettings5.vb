' Holds the settings for a fifth-level plot item and draws a list of section points as a single
' polyline. passInData copies points from a clsSection1 into plotList. plotSections then calls
' computePlottedDataZeroLocation, which scales each point with the parent's x and y scales and
' datum, and adds the results to a new polyline placed at the parent's insert point. The settings
' are saved by makeString and read back by breakString, which matches split entries to formvar by
' position, and setUpClone joins the two to copy another item. The parent must be assigned before
' plotting, because the point conversion reads its scales, datum elevation and top band. Option
' Compare Text makes the class's string comparisons ignore case.
Option Compare Text

Imports Devdept.Eyeshot.Entities
Imports System.Text

Public Class clsObjProfileSettings5
    Implements IMultiPlotting

    'class used in place of clsobjprofilesettings1 to hold the data for the 5th plot item level
    'used to display levels between two profiles
    Private _bandHeight As Double
    ''' <summary>
    ''' The only stored row position: RowPositionBottom and RowPositionTop both write here, and
    ''' topYValue is derived from it.
    ''' </summary>
    Private _bottomYValue As Double



    'settings for entire band
    Public chkDatumRemoveTrailingDecimal As clsDataStorage
    Public chkDatumRemoveTrailingZero As clsDataStorage
    Public txtDDatumTextHeight As clsDataStorage
    Public cboDatumDecimalPlaces As clsDataStorage
    Public cboTextStyle As clsDataStorage
    Public txtSDatumSuffix As clsDataStorage
    Public cboTextLayer As clsDataStorage
    Public txtSDatumPrefix As clsDataStorage

    Public txtdsymmetricwidth As clsDataStorage
    Public chkSymmetricWidth As clsDataStorage

    Public txtdRightLines As clsDataStorage
    Public txtdLeftLines As clsDataStorage
    Public txtdRightText As clsDataStorage
    Public txtDLeftText As clsDataStorage

    Public txtDTextAboveBelowOffset As clsDataStorage
    Public cboBasicLineWorkLayer As clsDataStorage
    Public txtDTextStartEndOffset As clsDataStorage
    Public cboPlotLineLayerDefault As clsDataStorage

    Public cboFiguresDecimal As clsDataStorage
    Public cboFiguresStyle As clsDataStorage
    Public cboFiguresLayer As clsDataStorage
    Public txtdFiguresHeight As clsDataStorage

    Public cboHeadingTextStyle As clsDataStorage
    Public txtdHeadingHeight As clsDataStorage
    Public cboHeadingLayer As clsDataStorage


    Public txtdYOffset As clsDataStorage
    Public txtdXOffset As clsDataStorage
    Public cboTextJustification As clsDataStorage

    Public txtdCrankingDistance2 As clsDataStorage
    Public txtdCrankingDistance1 As clsDataStorage


    Public chkUseFixedDatum As clsDataStorage
    Public cboDatumJustify As clsDataStorage

    Public cboDatumPosition As clsDataStorage

    Public txtDDatumRounding As clsDataStorage
    Public txtDDatumMinimumClearance As clsDataStorage
    Public txtDFixedDatumLevel As clsDataStorage

    ''' <summary>
    ''' bandID is added to formvar first, so it always takes position 0 in the saved string;
    ''' drawingID reads and writes its text.
    ''' </summary>
    Public bandID As clsDataStorage

    ''' <summary>
    ''' The order of this list is the save format: makeString writes entries in this order and
    ''' breakString reads them back by index, so inserting or reordering items shifts every later
    ''' value in strings saved before the change.
    ''' </summary>
    Public formvar As List(Of clsDataStorage)
    Public savedString As String

    ''' <summary>
    ''' computePlottedDataZeroLocation reads globals2, locals3 and topbandInMM5 from this object, so
    ''' it must be set (setUpClone does this) before any plotting call.
    ''' </summary>
    Public parent As clsObjPlotItems1

    ''' <summary>
    ''' Raw points from passInData, taken in the order of the section's xsectCLS indexes.
    ''' </summary>
    Public plotList As List(Of sectionTYPEQZ)
    ''' <summary>
    ''' Rebuilt on every computePlottedDataZeroLocation call; each entry has xQZ and yQZ set to
    ''' drawing units before it is added.
    ''' </summary>
    Public actualPlottedData As List(Of sectionTYPEQZ)

    ''' <summary>
    ''' Set to 5 in the constructor; FID returns it and makeString writes it as the first token.
    ''' </summary>
    Private _PlotTypeID As Integer


    ''' <summary>
    ''' Set to True in the constructor and never changed in this class.
    ''' </summary>
    Private _noBand As Boolean

    ''' <summary>
    ''' The getter always returns 0 and the setter stores 0 whatever it is given, so this item never
    ''' takes vertical space in a stack of bands.
    ''' </summary>
    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return 0
        End Get
        Set(value As Double)
            _bandHeight = 0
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
    ''' Because bandHeight is always 0, this always equals bottomYValue.
    ''' </summary>
    Public ReadOnly Property topYValue As Double
        Get
            Return bottomYValue + bandHeight
        End Get
    End Property

    Public ReadOnly Property noband As Boolean
        Get
            Return _noBand
        End Get
    End Property


    ''' <summary>
    ''' Creates every setting with empty text. The trailing comboSpecial argument is given only to
    ''' combo items that have one. All settings are then registered in formvar in a fixed order that
    ''' defines the saved-string layout.
    ''' </summary>
    Public Sub New(bandsetting As Boolean, setID As Integer)

        _noBand = True


        If noband = True Then
            _bandHeight = 0

        End If




        ' This value feeds FID and so becomes the leading token of makeString.
        _PlotTypeID = 5

        plotList = New List(Of sectionTYPEQZ)
        actualPlottedData = New List(Of sectionTYPEQZ)


        chkDatumRemoveTrailingDecimal = New clsDataStorage("chkDatumRemoveTrailingDecimal", "", controltype.check)
        chkDatumRemoveTrailingZero = New clsDataStorage("chkDatumRemoveTrailingZero", "", controltype.check)
        txtDDatumTextHeight = New clsDataStorage("txtDDatumTextHeight", "", controltype.textbox)
        cboDatumDecimalPlaces = New clsDataStorage("cboDatumDecimalPlaces", "", controltype.combo, comboSpecial.cbodecimals15)
        cboTextStyle = New clsDataStorage("cboTextStyle", "", controltype.combo, comboSpecial.textStyle4)
        txtSDatumSuffix = New clsDataStorage("txtSDatumSuffix", "", controltype.textbox)
        cboTextLayer = New clsDataStorage("cboTextLayer", "", controltype.combo, comboSpecial.layers3)
        txtSDatumPrefix = New clsDataStorage("txtSDatumPrefix", "", controltype.textbox)

        txtdsymmetricwidth = New clsDataStorage("txtdsymmetricwidth", "", controltype.textbox)
        chkSymmetricWidth = New clsDataStorage("chkSymmetricWidth", "", controltype.check)
        txtdRightLines = New clsDataStorage("txtdRightLines", "", controltype.textbox)
        txtdLeftLines = New clsDataStorage("txtdLeftLines", "", controltype.textbox)
        txtdRightText = New clsDataStorage("txtdRightText", "", controltype.textbox)
        txtDLeftText = New clsDataStorage("txtDLeftText", "", controltype.textbox)
        txtDTextAboveBelowOffset = New clsDataStorage("txtDTextAboveBelowOffset", "", controltype.textbox)
        cboBasicLineWorkLayer = New clsDataStorage("cboBasicLineWorkLayer", "", controltype.combo, comboSpecial.layers3)
        txtDTextStartEndOffset = New clsDataStorage("txtDTextStartEndOffset", "", controltype.textbox)
        cboPlotLineLayerDefault = New clsDataStorage("cboPlotLineLayerDefault", "", controltype.combo, comboSpecial.layers3)


        cboFiguresDecimal = New clsDataStorage("cboFiguresDecimal", "", controltype.combo, comboSpecial.cbodecimals15)
        cboFiguresStyle = New clsDataStorage("cboFiguresStyle", "", controltype.combo, comboSpecial.textStyle4)
        cboFiguresLayer = New clsDataStorage("cboFiguresLayer", "", controltype.combo, comboSpecial.layers3)
        txtdFiguresHeight = New clsDataStorage("txtdFiguresHeight", "", controltype.textbox)

        cboHeadingTextStyle = New clsDataStorage("cboHeadingTextStyle", "", controltype.combo, comboSpecial.textStyle4)
        txtdHeadingHeight = New clsDataStorage("txtdHeadingHeight", "", controltype.textbox)
        cboHeadingLayer = New clsDataStorage("cboHeadingLayer", "", controltype.combo, comboSpecial.layers3)


        txtdYOffset = New clsDataStorage("txtdYOffset", "", controltype.textbox)
        txtdXOffset = New clsDataStorage("txtdXOffset", "", controltype.textbox)
        cboTextJustification = New clsDataStorage("cboTextJustification", "", controltype.combo, comboSpecial.horizontalJust16)

        txtdCrankingDistance2 = New clsDataStorage("txtdCrankingDistance2", "", controltype.textbox)
        txtdCrankingDistance1 = New clsDataStorage("txtdCrankingDistance1", "", controltype.textbox)

        chkUseFixedDatum = New clsDataStorage("chkUseFixedDatum", "", controltype.check)
        cboDatumJustify = New clsDataStorage("cboDatumJustify", "", controltype.combo, comboSpecial.horizontalJust16)
        cboDatumPosition = New clsDataStorage("cboDatumPosition", "", controltype.combo)
        txtDDatumRounding = New clsDataStorage("txtDDatumRounding", "", controltype.textbox)
        txtDDatumMinimumClearance = New clsDataStorage("txtDDatumMinimumClearance", "", controltype.textbox)
        txtDFixedDatumLevel = New clsDataStorage("txtDFixedDatumLevel", "", controltype.textbox)



        ' Has no control name and is marked nonformItem, so it holds the drawing ID rather than a
        ' form value.
        bandID = New clsDataStorage("", "", controltype.nonformItem)

        formvar = New List(Of clsDataStorage)

        ' bandID goes first so that index 0 of a saved string belongs to it.
        formvar.Add(bandID)
        formvar.Add(chkDatumRemoveTrailingDecimal)
        formvar.Add(chkDatumRemoveTrailingZero)
        formvar.Add(txtDDatumTextHeight)
        formvar.Add(cboDatumDecimalPlaces)
        formvar.Add(cboTextStyle)
        formvar.Add(txtSDatumSuffix)
        formvar.Add(cboTextLayer)
        formvar.Add(txtSDatumPrefix)

        formvar.Add(txtdsymmetricwidth)
        formvar.Add(chkSymmetricWidth)

        formvar.Add(txtdRightLines)
        formvar.Add(txtdLeftLines)
        formvar.Add(txtdRightText)
        formvar.Add(txtDLeftText)
        formvar.Add(txtDTextAboveBelowOffset)
        formvar.Add(cboBasicLineWorkLayer)
        formvar.Add(txtDTextStartEndOffset)
        formvar.Add(cboPlotLineLayerDefault)

        formvar.Add(cboFiguresDecimal)
        formvar.Add(cboFiguresStyle)
        formvar.Add(cboFiguresLayer)
        formvar.Add(txtdFiguresHeight)

        formvar.Add(cboHeadingTextStyle)
        formvar.Add(txtdHeadingHeight)
        formvar.Add(cboHeadingLayer)

        formvar.Add(txtdYOffset)
        formvar.Add(txtdXOffset)
        formvar.Add(cboTextJustification)

        formvar.Add(txtdCrankingDistance2)
        formvar.Add(txtdCrankingDistance1)

        formvar.Add(chkUseFixedDatum)
        formvar.Add(cboDatumJustify)
        formvar.Add(cboDatumPosition)
        formvar.Add(txtDDatumRounding)
        formvar.Add(txtDDatumMinimumClearance)
        formvar.Add(txtDFixedDatumLevel)

    End Sub

    ''' <summary>
    ''' Replaces plotList with the section's points. xsectCLS is read from index 1 to ptCount
    ''' inclusive, so a ptCount of 0 leaves plotList empty.
    ''' </summary>
    Public Sub passInData(data As clsSection1)

        plotList.Clear()

        Dim cnt = data.ptCount

        For i = 1 To cnt

            plotList.Add(data.xsectCLS(i))

        Next

    End Sub

    ''' <summary>
    ''' Converts each raw point to drawing units relative to the insert point and fills
    ''' actualPlottedData, clearing it first so repeated calls do not pile up old points.
    ''' </summary>
    Public Sub computePlottedDataZeroLocation()


        actualPlottedData.Clear()


        Dim x As Double
        Dim y As Double
        For Each plot In plotList


            ' The offset is scaled with two zero arguments, so the x position depends only on the
            ' offset and the parent's x scale.
            x = plotmm(plot.offsetQZ, 0, 0, parent.globals2.xScale)

            ' The level is measured against the parent's datum elevation and placed using the
            ' parent's top band position and y scale.
            y = plotmm(plot.levelQZ, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)

            plot.xQZ = x
            plot.yQZ = y
            actualPlottedData.Add(plot)


        Next

    End Sub

    ''' <summary>
    ''' Adds one new polyline to the collection before any points are added. It then recomputes the
    ''' plotted data and adds one vertex per point in list order, so an empty plotList still leaves
    ''' a polyline with no vertices in the collection.
    ''' </summary>
    Public Sub plotSections(plotting As clsMyObjectCollection)

        Dim polyline As clsAutocadPolyLine

        Dim x1 = parent.locals3.insertPoint.x
        Dim y1 = parent.locals3.insertPoint.y

        polyline = New clsAutocadPolyLine
        plotting.polylines.Add(polyline)

        computePlottedDataZeroLocation()
        For i = 0 To actualPlottedData.Count - 1


            ' Each vertex is offset from the insert point; for example, an insert point of (100,
            ' 50) and a point with xQZ 12.5 and yQZ 30 gives a vertex at (112.5, 80).
            polyline.addNextPoint(x1 + actualPlottedData(i).xQZ, y1 + actualPlottedData(i).yQZ)

        Next

    End Sub

    ''' <summary>
    ''' This body is empty, so it returns False and leaves the list unchanged, as do the other empty
    ''' Boolean members below.
    ''' </summary>
    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function

    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function

    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function

    ''' <summary>
    ''' The empty body returns 0 and adds nothing to the list.
    ''' </summary>
    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

    End Function


    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function

    'public varible
    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation

    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight

    End Function

    ''' <summary>
    ''' Splits the saved text on "|" and applies entry i to formvar(i). Entries that are empty or
    ''' only spaces make Trim(...) = Nothing true and are skipped, so that setting keeps its current
    ''' value. Entries past the end of formvar are ignored. For example, "7||2" sets bandID from
    ''' "7", leaves the second setting alone and gives the third the value "2".
    ''' </summary>
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString

        Dim arrstring As String()
        Dim upper As Integer

        arrstring = Split(param, "|")
        upper = UBound(arrstring)

        For i = 0 To upper


            If Trim(arrstring(i)) = Nothing Then

            Else

                ' The guard lets a string with more entries than this class has settings load
                ' without an index error.
                If i < formvar.Count Then
                    formvar.Item(i).setTextAndCompute(arrstring(i), 0)
                End If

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
    ''' Val turns the stored text back into a number, and text that does not begin with a number
    ''' gives 0; the setter stores the integer as text.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return Val(bandID.text)
        End Get
        Set(value As Integer)
            bandID.text = value
        End Set
    End Property

    ''' <summary>
    ''' Draws nothing; this item is drawn through plotSections instead.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

    End Sub

    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders


    ''' <summary>
    ''' Returns the plot type ID converted to text, which is "5".
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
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

    ''' <summary>
    ''' Reports the item as active whatever its settings.
    ''' </summary>
    Public Function isActive() As Integer Implements IMultiPlotting.isActive

        Return 1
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
    ''' Gets its text from GETTEXT using the position value -9999 and the key "Settings"; no formvar
    ''' value is included.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString

        Dim itemFrmPos As Integer = -9999

        makeFormString = GETTEXT(itemFrmPos, "Settings")


    End Function

    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim sBuild As New StringBuilder

        sBuild.Append(FID)
        sBuild.Append("/*\")

        For Each it In formvar

            appendItem(sBuild, it.text)

        Next

        Return sBuild.ToString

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
    ''' Returns False because this item is drawn between profiles rather than in the band rows.
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            Return False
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

    'used to return the maximum and minimum values of the data
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        For Each plot In plotList
            minx = Math.Min(minx, plot.offsetQZ)
            miny = Math.Min(miny, plot.levelQZ)
            maxx = Math.Max(maxx, plot.offsetQZ)
            maxy = Math.Max(maxy, plot.levelQZ)
        Next
    End Function

    ''' <summary>
    ''' The empty body leaves the scaled bounds untouched and returns False.
    ''' </summary>
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function

    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub

    ''' <summary>
    ''' The setter writes the field directly, just as the bottomYValue setter does.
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
    ''' The getter returns the top but the setter writes the bottom; with a band height of 0 both
    ''' are the same value.
    ''' </summary>
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topYValue
        End Get
        Set(value As Double)
            _bottomYValue = value
        End Set
    End Property

    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings

    End Sub

    ''' <summary>
    ''' Ignores the given height, which matches bandHeight always being 0.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight

    End Sub

    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub

    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function

    ''' <summary>
    ''' Copies another item's row position and saved settings into this one and takes the given
    ''' parent. The bandHeight assignment has no effect because the setter always stores 0.
    ''' </summary>
    Public Sub setUpClone(dataEntryObjectPassedIn As IMultiPlotting, parentEntry As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

        bandHeight = dataEntryObjectPassedIn.bandHeight
        bottomYValue = dataEntryObjectPassedIn.RowPositionBottom

        parent = parentEntry

        Dim arrstring As String()


        arrstring = Split(dataEntryObjectPassedIn.makeString, "/*\")

        'datastorage starts at 0 but strings start at 1

        breakString(arrstring(1))


    End Sub

    ''' <summary>
    ''' Builds no plot lists; plotList is filled only through passInData.
    ''' </summary>
    Public Sub createPlotLists(Globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    ''' <summary>
    ''' The empty body returns Nothing.
    ''' </summary>
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
End Class

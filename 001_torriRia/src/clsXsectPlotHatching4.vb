' Plots cut and fill hatching between two surfaces on a cross-section sheet, as one item in a set
' of IMultiPlotting plot items. Its settings live in a clsXsectPlotHatching4Data record.
' makeString saves that record as '|'-separated text headed by FID, and breakString reads it back
' by position. passInSectionClasses must store the global and local section settings and the basic
' settings, and oneSectionHatch must be assigned, before plotHatching runs. plotHatching reads the
' chainage, sheet origin and scales from those objects and hands a scaling record to
' oneSectionHatch. Option Compare Text makes this file's string comparisons ignore case.
Option Compare Text
Imports System.Windows.Forms
Imports System.Collections.Generic

''' <summary>
''' Settings for one hatching item. makeString and breakString write and read these fields in
''' declaration order, so the field order here matches the saved text layout.
''' </summary>
Public Class clsXsectPlotHatching4Data

    Public cboSurface1 As String
    Public cboSurface2 As String
    Public cboFillPattern As String
    Public txtDFillScale As Double
    Public cboFillLayer As String
    Public cboCutPattern As String
    Public txtDCutScale As Double
    Public cboCutLayer As String
    ''' <summary>
    ''' Start and end together filter chainages in plotHatching. If they differ by more than 0.001,
    ''' sections outside the range are skipped. If they are equal, for example both 0, every section
    ''' is hatched.
    ''' </summary>
    Public txtDStartStation As Double
    Public txtDEndStation As Double
    Public txtIDrawingID As Integer

    Public Sub New()

    End Sub
End Class

''' <summary>
''' Record that plotHatching fills and passes to the hatch object: the x and y drawing scales, the x
''' and y page adjustments added to plotted coordinates, and the datum level in world units.
''' </summary>
Public Class scaling
    Public xscale As Double
    Public yscale As Double
    Public xadjust As Double
    Public ydatum As Double
    Public yadjust As Double
End Class

''' <summary>
''' The members that do this item's work are the text round-trip, plotHatching, and the row and band
''' height handling. The remaining IMultiPlotting members are present to satisfy the interface.
''' </summary>
Public Class clsXsectPlotHatching4
    Implements IMultiPlotting

    Private headingWidth As Double
    Private basicSettingsProfile As clsFrmProfilePlotCommonData
    Private _bandHeight As Double
    Private _datumLevel As Double
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double
    

    Public plotobjects As clsMyObjectCollection

    Private headingCLearance As Double

    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean

    Public section As clsSection2
    Public basicSetting As clsfrmProfBasics
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2

    Public data As clsXsectPlotHatching4Data
    Public dateStamp As String


    Public HatchRegionsList As List(Of clsXsectHatchingRegions) = New List(Of clsXsectHatchingRegions)
    ''' <summary>
    ''' Must be assigned before plotHatching is called. It receives this object, the scaling record,
    ''' the layout name and the chainage, and carries out the drawing.
    ''' </summary>
    Public oneSectionHatch As clsXsectHatchingRegions


    ''' <summary>
    ''' Writes 12 fields in a fixed order, at indexes 0 to 11: FID, surface 1, surface 2, fill
    ''' pattern, fill scale, fill layer, cut pattern, cut scale, cut layer, start station, end
    ''' station and drawing ID. Text fields must not contain '|', or every later field moves along
    ''' by one when the text is read back.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim outstring As String
        outstring = FID & "|"
        outstring = outstring & Me.data.cboSurface1 & "|"
        outstring = outstring & Me.data.cboSurface2 & "|"
        outstring = outstring & Me.data.cboFillPattern & "|"
        ' Invariant culture always writes '.' as the decimal point, which is the only separator
        ' Val in breakString reads. For example, 1.5 is saved as "1.5" even on a machine whose
        ' culture uses commas.
        outstring = outstring & Me.data.txtDFillScale.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        outstring = outstring & Me.data.cboFillLayer & "|"
        outstring = outstring & Me.data.cboCutPattern & "|"
        outstring = outstring & Me.data.txtDCutScale.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        outstring = outstring & Me.data.cboCutLayer & "|"
        outstring = outstring & Me.data.txtDStartStation.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        outstring = outstring & Me.data.txtDEndStation.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        outstring = outstring & Me.data.txtIDrawingID
        Return outstring
    End Function

    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
    End Sub

    ''' <summary>
    ''' Reads the layout written by makeString. Index 0 (the FID) is skipped. Text fields are
    ''' trimmed, and numeric fields go through Val, which takes the leading number and gives 0 when
    ''' there is none. There is no error trap, so text with fewer than 12 fields raises an index
    ''' error partway through, after the earlier fields have already been set.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim myStrings() As String
        myStrings = Split(param, "|")
        Me.data.cboSurface1 = Trim(myStrings(1))
        Me.data.cboSurface2 = Trim(myStrings(2))
        Me.data.cboFillPattern = Trim(myStrings(3))
        Me.data.txtDFillScale = Val(myStrings(4))
        Me.data.cboFillLayer = Trim(myStrings(5))
        Me.data.cboCutPattern = Trim(myStrings(6))
        Me.data.txtDCutScale = Val(myStrings(7))
        Me.data.cboCutLayer = Trim(myStrings(8))
        Me.data.txtDStartStation = Val(myStrings(9))
        Me.data.txtDEndStation = Val(myStrings(10))
        ' Val returns a Double, and assigning it to the Integer rounds to the nearest whole
        ' number, halves to even. So "7.6" gives 8 and "8.5" gives 8.
        Me.data.txtIDrawingID = Val(myStrings(11))

    End Sub

    ''' <summary>
    ''' Encodes the check state as the text "1" or "0", the same form used for flags such as
    ''' chkOmitBands.
    ''' </summary>
    Public Function readCheckBox(ByRef chkBox As CheckBox) As String
        If chkBox.Checked Then
            readCheckBox = "1"
        Else
            readCheckBox = "0"
        End If
    End Function

    ''' <summary>
    ''' Only the exact text "1" checks the box. Any other value unchecks it.
    ''' </summary>
    Public Sub SetCheckBox(ByRef chkBox As CheckBox, ByRef value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub

    '*************************************************************
    'When a class is added call ALL registered classes so that they can add ALL their objects to the list
    'this is done for Alignments,layers and Surfaces in turn


    Public Function addAlignmentToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList
    End Function

    Public Function addLayerToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList
    End Function
    

    Public Function addSUrfaceToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList
    End Function

    Public Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed
    End Function

    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
        Get
        End Get
        Set(ByVal Value As Double)
        End Set
    End Property

    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawtitleblock As Boolean, ByVal cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
    End Sub

    ''' <summary>
    ''' Runs in this order: station filter, set the plot type, build the scaling record, delegate
    ''' the drawing, then reset the modify-ignore setting. The order matters because an early Exit
    ''' Sub must leave the plot type and ignore setting untouched.
    ''' </summary>
    Public Sub plotHatching(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawtitleblock As Boolean, ByVal cornerAdjustments As clsFrmOriginAdjustments)
        Dim ignoreModify As clsIgnoreObjectModify
        Dim scaleData As scaling
        ' A range narrower than 0.001 counts as no range, so nothing is filtered. Otherwise, for
        ' example with start 50 and end 150, a chainage of 200 fails the check and the call ends
        ' before anything is changed.
        If Math.Abs(Me.data.txtDStartStation - Me.data.txtDEndStation) > 0.001 Then
            If Not modStandardRoutines.inBetweenWithTolerance(Me.localSettings.chainage, Me.data.txtDStartStation, Me.data.txtDEndStation, 0.001) Then Exit Sub
        End If
        ' This setting lives on zdat.PBGlob, outside this object, and this routine does not
        ' restore it afterwards.
        zdat.PBGlob.plotType = "PREVIEW"
        ' The object is constructed before the drawing call, and its resetIgnoreSetting is called
        ' after it. Keep the hatch call between these two steps.
        ignoreModify = New clsIgnoreObjectModify
        scaleData = New scaling
        With scaleData
            ' The x adjustment is the sum of corner offset, page offset, caller xoffset and sheet
            ' left. For example, 10 + 0 + 5 + 20 gives 35. The y adjustment sums the matching y
            ' terms and also adds the position of the top line.
            .xadjust = cornerAdjustments.xCornerOffset + cornerAdjustments.xPageOffset + xoffset + Me.localSettings.sheetforxy.xleft
            .yadjust = cornerAdjustments.yCornerOffset + cornerAdjustments.yPageOffset + yoffset + Me.localSettings.sheetforxy.yleft + Me.localSettings.positionOfTopLine
            .xscale = Me.globalSettings.scalex
            .yscale = Me.globalSettings.scaley
            .ydatum = Me.localSettings.datumlevelWorld
        End With
        ' Passes Me, so the hatch object can reach this item's settings record together with the
        ' scaling, layout name and current chainage.
        Me.oneSectionHatch.hatchingStuffScaled(Me, scaleData, Me.localSettings.layoutname, Me.localSettings.chainage)
        ignoreModify.resetIgnoreSetting()
    End Sub

    ''' <summary>
    ''' Fixed type key that makeString writes as field 0. breakString does not check it.
    ''' </summary>
    ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "sectionPlotHatching4"
        End Get
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed
    End Function

    ''' <summary>
    ''' Short description built from the word Hatching followed by both surfaces and both patterns,
    ''' separated by spaces. For example, surfaces EX and DES with patterns DOTS and GRASS give
    ''' "Hatching EX DES DOTS GRASS".
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        makeFormString = "Hatching " & Me.data.cboSurface1 & " " & _
                                        Me.data.cboSurface2 & " " & _
                                        Me.data.cboFillPattern & " " & _
                                        Me.data.cboCutPattern
    End Function

    Public Sub maximumYatChainagePositions(ByVal position As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions
    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
    End Sub
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
    End Sub
    Public Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand
    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
    End Sub

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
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
    End Function

    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets
    End Sub

    Public Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets
    End Sub

    Public Sub setUpData() Implements IMultiPlotting.setUpData
    End Sub


    Public Function surfaceUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed
    End Function


    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
    End Function


    ''' <summary>
    ''' Returns the given position unchanged, so this item adds no width when positions are
    ''' accumulated across items.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        computeVCGradeAndLengPositions = lastPosition
    End Function

    ''' <summary>
    ''' Stores the references plotHatching and setdefaultbandheight read. sectionlist is not kept.
    ''' Until this runs, localSettings, globalSettings and basicSetting are Nothing.
    ''' </summary>
    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, _
                               ByVal section As clsSection2, _
                               ByVal xsectGlobals As clsXsectGlobals1, _
                               ByVal xsectlocal As clsXsectLocal2, _
                               ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        Me.globalSettings = xsectGlobals
        Me.localSettings = xsectlocal
        Me.basicSetting = formBasics
    End Sub

    ''' <summary>
    ''' Normally derived by computeRowPositions from RowPositionBottom and bandHeight. A value set
    ''' here directly is replaced on the next computeRowPositions call.
    ''' </summary>
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return Me.topLineY
        End Get
        Set(ByVal Value As Double)
            Me.topLineY = Value
        End Set
    End Property

    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return Me.bottomLineY
        End Get
        Set(ByVal Value As Double)
            Me.bottomLineY = Value
        End Set
    End Property

    ''' <summary>
    ''' Read by computeRowPositions. setdefaultbandheight can force it to 0.
    ''' </summary>
    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return Me._bandHeight
        End Get
        Set(ByVal Value As Double)
            Me._bandHeight = Value
        End Set
    End Property


    ''' <summary>
    ''' Places the top line bandHeight above the bottom line. Heights below 0.002, including 0 and
    ''' negatives, collapse the band so that top equals bottom. For example, with bottom 40, a
    ''' height of 0.001 gives top 40 and a height of 12 gives top 52. Set RowPositionBottom and
    ''' bandHeight before calling.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If Me._bandHeight < 0.002 Then
            Me.topLineY = Me.bottomLineY
        Else
            Me.topLineY = Me.bottomLineY + (Me._bandHeight)
        End If
    End Sub
    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        Me.basicSettingsProfile = commonSettings
    End Sub
    ''' <summary>
    ''' Reads and writes the same field that makeString saves last, so changing it changes the saved
    ''' text.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return Me.data.txtIDrawingID
        End Get
        Set(ByVal Value As Integer)
            Me.data.txtIDrawingID = Value
        End Set
    End Property

    ''' <summary>
    ''' The bandheight argument is not applied. The only effect is setting the height to 0 when the
    ''' basic settings omit bands ("1"), which makes the next computeRowPositions collapse the band.
    ''' basicSetting must already be passed in.
    ''' </summary>
    Public Sub setdefaultbandheight(ByVal bandheight As Double) Implements IMultiPlotting.setdefaultbandheight
        If Me.basicSetting.data.chkOmitBands = "1" Then
            Me._bandHeight = 0
        End If
    End Sub

    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
    End Sub
    ''' <summary>
    ''' Holds whatever a caller sets. computeHeadingTextWidth leaves it unchanged.
    ''' </summary>
    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return Me.headingWidth
        End Get
        Set(ByVal Value As Double)
            Me.headingWidth = Value
        End Set
    End Property

    Public Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return Me._firstPlotted
        End Get
        Set(ByVal Value As Boolean)
            Me._firstPlotted = Value
        End Set
    End Property

    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return Me._lastPlotted
        End Get
        Set(ByVal Value As Boolean)
            Me._lastPlotted = Value
        End Set
    End Property

    ''' <summary>
    ''' Always False for this item.
    ''' </summary>
    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Creates the settings record, so makeString, breakString and drawingID work before any
    ''' section data is passed in. The section and settings references stay Nothing until
    ''' passInSectionClasses runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        data = New clsXsectPlotHatching4Data
    End Sub

    Private _CurrentUsage As String
    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(ByVal Value As String)
            _CurrentUsage = Value
        End Set
    End Property

    Public dsUnit As Dictionary(Of String, Object)
    Public lastDateTime As clsDateString
    Public currentSetting As String
    Public counterLocation As Integer


    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems


    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function

    Private _editDateTime As String

    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(ByVal Value As String)
            _editDateTime = Value
        End Set
    End Property

    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum
    End Function

    Private _bandLocation As Integer

    Public Property bandLocation() As Integer Implements IMultiPlotting.BandLocation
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
        Set(ByVal Value As Boolean)
            _drawDownTopLeaders = Value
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

' Holds the settings for one vertical line in a cross-section plot and turns them into a plot
' item. The settings are saved as a single pipe-delimited record: makeString writes the record
' identifier, top extension, bottom extension, layer and drawing ID, and breakString reads them
' back into the data object. Before plotting, passInSectionClasses must supply the section,
' global, local and basic settings, because plotSectionLine reads the local column values and the
' basic row clearance. plotSectionLine adds the line to plotobjects. drawTheDataNow then positions
' that collection on the sheet and appends it to the caller's list, but only if it holds at least
' one line. Option Compare Text makes string comparisons in this file case-insensitive.
Option Compare Text

Imports System.Windows.Forms
Imports torriRia.clsObjPlotItems1

''' <summary>
''' Plain settings holder for the vertical line. These fields are the only values makeString writes
''' out and breakString restores.
''' </summary>
Public Class clsfrmXsectplotVertical3Data

    ''' <summary>
    ''' Amount the line runs past the top of the column. plotSectionLine adds it to the upper end.
    ''' </summary>
    Public txtDTop As Double
    ''' <summary>
    ''' Amount the line runs below the column start. plotSectionLine subtracts it from the lower
    ''' end.
    ''' </summary>
    Public txtDBottom As Double
    ''' <summary>
    ''' Layer the line is placed on. breakString trims it when reading, so spaces around the name
    ''' are not kept.
    ''' </summary>
    Public cboLayer As String
    ''' <summary>
    ''' Drawing ID, also exposed through the drawingID property and passed into the XData string in
    ''' drawTheDataNow.
    ''' </summary>
    Public txtIDrawingID As Integer
End Class

Public Class clsfrmXsectplotVertical3
    Implements IMultiPlotting

    ''' <summary>
    ''' Heading width, set to zero by computeHeadingTextWidth and read or overwritten through
    ''' HeadingTextWidthValue.
    ''' </summary>
    Private headingWidth As Double
    Private basicSettingsProfile As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Band height that computeRowPositions adds to the bottom line. setdefaultbandheight zeroes it
    ''' when bands are omitted.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' Row positions: the bottom is set from outside through RowPositionBottom, and
    ''' computeRowPositions derives the top from it.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double
    ''' <summary>
    ''' Collection that plotSectionLine fills with lines. drawTheDataNow sets its translation and
    ''' adds this same object to the caller's plotting list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean
    Public section As clsSection2
    Public basicSetting As clsfrmProfBasics
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2

    ''' <summary>
    ''' Persisted settings. A new instance exists from construction, so makeString can run before
    ''' breakString has been called.
    ''' </summary>
    Public data As New clsfrmXsectplotVertical3Data
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    Private _editDateTime As String
    Private _bandLocation As Integer

    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles


    End Sub
    ''' <summary>
    ''' Builds the saved record, for example "sectionPlotVertical3|1.500|2.000|CL|7|". The record
    ''' ends with a trailing pipe, and the field order must match breakString.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim line As String = FID & "|"
        ' The value is rounded to three decimals, and the "#" placeholders drop a leading zero.
        ' For example, 0.25 is written as ".250", which Val still reads back as 0.25, and 1.23456
        ' becomes "1.235".
        line = line & Trim(Format(Val(CStr(data.txtDTop)), "########.000")) & "|"
        line = line & Trim(Format(Val(CStr(data.txtDBottom)), "########.000")) & "|"
        line = line & data.cboLayer & "|"
        ' The trailing pipe means Split produces one extra empty element after the drawing ID.
        ' breakString ignores it.
        line = line & data.txtIDrawingID & "|"

        Return line
    End Function
    ''' <summary>
    ''' Reads a record made by makeString. Element 0 is the identifier and is skipped. The record
    ''' needs at least five pipe-separated fields, because elements 1 to 4 are indexed directly with
    ''' no error handling.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim parts As String() = Split(param, "|")
        ' Val reads the leading number and returns 0 for text that does not begin with one, so
        ' ".250" gives 0.25 and an empty field gives 0.
        data.txtDTop = Val(parts(1))
        data.txtDBottom = Val(parts(2))
        data.cboLayer = Trim(parts(3))
        ' Val returns a Double that is converted implicitly to Integer, so "7" gives 7.
        data.txtIDrawingID = Val(parts(4))
    End Sub
    ''' <summary>
    ''' Encodes a checkbox as "1" when checked and "0" otherwise, the convention setCheckBox
    ''' reverses.
    ''' </summary>
    Public Function readCheckBox(ByRef chkBox As CheckBox) As String
        If chkBox.Checked = True Then
            readCheckBox = "1"
        Else
            readCheckBox = "0"
        End If
    End Function
    ''' <summary>
    ''' Any value other than "1", including an empty string or Nothing, leaves the box unchecked.
    ''' </summary>
    Public Sub setCheckBox(ByRef chkBox As CheckBox, ByRef value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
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
            Return Nothing
        End Get
        Set(value As Double)

        End Set
    End Property

    ''' <summary>
    ''' Positions the collected lines on the sheet and hands them to the caller. plotSectionLine
    ''' must have added lines first, otherwise nothing is added to the plotting list.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        ' If the collection has no lines, the caller's list is left untouched and no XData is set.
        If plotobjects.lines.Count > 0 Then
            Dim xd As clsDriveXDATA
            With cornerAdjustments
                ' The horizontal shift adds up the corner, page and caller offsets and the sheet's
                ' left x. For example, 10 + 5 + 100 + 20 gives an xTrans of 135.
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft
                ' The vertical shift is the sheet's left y alone. Neither yoffset nor the corner
                ' adjustments are added here.
                plotobjects.yTrans = localSettings.sheetforxy.yleft
            End With
            ' Tags the output with the driveway and this item's drawing ID, using the string that
            ' clsDriveXDATA builds.
            xd = New clsDriveXDATA(drivewayID, data.txtIDrawingID)
            plotobjects.setOutXData = xd.makeString

            ' The collection is added by reference, so later changes to plotobjects also show in
            ' the caller's list.
            plotting.Add(plotobjects)
        End If
    End Sub

    ''' <summary>
    ''' Record identifier written as the first field of makeString.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            FID = "sectionPlotVertical3"
        End Get
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed


    End Function

    ''' <summary>
    ''' Label used to describe this item in a form.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        makeFormString = "Vertical Line"
    End Function

    Public Sub maximumYatChainagePositions(position As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame


    End Sub

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub

    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand


    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub
    ''' <summary>
    ''' Adds one vertical line at x = 0 spanning the column, extended by the top and bottom
    ''' settings. It needs passInSectionClasses to have set localSettings and basicSetting.
    ''' </summary>
    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
        Dim al As clsAutocadLine
        ' A line is added only when the local settings report row 1. For any other row this call
        ' adds nothing.
        If localSettings.rowNum = 1 Then
            al = New clsAutocadLine

            al.x1 = 0#
            al.x2 = 0#
            ' Lower end, for example: a column start of 0 with a bottom extension of 2 gives y1 =
            ' -2.
            al.y1 = localSettings.column.startYValue - data.txtDBottom
            ' Upper end, for example: a highest y of 50, a row clearance of 5 and a top extension
            ' of 3 give y2 = 48.
            al.y2 = localSettings.column.highestYValue - basicSetting.data.txtDRowClearance + data.txtDTop
            al.lineLayer = data.cboLayer
            ' Each call appends another line to the collection, so repeated calls on row 1
            ' accumulate lines.
            plotobjects.linesADD(al)
        End If

    End Sub
    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub

    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText


    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub

    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals


    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled


    End Function

    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub setUpData() Implements IMultiPlotting.setUpData


    End Sub

    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed


    End Function

   
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight

    End Function

    ''' <summary>
    ''' Takes no space in the grade and length layout, so it returns the incoming position
    ''' unchanged.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition
    End Function

    ''' <summary>
    ''' Stores references to the caller's settings objects; nothing is copied. plotSectionLine and
    ''' drawTheDataNow read these fields later.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettings = xsectGlobals
        localSettings = xsectlocal
        basicSetting = formBasics
    End Sub

    ''' <summary>
    ''' Top of this item's row, normally derived by computeRowPositions from the bottom position and
    ''' band height.
    ''' </summary>
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(ByVal value As Double)
            topLineY = value
        End Set
    End Property
    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(ByVal value As Double)
            bottomLineY = value
        End Set
    End Property
    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get

            bandHeight = _bandHeight
        End Get
        Set(ByVal value As Double)

            _bandHeight = value
        End Set
    End Property
    ''' <summary>
    ''' Derives the top line from the bottom line and band height. For example, a bottom of 10 with
    ''' a band height of 5 gives 15.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

        ' Heights below 0.002 count as zero. For example, a height of 0.001 leaves the top equal
        ' to the bottom at 10.
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If


    End Sub

    ''' <summary>
    ''' Keeps a reference to the profile-plot common settings passed in by the caller.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettingsProfile = commonSettings
    End Sub

    ''' <summary>
    ''' Maps directly onto data.txtIDrawingID, so a value set here is saved by makeString.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get

            drawingID = data.txtIDrawingID
        End Get
        Set(ByVal value As Integer)

            data.txtIDrawingID = value
        End Set
    End Property

  
    ''' <summary>
    ''' When the basic settings mark bands as omitted ("1"), the band height becomes zero, so
    ''' computeRowPositions makes the top equal the bottom. Otherwise _bandHeight keeps its current
    ''' value.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        If basicSetting.data.chkOmitBands = "1" Then
            _bandHeight = 0.0#
        Else

        End If

    End Sub


    ''' <summary>
    ''' This item has no heading text, so its reported width is always zero.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        headingWidth = 0.0#
      
    End Sub
    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get

            HeadingTextWidthValue = headingWidth
        End Get
        Set(ByVal value As Double)
            headingWidth = value
        End Set
    End Property
    Public Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted
        Get
            firstPlotted = _firstPlotted
        End Get
        Set(ByVal value As Boolean)

            _firstPlotted = value

        End Set
    End Property

    Public Property lastPlotted As Boolean Implements IMultiPlotting.lastPlotted
        Get
            lastPlotted = _lastPlotted
        End Get
        Set(ByVal value As Boolean)

            _lastPlotted = value

        End Set
    End Property

    ''' <summary>
    ''' Always False: this item is not laid out as a band.
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get

            plottedInBands = False
        End Get
    End Property

    ''' <summary>
    ''' Creates the line collection with line and text updating switched on. The settings references
    ''' stay empty until passInSectionClasses is called.
    ''' </summary>
    Public Sub New()


        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True

    End Sub
    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers


    End Function


    ''' <summary>
    ''' Edit time stored and returned as given, with no parsing.
    ''' </summary>
    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property
   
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
    Private _drawDownTopLeaders As Boolean

    ''' <summary>
    ''' The backing field is _drawDownTopLeaders. This flag is held only in memory and is not part
    ''' of the saved record.
    ''' </summary>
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

  
    Public Sub setUpClone(dataEntryObject As IMultiPlotting, ByVal parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
End Class

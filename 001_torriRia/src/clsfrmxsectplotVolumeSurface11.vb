' Plots up to four cross-section surfaces as polylines, each on a layer named in the saved
' settings, as a single band of a cross-section sheet; Option Compare Text makes string
' comparisons in this file case-insensitive. Settings travel as a pipe-delimited string:
' makeString writes FID and nine fields, and breakString reads them back from index 1.
' passInSectionClasses has to supply the settings objects first. The surface sections must be
' assigned to vDesign, vDatumSurface, vDesignWithDatum and vStripping.
' plotHeadingsAndHorFrameSection then fills plotobjects, and drawTheDataNow positions that
' collection, tags it and adds it to the caller's plotting list.
Option Compare Text
Imports System.Windows.Forms

''' <summary>
''' Each member carries two Implements clauses, so a single method serves both IxsectiCAD and
''' IMultiPlotting. Changing a member's signature therefore has to match both interfaces.
''' </summary>
Public Class clsfrmxsectplotVolumeSurface11
    Implements IxsectiCAD, IMultiPlotting
    Dim headingWidth As Double
    Dim basicSettingsProfile As clsFrmProfilePlotCommonData
    Dim _bandHeight As Double
    Dim _datumLevel As Double
    ''' <summary>
    ''' Bottom of the band, set through RowPositionBottom and used by computeRowPositions as the
    ''' base for topLineY.
    ''' </summary>
    Dim bottomLineY As Double
    Dim topLineY As Double
    Dim datum As Double
    ''' <summary>
    ''' Created in New. plotit appends polylines to it and drawTheDataNow hands it to the caller;
    ''' nothing in this class clears its polylines, so every call to plotHeadingsAndHorFrameSection
    ''' adds another set.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Dim headingCLearance As Double
    Dim _firstPlotted, _lastPlotted As Boolean
    Public section As clsSection2
    Public basicSetting As clsfrmProfBasics
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2
    Public vDesign As clsSection1
    Public vDatumSurface As clsSection1
    Public vDesignWithDatum As clsSection1
    Public vStripping As clsSection1
    ''' <summary>
    ''' The four check flags are compared with "1" when plotting. The four combo values are used as
    ''' layer names, and txtIDrawingID goes into the extended data.
    ''' </summary>
    Public data As New clsfrmxsectplotVolumeSurface11Data
    Private _CurrentUsage As String
    Private _editDateTime As String
    Private _bandLocation As Integer
    Private _drawDownTopLeaders As Boolean
    ''' <summary>
    ''' Layout is FID at index 0, the four flag and layer pairs at 1 to 8, and the drawing ID at 9.
    ''' Each field is followed by "|", so Split later yields an empty eleventh element. Example:
    ''' "sectionPlotVolumes11|1|Design|0||...|7|".
    ''' </summary>
    Public Function makeString() As String Implements IXsectiCAD.makeString, IMultiPlotting.makeString
        Dim result As String
        result = FID & "|"
        result = result & data.chkPavementDesign & "|"
        result = result & data.cboPavementDesign & "|"
        result = result & data.chkPavementDatum & "|"
        result = result & data.cboPavementdatum & "|"
        result = result & data.chkBulkDesignAndDatum & "|"
        result = result & data.cboBulkDesignDatum & "|"
        result = result & data.chkBulkStripped & "|"
        result = result & data.cboBulkStripping & "|"

        result = result & data.txtIDrawingID & "|"


        makeString = result
    End Function

    ''' <summary>
    ''' Index 0, the FID, is skipped. A string with fewer than ten pipe-separated parts throws
    ''' IndexOutOfRangeException. Trim turns " Design " into "Design". Val reads the leading number
    ''' before CInt, so "12abc" gives 12 and an empty field gives 0.
    ''' </summary>
    Public Sub breakString(param As String) Implements IXsectiCAD.breakString, IMultiPlotting.breakString
        Dim strarray() As String

        strarray = Split(param, "|")
        data.chkPavementDesign = Trim(strarray(1))
        data.cboPavementDesign = Trim(strarray(2))
        data.chkPavementDatum = Trim(strarray(3))
        data.cboPavementdatum = Trim(strarray(4))
        data.chkBulkDesignAndDatum = Trim(strarray(5))
        data.cboBulkDesignDatum = Trim(strarray(6))
        data.chkBulkStripped = Trim(strarray(7))
        data.cboBulkStripping = Trim(strarray(8))


        data.txtIDrawingID = CInt(Val((strarray(9))))

    End Sub
    ''' <summary>
    ''' Returns "1" or "0", the same flag values that breakString restores and
    ''' plotHeadingsAndHorFrameSection tests.
    ''' </summary>
    Public Function readCheckBox(ByRef chkBox As CheckBox) As String Implements IXsectiCAD.readCheckBox
        If chkBox.Checked = True Then
            readCheckBox = "1"
        Else
            readCheckBox = "0"
        End If
    End Function

    ''' <summary>
    ''' Only exactly "1" checks the box. "0", "", "True" or Nothing all leave it unchecked.
    ''' </summary>
    Public Sub SetCheckBox(ByRef chkBox As CheckBox, ByRef value As String) Implements IXsectiCAD.SetCheckBox
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub

    Public Function addAlignmentToList(ByVal list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean Implements IXsectiCAD.addAlignmentToList, IMultiPlotting.addAlignmentToList

    End Function

    Public Function addLayerToList(ByVal list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean Implements IXsectiCAD.addLayerToList, IMultiPlotting.addLayerToList

    End Function

    Public Function addSUrfaceToList(ByVal list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean Implements IXsectiCAD.addSUrfaceToList, IMultiPlotting.addSUrfaceToList

    End Function


    Public Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IXsectiCAD.alignmentUsed, IMultiPlotting.alignmentUsed

    End Function



    Public Property distanceAboveDatum As Double Implements IXsectiCAD.distanceAboveDatum, IMultiPlotting.distanceAboveDatum
        Get

        End Get

        Set(value As Double)

        End Set
    End Property

    ''' <summary>
    ''' The translation adds the corner offset, the caller's offset and the sheet's left corner:
    ''' xCornerOffset 10, xoffset 200 and xleft 5 give xTrans 215. localSettings and
    ''' cornerAdjustments must be set, or this throws NullReferenceException. No polylines are built
    ''' here; it only positions and hands over what plotit has already put into plotobjects.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IXsectiCAD.drawTheDataNow, IMultiPlotting.drawTheDataNow
        With cornerAdjustments
            plotobjects.xTrans = .xCornerOffset + xoffset + localSettings.sheetforxy.xleft
            plotobjects.yTrans = .yCornerOffset + yoffset + localSettings.sheetforxy.yleft


            ' Ties the plotted objects to this driveway and drawing ID through clsDriveXDATA's
            ' string form.
            Dim myxdata As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
            plotobjects.setOutXData = (myxdata.makeString)


            plotting.Add(plotobjects)
        End With

    End Sub

    ''' <summary>
    ''' Fixed key that makeString writes first and breakString skips.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IXsectiCAD.FID, IMultiPlotting.FID
        Get
            FID = "sectionPlotVolumes11"
        End Get

    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IXsectiCAD.gatherProfileAndLevelDataDRIVEWAYS, IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS


    End Sub

    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IXsectiCAD.layerUsed, IMultiPlotting.layerUsed

    End Function

    Public Function makeFormString() As String Implements IXsectiCAD.makeFormString, IMultiPlotting.makeFormString
        makeFormString = "Volume Surfaces"
    End Function

    Public Sub maximumYatChainagePositions(position As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IXsectiCAD.maximumYatChainagePositions, IMultiPlotting.maximumYatChainagePositions

    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IXsectiCAD.plotHeadingsAndHorFrame, IMultiPlotting.plotHeadingsAndHorFrame

    End Sub

    ''' <summary>
    ''' A surface is drawn only when its flag is exactly "1", on the layer from its paired combo
    ''' value. A flagged surface still Nothing throws NullReferenceException inside plotit. Surfaces
    ''' are added in the order design, datum, design with datum, stripping.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrameSection() Implements IXsectiCAD.plotHeadingsAndHorFrameSection, IMultiPlotting.plotHeadingsAndHorFrameSection
        If data.chkPavementDesign = "1" Then plotit(vDesign, data.cboPavementDesign)
        If data.chkPavementDatum = "1" Then plotit(vDatumSurface, data.cboPavementdatum)
        If data.chkBulkDesignAndDatum = "1" Then plotit(vDesignWithDatum, data.cboBulkDesignDatum)
        If data.chkBulkStripped = "1" Then plotit(vStripping, data.cboBulkStripping)

    End Sub
    ''' <summary>
    ''' Builds one polyline per surface. x comes from the point's offset, with zero origin and
    ''' datum, scaled by globalSettings.scalex. y comes from the point's level measured against
    ''' localSettings.positionOfTopLine and datumlevelWorld, scaled by scaley. With ptCount 0 an
    ''' empty polyline is still added.
    ''' </summary>
    Private Sub plotit(surface As clsSection1, layer As String)
        Dim templine As New clsAutocadPolyLine
        templine.polyLineLayer = layer
        Dim pt1 As Teigha.Geometry.Point2d
        Dim plotx, ploty As Double
        ' Points are read from index 1 through ptCount inclusive, so index 0 of xsectCLS is never
        ' plotted.
        For i = 1 To surface.ptCount
            plotx = plotmm(surface.xsectCLS(i).offsetQZ, 0.0#, 0.0#, globalSettings.scalex)
            ploty = plotmm(surface.xsectCLS(i).levelQZ, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
            pt1 = New Teigha.Geometry.Point2d(plotx, ploty)
            templine.coords.Add(pt1)
        Next
        plotobjects.polylines.Add(templine)

    End Sub

    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IXsectiCAD.plotMidBand, IMultiPlotting.plotMidBand

    End Sub
    Public Sub plotProfileLine() Implements IXsectiCAD.plotProfileLine, IMultiPlotting.plotProfileLine

    End Sub
    Public Sub plotSectionLine() Implements IXsectiCAD.plotSectionLine, IMultiPlotting.plotSectionLine


    End Sub
    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IXsectiCAD.plotTopBand, IMultiPlotting.plotTopBand


    End Sub

    Public Sub plotVerticalFrameAndText() Implements IXsectiCAD.plotVerticalFrameAndText, IMultiPlotting.plotVerticalFrameAndText

    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IXsectiCAD.plotVerticalFrameAndTextSection, IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub

    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IXsectiCAD.returnMaxMinVals, IMultiPlotting.returnMaxMinVals

    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IXsectiCAD.returnMaxMinValsScaled, IMultiPlotting.returnMaxMinValsScaled

    End Function

    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IXsectiCAD.returnOffsets, IMultiPlotting.returnOffsets

    End Sub

    Public Sub returnOffsets(ByVal localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IXsectiCAD.returnOffsets, IMultiPlotting.returnOffsets

    End Sub

    Public Sub setUpData() Implements IXsectiCAD.setUpData, IMultiPlotting.setUpData

    End Sub
    ''' <summary>
    ''' Returns False for every name, so this band never reports a surface as used.
    ''' </summary>
    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IXsectiCAD.surfaceUsed, IMultiPlotting.surfaceUsed
        surfaceUsed = False
    End Function
    ''' <summary>
    ''' Returns zero, so the band adds no vertical text height.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IxsectiCAD.bandVerticalTextHeight, IMultiPlotting.bandVerticalTextHeight


        bandVerticalTextHeight = 0.0#
    End Function
    ''' <summary>
    ''' Passes the position through unchanged: 42.5 in gives 42.5 out.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IxsectiCAD.computeVCGradeAndLengPositions, IMultiPlotting.computeVCGradeAndLengPositions
        computeVCGradeAndLengPositions = lastPosition
    End Function

    ''' <summary>
    ''' Only section and the three settings objects are kept; sectionlist is not stored. This must
    ''' run before plotting, drawTheDataNow and setdefaultbandheight, because they read
    ''' globalSettings, localSettings and basicSetting.
    ''' </summary>
    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IXsectiCAD.passInSectionClasses, IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettings = xsectGlobals
        localSettings = xsectlocal
        basicSetting = formBasics

    End Sub

    ''' <summary>
    ''' Reads and writes topLineY directly, the same value computeRowPositions derives.
    ''' </summary>
    Public Property RowPositionTop As Double Implements IxsectiCAD.RowPositionTop, IMultiPlotting.RowPositionTop
        Get
            RowPositionTop = topLineY
        End Get
        Set(ByVal value As Double)
            topLineY = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes bottomLineY, the base that computeRowPositions adds the band height to.
    ''' </summary>
    Public Property RowPositionBottom As Double Implements IxsectiCAD.RowPositionBottom, IMultiPlotting.RowPositionBottom
        Get
            RowPositionBottom = bottomLineY
        End Get
        Set(ByVal value As Double)
            bottomLineY = value
        End Set
    End Property

    ''' <summary>
    ''' Backing value for the band height that computeRowPositions and setdefaultbandheight use.
    ''' </summary>
    Public Property bandHeight As Double Implements IxsectiCAD.bandHeight, IMultiPlotting.bandHeight
        Get
            bandHeight = _bandHeight
        End Get
        Set(ByVal value As Double)
            _bandHeight = value
        End Set
    End Property

    ''' <summary>
    ''' Band heights below 0.002 collapse the band to zero height. With bottom 100 and height 15 the
    ''' top becomes 115; with height 0.001 the top stays at 100.
    ''' </summary>
    Public Sub computeRowPositions() Implements IxsectiCAD.computeRowPositions, IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If


    End Sub

    ''' <summary>
    ''' Keeps the profile common settings reference; nothing else in this class reads
    ''' basicSettingsProfile.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IxsectiCAD.setCommonSettings, IMultiPlotting.setCommonSettings
        basicSettingsProfile = commonSettings
    End Sub

    ''' <summary>
    ''' Same value that makeString saves as the last field and drawTheDataNow writes into the
    ''' extended data.
    ''' </summary>
    Public Property drawingID As Integer Implements IxsectiCAD.drawingID, IMultiPlotting.drawingID
        Get
            drawingID = data.txtIDrawingID
        End Get
        Set(ByVal value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property

    ''' <summary>
    ''' Sets the band height to zero only when chkOmitBands is "1". Otherwise _bandHeight keeps its
    ''' current value and the bandHeight argument is not applied. basicSetting must already be set
    ''' through passInSectionClasses.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IxsectiCAD.setdefaultbandheight, IMultiPlotting.setdefaultbandheight
        If basicSetting.data.chkOmitBands = "1" Then
            _bandHeight = 0               ' no band
        Else
        End If
    End Sub

    ''' <summary>
    ''' Resets the heading width to zero, which HeadingTextWidthValue then reports until it is set
    ''' again.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IxsectiCAD.computeHeadingTextWidth, IMultiPlotting.computeHeadingTextWidth
        headingWidth = 0.0#

    End Sub

    Public Property HeadingTextWidthValue As Double Implements IxsectiCAD.HeadingTextWidthValue, IMultiPlotting.HeadingTextWidthValue
        Get
            HeadingTextWidthValue = headingWidth
        End Get
        Set(ByVal value As Double)
            headingWidth = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the flag only; nothing in this class reads _firstPlotted or _lastPlotted.
    ''' </summary>
    Public Property firstPlotted As Boolean Implements IxsectiCAD.firstPlotted, IMultiPlotting.firstPlotted
        Get
            firstPlotted = _firstPlotted
        End Get
        Set(ByVal value As Boolean)
            _firstPlotted = value
        End Set
    End Property

    Public Property lastPlotted As Boolean Implements IxsectiCAD.lastPlotted, IMultiPlotting.lastPlotted
        Get
            lastPlotted = _lastPlotted
        End Get
        Set(ByVal value As Boolean)
            _lastPlotted = value
        End Set
    End Property

    Public ReadOnly Property plottedInBands As Boolean Implements IxsectiCAD.plottedInBands, IMultiPlotting.plottedInBands
        Get
            plottedInBands = False       'this is just one band
        End Get

    End Property

    ''' <summary>
    ''' plotobjects exists from construction, so plotit and drawTheDataNow need no separate setup
    ''' call for it.
    ''' </summary>
    Public Sub New()
        plotobjects = New clsMyObjectCollection
        plotobjects.updatePolyLines = True
    End Sub
    ''' <summary>
    ''' CurrentUsage, dateTimeofEdit, bandLocation and drawTopDownLeaders each just store and return
    ''' a backing field, which no other code here reads.
    ''' </summary>
    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
        Get
            CurrentUsage = _CurrentUsage
        End Get
        Set(ByVal Value As String)
            _CurrentUsage = Value
        End Set
    End Property

    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function

    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get
            dateTimeofEdit = _editDateTime
        End Get
        Set(ByVal Value As String)
            _editDateTime = Value
        End Set
    End Property

    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

    End Sub

    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function

    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Get
            bandLocation = _bandLocation
        End Get
        Set(ByVal Value As Integer)
            _bandLocation = Value
        End Set
    End Property

    Public Function addXsectData(ByVal thelist As System.Collections.Generic.List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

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

    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            drawTopDownLeaders = _drawDownTopLeaders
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

    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function

End Class

' Holds the settings of the sectionPlotHeadings9 item, which the class's own comment calls the
' headings frame, and converts them to and from a pipe-delimited record. makeString writes FID and
' then ten fields, and breakString reads them back by the same positions, so both must change
' together. Callers can also ask for the heading justification, whether a frame length is set, and
' conversions between check boxes and "1"/"0" strings. Row heights follow the same
' bottom-plus-band-height rule as the other plot items. setdefaultbandheight reads basicSetting,
' so passInSectionClasses must run before it.
Option Compare Text
Option Explicit On
Imports Eto.Forms
Imports NetTopologySuite.Geometries
Imports System.Windows.Forms
Imports TGFLib
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.GraphicsInterface
Imports Bricscad.EditorInput
Imports Bricscad.GraphicsInterface
Public Class clsfrmxsectplotHeadings9
Implements IMultiPlotting

'THE IVIEWDATA OBJECT FOR THE HEADINGS FRAME 

'sectionPlotHeadings9
Private headingWidth As Double
''' <summary>
''' Shared profile data, stored by setCommonSettings and not read elsewhere in this class.
''' </summary>
Private basicSettingsProfile As clsFrmProfilePlotCommonData
Private _bandHeight As Double
Private _datumLevel As Double
Private bottomLineY As Double
Private topLineY As Double
Private datum As Double
''' <summary>
''' Unlike other plot items, this collection is not created here and stays Nothing until something
''' assigns it.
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
''' Zero means no frame length was entered. headingFrameLengthSet tests for exactly this value.
''' </summary>
Public txtDHeadingBoxLength As Double
 ''' <summary>
 ''' Stored justification choice. returnHeadingPosition reads 0 as 1.
 ''' </summary>
 Public optJustification As Integer
Public txtDOffsetFromBorder As Double
''' <summary>
''' Not written by makeString or read by breakString.
''' </summary>
Public USEnUMBER As Boolean
Public txtIDrawingID As Integer
Public chkShowHeadings As String
Public cboHeadingBlock As String
Public cboAlternateBlock As String
Public cboHeadingLayer As String
Public chkRotateHeadingText As String
Public txtdFrameGap As Double
''' <summary>
''' Not included in this class's serialised record.
''' </summary>
Public formatData As clsfrmxsectplotFormat24Data

Public lineOnlyStyle As clsPlotDrawAllItems
Public textStyle As clsPlotDrawAllItems
Public leftTextStyle As clsPlotDrawAllItems
Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

End Sub
''' <summary>
''' Numeric fields are formatted so the record reads back reliably. Box length 12.5 becomes
''' "12.500". Str(2) gives " 2", which Trim turns into "2". The frame gap uses "G17" so the Double
''' keeps its full precision. Every field, including the last, is followed by "|".
''' </summary>
Public Function makeString() As String Implements IMultiPlotting.makeString

    
Dim out As String = FID & "|"
out = out & Trim(Format(Val(txtDHeadingBoxLength), "########.000")) & "|"
out = out & Trim(Str(optJustification)) & "|"
out = out & Trim(Format(Val(txtDOffsetFromBorder), "########.000")) & "|"
out = out & txtIDrawingID & "|"
out = out & chkShowHeadings & "|"
out = out & cboHeadingBlock & "|"
out = out & cboAlternateBlock & "|"
out = out & cboHeadingLayer & "|"
out = out & chkRotateHeadingText & "|"
out = out & txtdFrameGap.ToString("G17") & "|"
Return out

End Function
Public Sub breakString(param As String) Implements IMultiPlotting.breakString

' Index 0 holds FID, so the settings start at index 1 in makeString order.
Dim sc() As String = Split(param, "|")
' A short record makes every missing index raise an error that is skipped. Fields beyond the end
' keep their previous values instead of being cleared.
On Error Resume Next
    txtDHeadingBoxLength = Val(sc(1))
optJustification = Val(sc(2))
txtDOffsetFromBorder = Val(sc(3))
txtIDrawingID = Val(sc(4))
chkShowHeadings = Trim(sc(5))
cboHeadingBlock = sc(6)
cboAlternateBlock = sc(7)
cboHeadingLayer = sc(8)
chkRotateHeadingText = sc(9)
txtdFrameGap = myUVal(sc(10))

End Sub

''' <summary>
''' Treats an unset justification as position 1: 0 gives 1, and 2 gives 2.
''' </summary>
Public Function returnHeadingPosition() As Integer
Dim intr As Integer
intr = optJustification 'check which one is clicked..for offsets
If intr = 0 Then intr = 1
Return intr
End Function
''' <summary>
''' Returns False only when the box length is exactly zero.
''' </summary>
Public Function headingFrameLengthSet() As Boolean
If txtDHeadingBoxLength = 0 Then Return False Else Return True
End Function

''' <summary>
''' Produces the "1"/"0" strings used by the check-box fields such as chkShowHeadings.
''' </summary>
Public Function readCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox) As String
If chkBox.Checked = True Then Return "1" Else Return "0"
End Function
''' <summary>
''' Any value other than "1", including an empty or missing string, leaves the box unchecked.
''' </summary>
Public Sub setCheckBoxByRef(ByVal chkBox As System.Windows.Forms.CheckBox, ByRef value As String)
If value = "1" Then chkBox.Checked = True Else chkBox.Checked = False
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

    End Get
    Set(value As Double)

    End Set
End Property

Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
   
    
End Sub

''' <summary>
''' Identifier written as the first field of the serialised record.
''' </summary>
Public ReadOnly Property FID As String Implements IMultiPlotting.FID
    Get
        Return "sectionPlotHeadings9"
    End Get
End Property
Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS


End Sub
Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

End Function
''' <summary>
''' Fixed summary text; it does not depend on any setting.
''' </summary>
Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
    Return "Heading Widths"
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

Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

End Sub
 
 
 
 
Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    
End Sub
Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
 
End Sub
Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection 
 
End Sub
'returns false
Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals


End Function

Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled


End Function
Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets


End Sub

Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

End Sub

Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
    basicSettingsProfile = commonSettings
End Sub
Public Sub setUpData() Implements IMultiPlotting.setUpData
End Sub
Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

End Function
''' <summary>
''' Always returns zero.
''' </summary>
Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
    bandVerticalTextHeight = 0
End Function
Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
Return lastPosition
End Function
''' <summary>
''' Stores references only; sectionlist is not kept. basicSetting set here is required by
''' setdefaultbandheight.
''' </summary>
Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
Me.section = section
Me.globalSettings = xsectGlobals
Me.localSettings = xsectlocal
Me.basicSetting = formBasics
End Sub
Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
    Get
        Return Me.topLineY
    End Get
    Set(value As Double)
        Me.topLineY = value
    End Set
End Property
Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
    Get
        Return Me.bottomLineY
    End Get
    Set(value As Double)
        Me.bottomLineY = value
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
''' Heights below 0.002 collapse the row so its top equals its bottom. Otherwise top = bottom + band
''' height; for example, 20 + 5 gives 25.
''' </summary>
Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
    If _bandHeight < 0.002 Then
        Me.topLineY = Me.bottomLineY
    Else
        Me.topLineY = Me.bottomLineY + _bandHeight
    End If
End Sub

''' <summary>
''' Maps to txtIDrawingID, the fourth field of the serialised record.
''' </summary>
Public Property drawingID As Integer Implements IMultiPlotting.drawingID
Get
        Return txtIDrawingID
End Get
Set(value As Integer)
            txtIDrawingID = value
            
    End Set
End Property
''' <summary>
''' Ignores its argument. Zeroes the band only when the basic settings flag chkOmitBands is "1";
''' otherwise the existing height stays. basicSetting must already be set.
''' </summary>
Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
    If basicSetting.data.chkOmitBands = "1" Then
        _bandHeight = 0
    Else
    End If
End Sub
 
''' <summary>
''' Always leaves the heading width at zero.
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
''' <summary>
''' Always False for this item.
''' </summary>
Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands

    Get
        Return False
    End Get
End Property
 Private _CurrentUsage As String
Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
    Get
        Return Me._CurrentUsage
    End Get
    Set(value As String)
        Me._CurrentUsage = value
    End Set
End Property
Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers
 
End Function
Private _editDateTime As String
Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
    Get
        Return Me._editDateTime
    End Get
    Set(value As String)
        Me._editDateTime = value
    End Set
End Property
Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

End Function

Private _bandLocation As Integer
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

Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

End Sub

Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

End Sub
Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

End Function
End Class

' Stores one named mask for a cross-section plot: a mask type, a chainage range, two alignment
' names each with a use flag, an active flag and a drawing ID. clsfrmxsectPlotMasking10Data holds
' the values, and clsfrmxsectPlotMasking10 exposes them through IMultiPlotting, writing them as
' one "|"-separated line in makeString and reading the same positions back in breakString. Its
' plotting and offset methods are empty, and the band geometry members only store values or
' compute the top line from the bottom line and band height.
Option Compare Text
Option Explicit On

'Change form code to write out and read in data
'

Public Class clsfrmxsectPlotMasking10Data

    ''' <summary>
    ''' Text fields default to Nothing and numbers to 0; makeString writes Nothing as an empty
    ''' field, so a fresh object gives "sectionPlotMasking10|||||||0|0||0|".
    ''' </summary>
    Public txtsMaskName As String
    ''' <summary>
    ''' Flags are held as text and are written and read back exactly as given, without trimming.
    ''' </summary>
    Public chkUseAlignment1 As String
    Public chkUseAlignment2 As String
    Public chkActive As String

    Public cboALignment1 As String

    Public cboAlignment2 As String

    ''' <summary>
    ''' Chainage range; makeString keeps at most three decimals, so 10.0004 is saved as 10.
    ''' </summary>
    Public txtdStartChainage As Double
    Public txtdEndChainage As Double

    Public cboMaskType As String
    Public txtIDrawingID As Integer
    

End Class

''' <summary>
''' Most IMultiPlotting members here are empty or plain stores; the working parts are makeString,
''' breakString, makeFormString, drawingID and the band geometry members.
''' </summary>
Public Class clsfrmxsectPlotMasking10
    Implements IMultiPlotting
    Dim headingWidth As Double
    Private basicSettingsProfile As clsFrmProfilePlotCommonData
    Private _bandHeight As Double
    Private _datumLevel As Double

    Private bottomLineY As Double
    Private topLineY As Double
    Dim datum As Double
    Public plotobjects As clsMyObjectCollection
    Dim headingCLearance As Double
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean

    Public section As clsSection2
    Public basicSetting As clsfrmProfBasics
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2

    Public data As clsfrmxsectPlotMasking10Data
    Private _CurrentUsage As String
    Private hasData As Boolean
    ''' <summary>
    ''' The one separator for the whole line, so a mask or alignment name containing "|" shifts
    ''' every later field when read back.
    ''' </summary>
    Private csep As String = "|"

    Public maskChAndOffsets As clsFrmXsectPlotMask1
    Public dsUnitMask As Dictionary(Of String, Object)
    Public settingsUsed As String

    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems

    Private _editDateTime As String

    Private Sub Class_Initialize_Renamed()
    End Sub

    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

    End Sub

    ''' <summary>
    ''' Creates the data object used by makeString, breakString, makeFormString and drawingID;
    ''' without it those members would fail on Nothing.
    ''' </summary>
    Public Sub New()
        Class_Initialize_Renamed()
        data = New clsfrmxsectPlotMasking10Data
    End Sub


    ''' <summary>
    ''' Writes FID and then ten values, each followed by "|", in the order breakString reads them;
    ''' e.g. name "M1", flags "1", "0" and "1", alignments "A" and "", range 0 to 150.25, type "T"
    ''' and drawing 3 give "sectionPlotMasking10|M1|1|0|1|A||0|150.25|T|3|".
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim output As String
        output = FID & csep
        output &= data.txtsMaskName & csep

        output &= data.chkUseAlignment1 & csep
        output &= data.chkUseAlignment2 & csep
        output &= data.chkActive & csep
        output &= data.cboALignment1 & csep
        output &= data.cboAlignment2 & csep
        output &= Trim$(data.txtdStartChainage.ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & csep
        output &= Trim$(data.txtdEndChainage.ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & csep

        output &= data.cboMaskType & csep

        ' Str$ puts a leading space before a non-negative number, which Trim$ removes; e.g. 3
        ' becomes " 3" and then "3".
        output &= Trim$(Str$(data.txtIDrawingID)) & csep


        makeString = output

    End Function
    ''' <summary>
    ''' Reads indexes 1 to 10 back into data; index 0, the FID, and the empty piece after the
    ''' trailing "|" are ignored.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim aryIn() As String = Split(param, csep)
        ' Any failing statement is skipped, so a line with fewer than eleven pieces sets the
        ' fields it has, leaves the rest at their previous values, and still sets hasData.
        On Error Resume Next
        data.txtsMaskName = aryIn(1)
        data.chkUseAlignment1 = aryIn(2)
        data.chkUseAlignment2 = aryIn(3)
        data.chkActive = aryIn(4)
        data.cboALignment1 = aryIn(5)
        data.cboAlignment2 = aryIn(6)
        ' Val reads the "." decimal text that makeString writes in invariant culture; a piece with
        ' no leading number gives 0.
        data.txtdStartChainage = Val(aryIn(7))
        data.txtdEndChainage = Val(aryIn(8))
        data.cboMaskType = aryIn(9)
        ' CInt rounds to the nearest even integer on a half, so "2.5" gives 2 and "3.5" gives 4.
        data.txtIDrawingID = CInt(Val(aryIn(10)))
        hasData = True

    End Sub

    Public Sub subsText()

        Dim us As Integer

    End Sub
    Public Sub subsNumbers()
    End Sub

    ''' <summary>
    ''' This and the other empty Functions below return their type's default: False for Boolean, 0
    ''' for Integer, Nothing for String or List.
    ''' </summary>
    Public Function addAlignmentToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function

    Public Function addLayerToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList
    End Function

    Public Function addSUrfaceToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function

    Public Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function


    ''' <summary>
    ''' This is relevant for those object who are located within a plot band
    ''' The driveway, junction etc are associated with a band
    ''' to make sure that they line up. If this is set to be non zero then
    ''' then other data will align
    ''' It is provided here so that if nothing is set it is zero the other bands 
    ''' are unaffected
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
        Get

        End Get

        Set(ByVal Value As Double)

        End Set
    End Property

    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As System.Collections.Generic.List(Of clsMyObjectCollection), ByVal drawtitleblock As Boolean, ByVal cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
    End Sub
    ''' <summary>
    ''' Constant type tag written first by makeString and skipped by breakString.
    ''' </summary>
    Public ReadOnly Property FID() As String Implements torriRia.IMultiPlotting.FID
        Get
            FID = "sectionPlotMasking10"


        End Get

    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed
    End Function

    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        ' E.g. name "M1" gives "Masking M1"; with no name set the label is "Masking " with a
        ' trailing space.
        makeFormString = "Masking " & data.txtsMaskName

    End Function

    Public Sub maximumYatChainagePositions(ByVal position As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

    End Sub

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub

    Public Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As System.Collections.Generic.List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine


    End Sub

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
    End Sub

    Public Sub plotTopBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As System.Collections.Generic.List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand
    End Sub

    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
    End Sub
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection
    End Sub

    ''' <summary>
    ''' Leaves all four ByRef values as passed and returns False; the scaled version below does the
    ''' same.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals

    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function

    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub

    ''' <summary>
    ''' Adds nothing to localSettings, so a mask contributes no offset positions.
    ''' </summary>
    Public Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub


    Public Sub setUpData() Implements IMultiPlotting.setUpData
    End Sub

    Public Function surfaceUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function

    ''' <summary>
    ''' Reports no vertical text height for this item.
    ''' </summary>
    Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return 0
    End Function

    ''' <summary>
    ''' LastPosition represents the Y position in here. These coding lines etc in the profile need
    ''' to be plotted below the centre line to avoid the road label etc So the LastPosition value represents the
    ''' the Y position at which this can start.
    ''' For the geometric feature it is the same - however this routine for the geometric feature computes the bottom of the 
    ''' geometric features and passes it back via vertical geometry to all other features which are plotted in the
    ''' area below the vertical geometry.
    ''' 
    ''' </summary>
    ''' <param name="lastPosition"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        ' Returns the given Y position unchanged, taking no space for itself.
        Return lastPosition
      
    End Function

    ''' <summary>
    ''' Stores the objects later members rely on, notably basicSetting for setdefaultbandheight;
    ''' sectionlist is not kept.
    ''' </summary>
    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        Me.globalSettings = xsectGlobals
        Me.localSettings = xsectlocal
        basicSetting = formBasics

    End Sub
    ''' <summary>
    ''' Direct access to the top line Y; computeRowPositions overwrites it from the bottom line and
    ''' band height.
    ''' </summary>
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(ByVal Value As Double)
            topLineY = Value
        End Set
    End Property
    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(ByVal Value As Double)
            bottomLineY = Value
        End Set
    End Property

    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get

        Set(ByVal Value As Double)
            _bandHeight = Value
        End Set

    End Property


    ''' <summary>
    ''' Treats a band height under 0.002 as none; e.g. bottom 20 with height 5 gives top 25, and
    ''' with height 0.001 gives top 20.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub

    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettingsProfile = commonSettings

    End Sub
    ''' <summary>
    ''' Reads and writes the drawing ID held in data, the last value makeString writes.
    ''' </summary>
    Public Property drawingID() As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get

        Set(ByVal Value As Integer)
            data.txtIDrawingID = Value
        End Set

    End Property
    ''' <summary>
    '''SetDefaultBandHeight is used to set the position of a band in relation to the bottom
    '''ie the y below which no other information can be placed... sometimes bands may be plotted above or below a centre line
    '''in these cases the plotBottom/TopLineY is used to set the start of such bands.
    '''The height is defined as the element Height from above or below this line.
    '''
    '''
    '''DefaultBandHeight ie y above which no information of this kind can be placed... sometimes bands may be plotted above more central lines.  
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight


        ' The bandHeight argument is not applied: the stored height becomes 0 only when
        ' chkOmitBands is "1" and is otherwise kept. basicSetting must already be set by
        ' passInSectionClasses.
        If basicSetting.data.chkOmitBands = "1" Then
            _bandHeight = 0
        Else

        End If

    End Sub
    '
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth

        ' The width is always reset to 0 here; HeadingTextWidthValue returns it until it is set
        ' again.
        headingWidth = 0.0#

    End Sub
    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(ByVal Value As Double)
            headingWidth = Value
        End Set
    End Property

    Public Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get

        Set(ByVal Value As Boolean)
            _firstPlotted = Value
        End Set

    End Property
    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get

        Set(ByVal Value As Boolean)
            _lastPlotted = Value
        End Set

    End Property

    Public ReadOnly Property plottedInBands() As Boolean Implements torriRia.IMultiPlotting.plottedInBands
        Get
            Return False
        End Get
    End Property


    Public Property CurrentUsage() As String Implements torriRia.IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(ByVal Value As String)
            _CurrentUsage = Value
        End Set
    End Property

    Public Function returnLayers() As List(Of String) Implements torriRia.IMultiPlotting.returnLayers

    End Function
    ''' <summary>
    ''' The edit time is kept as whatever string the caller gives; makeString does not write it.
    ''' </summary>
    Public Property dateTimeofEdit() As String Implements torriRia.IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(ByVal Value As String)
            _editDateTime = Value
        End Set
    End Property
    ''' <summary>
    ''' Leaves miny as passed and returns False.
    ''' </summary>
    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements torriRia.IMultiPlotting.returnDatum

    End Function

    Dim _bandLocation As Integer
    Public Property bandLocation() As Integer Implements torriRia.IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(ByVal value As Integer)
            _bandLocation = value
        End Set
    End Property

    ''' <summary>
    ''' Adds nothing to thelist and returns 0.
    ''' </summary>
    Public Function addXsectData(ByVal thelist As System.Collections.Generic.List(Of torriRia.IXsectCollect)) As Integer Implements torriRia.IMultiPlotting.addXsectData

    End Function

    Public Function imultiFunction11() As Integer Implements torriRia.IMultiPlotting.imultiFunction11
        'override this if you want to link an g graphic on the drawing to the class see 

    End Function

    Public Function imultiFunction12() As Integer Implements torriRia.IMultiPlotting.imultiFunction12

    End Function

    Public Function imultiFunction13() As Integer Implements torriRia.IMultiPlotting.imultiFunction13
    End Function

    Public Function imultiFunction14() As Integer Implements torriRia.IMultiPlotting.imultiFunction14

    End Function

    Public Function imultiFunction15() As Integer Implements torriRia.IMultiPlotting.imultiFunction15

    End Function

    Public Function imultiFunction16() As Integer Implements torriRia.IMultiPlotting.imultiFunction16

    End Function

    Public Function imultiFunction17() As Integer Implements torriRia.IMultiPlotting.imultiFunction17

    End Function

    Public Function imultiFunction18() As Integer Implements torriRia.IMultiPlotting.imultiFunction18

    End Function

    Public Function imultiFunction19() As Integer Implements torriRia.IMultiPlotting.imultiFunction19

    End Function

    Private _drawDownTopLeaders As Boolean
    Public Property drawTopDownLeaders() As Boolean Implements torriRia.IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(ByVal value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property
    ''' <summary>
    ''' Returns 0 even when data.chkActive is "1".
    ''' </summary>
    Public Function isActive() As Integer Implements torriRia.IMultiPlotting.isActive

    End Function
    Public Function imultiFunction3() As Integer Implements torriRia.IMultiPlotting.imultiFunction3

    End Function

    Public Function imultiFunction4() As Integer Implements torriRia.IMultiPlotting.imultiFunction4
    End Function

    Public Function imultiFunction5() As Integer Implements torriRia.IMultiPlotting.imultiFunction5

    End Function

    Public Function imultiFunction6() As Integer Implements torriRia.IMultiPlotting.imultiFunction6

    End Function

    Public Function imultiFunction7() As Integer Implements torriRia.IMultiPlotting.imultiFunction7

    End Function

    Public Function imultiFunction8() As Integer Implements torriRia.IMultiPlotting.imultiFunction8

    End Function

    Public Function imultiFunction9() As Integer Implements torriRia.IMultiPlotting.imultiFunction9

    End Function

    ''' <summary>
    ''' Copies nothing from dataEntryObject or parent.
    ''' </summary>
    Public Sub setUpClone(ByVal dataEntryObject As torriRia.IMultiPlotting, ByVal parent As clsObjPlotItems1) Implements torriRia.IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(ByVal globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists


    End Sub

    ''' <summary>
    ''' Returns Nothing.
    ''' </summary>
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function


End Class

' Holds the settings of an offsets item for a cross-section plot and turns them into the plot's
' list of offset positions. The data class keeps a chainage range, a drawing ID, text check box
' flags, a list of numeric offsets and a list of code names; clsfrmXsectplotOffsets14 exposes it
' through IMultiPlotting, saving it with makeString and restoring it with breakString. When codes
' are active, returnOffsets looks their positions up through the section stored by
' passInSectionClasses, so that call must come first. Most other interface members are empty or
' only store and return a value.
Option Compare Text
Option Explicit On

'Change form code to write out and read in data
'
Public Class clsfrmXsectplotOffsets14Data
    ''' <summary>
    ''' Check box fields are kept as text; returnOffsets tests chkOffsetsActive and chkCodesactive
    ''' against "1", so any other value, Nothing included, switches that source of positions off.
    ''' </summary>
    Public txtDStartChainage As Double
    Public txtDEndChainage As Double
    Public chkIgnoreOffsets As String
    Public txtIDrawingID As Integer
    Public chkOffsetsActive As String
    Public chkCodesactive As String
    ''' <summary>
    ''' Created with the object, as codes is in the constructor, so both lists exist before anything
    ''' is written; breakoffsets and breakcodes replace the list objects rather than clearing them.
    ''' </summary>
    Public offsets As New List(Of Double)
    Public codes As List(Of String)

    Public Sub New()
  
        codes = New List(Of String)
    End Sub
    ''' <summary>
    ''' Writes every offset in invariant culture followed by "|", so {-3.5, 0, 2} gives "-3.5|0|2|"
    ''' and an empty list gives an empty string; the trailing "|" leaves an empty last piece that
    ''' breakoffsets skips.
    ''' </summary>
    Public Function offsetstring() As String
        Dim outp As String = ""
        Dim a As Double
        For Each a In offsets
            outp = outp & a.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        Next
        Return outp
    End Function
    ''' <summary>
    ''' Same layout as offsetstring, e.g. {"CL", "EP"} gives "CL|EP|"; a code that itself contains
    ''' "|" comes back from breakcodes as two codes.
    ''' </summary>
    Public Function codestring() As String
        Dim outp As String = ""
        Dim a As String
        For Each a In codes
            outp = outp & a.ToString & "|"
        Next
        Return outp
    End Function

    ''' <summary>
    ''' Replaces the offsets with one value per non-blank "|" piece; Val reads "." as the decimal
    ''' point, matching the invariant text offsetstring writes, and a piece with no leading number
    ''' becomes 0 rather than being dropped.
    ''' </summary>
    Public Function breakoffsets(ByVal param As String)
        Dim aryIn() As String = Split(param, "|")
        offsets = New List(Of Double)
        For Each pp In aryIn
            If Trim(pp) <> "" Then
                offsets.Add(Val(pp))
            End If
        Next
    End Function
    ''' <summary>
    ''' Replaces the codes with each piece as written, untrimmed; only pieces that trim to empty are
    ''' dropped.
    ''' </summary>
    Public Function breakcodes(ByVal param As String)
        Dim aryIn() As String = Split(param, "|")
        codes = New List(Of String)
        For Each pp In aryIn
            If Trim(pp) <> "" Then
                codes.Add(pp)
            End If
        Next
    End Function
End Class
Public Class clsfrmXsectplotOffsets14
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

    Public data As clsfrmXsectplotOffsets14Data
    Private _CurrentUsage As String

    Private hasData As Boolean
    ''' <summary>
    ''' Separator between fields of the header part only; the header, offsets and codes parts are
    ''' separated by the literal text "\G#@" in both makeString and breakString.
    ''' </summary>
    Private csep As String = "|"
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems

    Public leftTextStyle As clsPlotDrawAllItems
    Public profileChainageOffset As Double 'a section may have a calculated chainage at corners or whatver

    Private _justAdded As Boolean


    Private _editDateTime As String

    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
       
    End Sub


    ''' <summary>
    ''' Reads the layout makeString writes: the text is split on the literal "\G#@" into header,
    ''' offsets and codes parts, then the header is split on "|" with index 0, the FID, skipped.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString

        Dim aryIn() As String = Split(param, "\G#@")
        Dim aryIn2 As String() = Split(aryIn(0), csep)

        ' From here any failing statement is skipped, so a short header leaves later fields at
        ' their previous values; e.g. "sectionPlotOffsets14|5|80" sets the two chainages and keeps
        ' the rest.
        On Error Resume Next
        data.txtDStartChainage = Val(aryIn2(1))
        data.txtDEndChainage = Val(aryIn2(2))
        data.chkIgnoreOffsets = aryIn2(3)
        data.txtIDrawingID = CInt(Val(aryIn2(4)))
        ' These two flags are trimmed, so a stray space does not stop returnOffsets from seeing
        ' "1"; chkIgnoreOffsets is kept as read.
        data.chkOffsetsActive = Trim(aryIn2(5))
        data.chkCodesactive = Trim(aryIn2(6))

        'Specific
        On Error Resume Next
        ' If the text has no second or third "\G#@" part, indexing aryIn fails before the call,
        ' the statement is skipped and the current offsets or codes stay as they were.
        data.breakoffsets(aryIn(1))
        data.breakcodes(aryIn(2))
        ' Set even when some fields above were skipped.
        hasData = True

    End Sub

    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString

        ' A fixed label, independent of the stored data.
        makeFormString = "Offsets"

    End Function

    ''' <summary>
    ''' Header is FID, start, end, ignore flag, drawing ID, offsets flag and codes flag, each
    ''' followed by "|", then "\G#@" plus offsetstring and "\G#@" plus codestring; e.g. start 100
    ''' and end 250.5 begin the line "sectionPlotOffsets14|100|250.5|". The "|" before the first
    ''' "\G#@" gives breakString an empty eighth header piece that it ignores.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim output As String
        output = FID & csep

        ' The format keeps at most three decimals, so 12.34567 is written as 12.346 and
        ' breakString reads back that rounded value.
        output &= Trim$(data.txtDStartChainage.ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & csep
        output &= Trim$(data.txtDEndChainage.ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & csep
        output &= data.chkIgnoreOffsets & csep
        ' Str$ puts a leading space before a non-negative number, which Trim$ removes; e.g. 2
        ' becomes " 2" and then "2".
        output &= Trim$(Str$(data.txtIDrawingID)) & csep
        output &= Trim$(Str$(data.chkOffsetsActive)) & csep
        output &= Trim$(Str$(data.chkCodesactive)) & csep
        output &= "\G#@" & data.offsetstring
        output &= "\G#@" & data.codestring
        makeString = output
    End Function


    ''' <summary>
    ''' startChainage and endChainage expose the stored range read-only; it is changed through data
    ''' or breakString.
    ''' </summary>
    Public ReadOnly Property startChainage() As Double
        Get
            Return data.txtDStartChainage

        End Get

    End Property
    Public ReadOnly Property endChainage() As Double
        Get

            Return data.txtDEndChainage
        End Get

    End Property


    ''' <summary>
    ''' Constant type tag written as the first field by makeString; breakString does not read it
    ''' back.
    ''' </summary>
    Public ReadOnly Property FID() As String Implements torriRia.IMultiPlotting.FID
        Get
            FID = "sectionPlotOffsets14"
        End Get

    End Property

    Public Sub showRangeInDrawing()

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

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed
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
    ''' Appends to the localSettings argument, which hides the field of the same name: one position
    ''' per stored offset when chkOffsetsActive is "1", then one per found code when chkCodesactive
    ''' is "1". Each position is built with the drawing ID, takes the offset as actualChainage and
    ''' gets priority 0 in both branches. Nothing is cleared or deduplicated, so offsets {-5, 5}
    ''' plus a code found at 5 add three entries, and a second call adds them all again.
    ''' </summary>
    Public Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets


        'needs to pass a chainage 0, chainage to 
        Dim chlag As clsfrmprofilePlotChainagePosition

        If data.chkOffsetsActive = "1" Then
            For Each offs As Double In data.offsets
                chlag = New clsfrmprofilePlotChainagePosition(data.txtIDrawingID)
                chlag.actualChainage = offs
                If Math.Abs(chlag.actualChainage) < 0.001 Then
                    chlag.priority = 0
                Else
                    chlag.priority = 0
                End If
                localSettings.offsetListPlot.Add(chlag)
            Next
        End If

        If data.chkCodesactive = "1" Then

            ' Only codes for which section.design.findCODE returns True add an entry, placed at
            ' the offset variable after that call; section must have been set through
            ' passInSectionClasses before this loop runs.
            For Each pp As String In data.codes
                Dim offset As Double, code As Double
                If section.design.findCODE(pp, offset, code) Then
                    chlag = New clsfrmprofilePlotChainagePosition(data.txtIDrawingID)
                    chlag.actualChainage = offset
                    If Math.Abs(chlag.actualChainage) < 0.001 Then
                        chlag.priority = 0
                    Else
                        chlag.priority = 0
                    End If
                    localSettings.offsetListPlot.Add(chlag)
                End If
            Next
        End If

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
    ''' to be plotted below the centre line to avoid the road label etc So the LastPosition value represents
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
    ''' Stores the objects later members rely on: section for code lookups in returnOffsets and
    ''' basicSetting for setdefaultbandheight; sectionlist is not kept.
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
    ''' Derives the top line from the bottom line, treating a band height under 0.002 as none; e.g.
    ''' bottom 50 with height 10 gives top 60, and with height 0.001 gives top 50.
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
    ''' Reads and writes the drawing ID held in data, the same value makeString writes and
    ''' returnOffsets gives each position it creates.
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
    ''' The bandHeight argument is not applied: the stored height becomes 0 when the basic settings
    ''' have chkOmitBands "1" and is otherwise left as it was. basicSetting must already be set by
    ''' passInSectionClasses.
    ''' </summary>
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        If basicSetting.data.chkOmitBands = "1" Then
            _bandHeight = 0
        Else

        End If

    End Sub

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
    ''' Creates the data object that breakString, makeString, drawingID and returnOffsets all read,
    ''' so they can be used right after construction.
    ''' </summary>
    Public Sub New()
        data = New clsfrmXsectplotOffsets14Data
    End Sub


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
    ''' Returns 0 whatever the data flags hold.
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

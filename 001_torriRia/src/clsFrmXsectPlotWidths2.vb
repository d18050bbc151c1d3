' Stores the settings for a cross-section widths plot item and implements IMultiPlotting so a host
' can treat it like the other plot items. The settings live in the data object created in New.
' makeString writes them as one pipe-separated record, and breakString reads that record back
' field by field. setUpAlignments then turns the stored alignment names into alignment numbers
' through myalign. passInSectionClasses and setCommonSettings hand in shared settings objects, and
' computeRowPositions derives the top row from the bottom row and band height. Option Compare Text
' makes every string comparison in this file case-insensitive, including the "1" tests on check
' box and omit-bands values.
Option Compare Text
Imports System.Windows.Forms
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Class clsFrmXsectPlotWidths2
    Implements IMultiPlotting

    ''' <summary>
    ''' Width reserved for heading text. computeHeadingTextWidth sets it to 0, and
    ''' HeadingTextWidthValue reads or overrides it.
    ''' </summary>
    Dim headingWidth As Double

    Dim basicSettingsProfile As clsFrmProfilePlotCommonData

    ''' <summary>
    ''' Band height read by computeRowPositions. setdefaultbandheight forces it to 0 when bands are
    ''' omitted.
    ''' </summary>
    Private _bandHeight As Double  'immaterial height
    Private _datumLevel As Double

    ''' <summary>
    ''' Backing value for RowPositionBottom. The caller must set it before computeRowPositions,
    ''' because topLineY is measured from it.
    ''' </summary>
    Dim bottomLineY As Double
    ''' <summary>
    ''' Backing value for RowPositionTop. It is either set directly or derived in
    ''' computeRowPositions.
    ''' </summary>
    Dim topLineY As Double
    Dim datum As Double

    Public plotobjects As clsMyObjectCollection

    Dim headingCLearance As Double

    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean

    'standard variables here
    Public section As clsSection2
    ''' <summary>
    ''' Set only by passInSectionClasses. setdefaultbandheight dereferences it, so
    ''' passInSectionClasses must run first or that call fails on Nothing.
    ''' </summary>
    Public basicSetting As clsfrmProfBasics
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2
    ''' <summary>
    ''' Holds every persisted setting. New assigns it, so makeString, breakString and drawingID can
    ''' be used straight after construction.
    ''' </summary>
    Public data As clsFrmXsectPlotWidths2Data


    ''' <summary>
    ''' Produces the same first thirteen fields as makeString, FID plus four groups of option,
    ''' alignment and offset, and stops there. The drawing ID and the four minimum values are left
    ''' out. If breakString reads this shorter record, the missing indexes raise errors that On
    ''' Error Resume Next skips, so those five properties keep whatever values they already had.
    ''' </summary>
    Public Function makeStringNoID() As String
        Dim outString As String
        'string must be clear and seperated with line breaks |
        'get the base class string first
        outString = Me.FID & "|"

        ' Str puts a leading space before non-negative numbers and always uses a period as the
        ' decimal separator. Trim strips that space, so 2 is written as "2".
        outString = outString & Trim(Str(data.optLeftLine)) & "|"
        outString = outString & data.cboLeftALignment & "|"
        ' Val parses the offset text and gives 0 for text that is not numeric. The format keeps
        ' exactly three decimals, and because "#" adds no leading zero, 2.5 becomes "2.500" and
        ' 0.5 becomes ".500".
        outString = outString & Trim(VB6.Format(Val(CStr(data.txtDLeftBatterOffset)), "########.000")) & "|"

        outString = outString & Trim(Str(data.optRightLine)) & "|"
        outString = outString & data.cboRightAlignment & "|"
        outString = outString & Trim(VB6.Format(Val(CStr(data.txtDRightBatterOffset)), "########.000")) & "|"

        outString = outString & Trim(Str(data.optLeftText)) & "|"
        outString = outString & data.cboTextLeftAlignment & "|"
        outString = outString & Trim(VB6.Format(Val(CStr(data.txtDLeftTextBatterOffset)), "########.000")) & "|"

        outString = outString & Trim(Str(data.optRightText)) & "|"
        outString = outString & data.cboTextRightALignment & "|"
        outString = outString & Trim(VB6.Format(Val(CStr(data.txtDRightTextBatterOffset)), "########.000")) & "|"

        Return outString
    End Function

    ''' <summary>
    ''' Record layout after Split: index 0 is the FID; indexes 1 to 3 are the left line option,
    ''' alignment and offset; 4 to 6 the right line; 7 to 9 the left text; 10 to 12 the right text;
    ''' 13 the drawing ID; 14 to 17 the four minimum values. The trailing "|" adds an empty element
    ''' at index 18.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString

        Dim outString As String
        'string must be clear and seperated with line breaks |
        'get the base class string first
        outString = Me.FID & "|"

        outString = outString & Trim(Str(data.optLeftLine)) & "|"
        outString = outString & data.cboLeftALignment & "|"
        outString = outString & Trim(VB6.Format(Val(CStr(data.txtDLeftBatterOffset)), "########.000")) & "|"

        outString = outString & Trim(Str(data.optRightLine)) & "|"
        outString = outString & data.cboRightAlignment & "|"
        outString = outString & Trim(VB6.Format(Val(CStr(data.txtDRightBatterOffset)), "########.000")) & "|"

        outString = outString & Trim(Str(data.optLeftText)) & "|"
        outString = outString & data.cboTextLeftAlignment & "|"
        outString = outString & Trim(VB6.Format(Val(CStr(data.txtDLeftTextBatterOffset)), "########.000")) & "|"

        outString = outString & Trim(Str(data.optRightText)) & "|"
        outString = outString & data.cboTextRightALignment & "|"
        outString = outString & Trim(VB6.Format(Val(CStr(data.txtDRightTextBatterOffset)), "########.000")) & "|"

        ' The drawing ID is written with default conversion. It is the same value the drawingID
        ' property reads and writes.
        outString = outString & data.txtIDrawingID & "|"

        ' "G17" keeps up to 17 significant digits, so a Double can be rebuilt exactly, unlike the
        ' three-decimal offsets. It formats with the current culture, while the Str calls above
        ' always use a period.
        outString = outString & data.txtdminleftlines.ToString("G17") & "|"
        outString = outString & data.txtdMinRightLines.ToString("G17") & "|"
        outString = outString & data.txtdminlefttext.ToString("G17") & "|"
        outString = outString & data.txtdminrighttext.ToString("G17") & "|"

        Return outString
    End Function

    ''' <summary>
    ''' Reads the layout written by makeString. Element 0, the FID, is not read here, so the caller
    ''' must have already matched the record to this item.
    ''' </summary>
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        Dim params() As String
        params = Split(param, "|")

        ' Any missing index or failed conversion is skipped, and the property assigned on that
        ' line keeps its previous value. A short or damaged record therefore gives a partial
        ' update with no error.
        On Error Resume Next

        'field one FID
        'field two base fields


        data.optLeftLine = myUVal(params(1))
        ' Spaces around alignment names are dropped, so a name stored with padding is looked up
        ' later without it.
        data.cboLeftALignment = Trim(params(2))
        data.txtDLeftBatterOffset = myUVal(params(3))

        data.optRightLine = myUVal(params(4))
        data.cboRightAlignment = Trim(params(5))
        data.txtDRightBatterOffset = myUVal(params(6))

        data.optLeftText = myUVal(params(7))
        data.cboTextLeftAlignment = Trim(params(8))
        data.txtDLeftTextBatterOffset = myUVal(params(9))

        data.optRightText = myUVal(params(10))
        data.cboTextRightALignment = Trim(params(11))
        data.txtDRightTextBatterOffset = myUVal(params(12))

        data.txtIDrawingID = myUVal(params(13))

        data.txtdminleftlines = myUVal(params(14))
        data.txtdMinRightLines = myUVal(params(15))
        data.txtdminlefttext = myUVal(params(16))
        data.txtdminrighttext = myUVal(params(17))

    End Sub

    ''' <summary>
    ''' Uses the "1"/"0" convention that setCheckBoxByRef reads back and that the chkOmitBands test
    ''' compares against.
    ''' </summary>
    Public Function readCheckBox(ByRef chkBox As CheckBox) As String

        If chkBox.Checked = True Then

            Return "1"
        Else
            Return "0"
        End If
    End Function

    ''' <summary>
    ''' Only "1" checks the box. Any other value, including an empty string or Nothing, clears it.
    ''' </summary>
    Public Sub setCheckBoxByRef(chkBox As CheckBox, ByRef value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Only option 2 triggers a lookup of the stored alignment name. Options 1 and 3, and any other
    ''' value, leave the alignment numbers as they were. Call this after breakString so the names
    ''' are present.
    ''' </summary>
    Public Sub setUpAlignments()
        Select Case data.optLeftLine
            Case 1
            Case 2
                data.leftAlignmentNo = myalign.findAlignment(data.cboLeftALignment)

            Case 3
                'section not yet converted

        End Select
        Select Case data.optRightLine
            Case 1
            Case 2
                data.rightALignmentNo = myalign.findAlignment(data.cboRightAlignment)
            Case 3
                'section not yet converted

        End Select
        Select Case data.optLeftText
            Case 1
            Case 2
                data.leftTEXTAlignmentNo = myalign.findAlignment(data.cboTextLeftAlignment)
            Case 3
                'section not yet converted

        End Select
        Select Case data.optRightText
            Case 1
            Case 2
                data.rightTEXTALignmentNo = myalign.findAlignment(data.cboTextRightALignment)
            Case 3
                'section not yet converted

        End Select
    End Sub

    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function
    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function
    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function

    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function

    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum

        Get

        End Get
        Set(value As Double)

        End Set
    End Property
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

    End Sub
    ''' <summary>
    ''' makeString and makeStringNoID both start their record with this constant.
    ''' </summary>
    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID 'identfies the object on form loading (IMportant!)
        Get
            Return "sectionPlotWidths2"

        End Get
    End Property


    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS


    End Sub

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function

    ''' <summary>
    ''' Text shown for this item on the form.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Return "Section Widths"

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
    ''' Returns its input unchanged, so this item adds no length to that position sequence.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition
    End Function


    ''' <summary>
    ''' Keeps references to the passed settings objects. The sectionlist argument is not stored.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses

        Me.section = section

        globalSettings = xsectGlobals
        localSettings = xsectlocal
        basicSetting = formBasics

    End Sub

    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(value As Double)
            topLineY = value
        End Set
    End Property

    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(value As Double)
            bottomLineY = value

        End Set
    End Property

    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property

    ''' <summary>
    ''' The 0.002 threshold treats very small heights as zero. For example, with bottom 10, a band
    ''' height of 0.001 gives top 10, while a band height of 5 gives top 15.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        'if bandHeight <0.002
        'topLine = bottomLine
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If

    End Sub

    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettingsProfile = commonSettings

    End Sub

    ''' <summary>
    ''' Reads and writes the same value that makeString emits at index 13 and breakString restores.
    ''' </summary>
    Public Property drawingID() As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property

    ''' <summary>
    ''' Only the omit-bands setting is acted on. When chkOmitBands is "1" the height becomes 0, so
    ''' computeRowPositions then sets top equal to bottom. Otherwise the current height stays as it
    ''' is.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        If basicSetting.data.chkOmitBands = "1" Then
            _bandHeight = 0
        Else
        End If

    End Sub

    ''' <summary>
    ''' Setting 0 means this item asks for no heading column width.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        'NA for XS class
        headingWidth = 0
    End Sub

    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(value As Double)
            headingWidth = value
        End Set
    End Property

    Public Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(value As Boolean)
            _firstPlotted = value
        End Set
    End Property
    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(value As Boolean)
            _lastPlotted = value
        End Set
    End Property
    ''' <summary>
    ''' Returns False regardless of settings.
    ''' </summary>
    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get
            Return False 'not applicable
        End Get
    End Property


    Public Sub New()
        data = New clsFrmXsectPlotWidths2Data 'my new data structure
    End Sub

    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage

    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function
    Private oldsettings

    Public lastupdate As clsDateString

    Private _editDateTime As String
    ''' <summary>
    ''' Stores the edit time as the text given, with no parsing or validation.
    ''' </summary>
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

    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function
    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

    End Function
    Private _bandLocation As Integer
    Public Property bandLocation() As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Integer)
            _bandLocation = value
        End Set
    End Property

    Private _drawDownTopLeaders As Boolean
    Public Property drawTopDownLeaders() As Boolean Implements IMultiPlotting.drawTopDownLeaders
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

    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub


    Public Sub createPlotLists(Globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function

End Class

' Holds the settings for one cross-section plot item, turns them into a delimited string and back,
' and draws a vertical marker line with stacked text and an optional symbol at each offset in
' plottedOffset. The caller wires the item up with passInSectionClasses, fills plottedOffset, then
' calls plotHeadingsAndHorFrameSection, which sends each offset through plotoffset; every line,
' text and symbol produced lands in the shared plotobjects collection. drawTheDataNow then sets
' that collection's page translation and extended data and appends it to the caller's list.
' makeString and breakString must keep the same field order, because the string is parsed purely
' by position. Plot looks up a ground height on the main or alternate surface from the array given
' to passInSurface.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System
Imports System.Collections.Generic
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Bricscad.Windows
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' With Option Compare Text in force, every = test on strings in this class ignores case, so the
''' "1" flags, surface names and Select Case keys match whatever their case; Option Strict Off lets
''' Val results and strings flow into the typed fields of data by implicit conversion.
''' </summary>
Public Class clsXsectPlotBdyByLay7
    Implements IMultiPlotting

    ''' <summary>
    ''' Backing store for HeadingTextWidthValue; within this class it is read and written only
    ''' through that property.
    ''' </summary>
    Dim headingWidth As Double

    ''' <summary>
    ''' Profile-plot common settings received through setCommonSettings.
    ''' </summary>
    Dim basicSettingsProfile As clsFrmProfilePlotCommonData

    ''' <summary>
    ''' Backing store for bandHeight; setdefaultbandheight forces it to 0 when bands are omitted,
    ''' and computeRowPositions uses it to place topLineY above bottomLineY.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double

    ''' <summary>
    ''' Row positions exposed as RowPositionBottom and RowPositionTop; topLineY is derived from
    ''' bottomLineY by computeRowPositions, so set the bottom first.
    ''' </summary>
    Dim bottomLineY As Double
    Dim topLineY As Double
    Dim datum As Double
    ''' <summary>
    ''' Shared output collection: plotoffset adds every line, text and symbol to it, and
    ''' drawTheDataNow hands this same object (not a copy) to the caller's list. Created in the
    ''' constructor with updateLines and updateText switched on.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Dim headingCLearance As Double

    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean
    'from Xsect/..

    Public section As clsSection2
    Public basicSetting As clsfrmProfBasics
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2

    ''' <summary>
    ''' Surface section array; the constructor sizes it to a single element (UBound 0) and
    ''' passInSurface replaces it, and Plot chooses its surface fallback order from its upper bound.
    ''' </summary>
    Private xsect() As sectionTYPEQZ
    Public chainagelistOffsets As clschoffsetbearetc1
    Public dsUnitOffsets As Dictionary(Of String, Object)
    Public chainagelistCodes5 As clschoffsetbearetc1
    Public dsUnitCodes5 As Dictionary(Of String, Object)
    Public chainagelistObjects7 As clschoffsetbearetc1
    Public dsUnitObjects7 As Dictionary(Of String, Object)
    Public sset As SelectionSet
    Public chSettings As String
    ''' <summary>
    ''' Offsets to mark on the section: each item's offset field is the horizontal position and its
    ''' oldx field carries the level printed and plotted. Left as Nothing, nothing is drawn.
    ''' </summary>
    Public plottedOffset As List(Of clschoffsetbearetc0)
    Public oldlayer As String
    Public oldcboSelectLayer As String
    ''' <summary>
    ''' Starts at -1.0E+30 in the constructor and is overwritten with txtDMaximumOffset by
    ''' storeOldSettings.
    ''' </summary>
    Public oldOffset As Double
    Public oldSpecifiedOffsets As String
    Public oldSpecifiedCodes As String
    Public oldsurfaces As String
    ''' <summary>
    ''' All user settings for this item; created in the constructor, so it exists before makeString,
    ''' breakString or any drawing member runs.
    ''' </summary>
    Public data As clsXsectPlotBdyByLay7Data
    Dim _CurrentUsage As String
    ''' <summary>
    ''' Encodes a check box as "1" or "0", the same encoding the data flags use and that SetCheckBox
    ''' reads back.
    ''' </summary>
    Public Function readCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox) As String
        If chkBox.Checked Then readCheckBox = "1" Else readCheckBox = "0"
    End Function

    ''' <summary>
    ''' Builds three drawing styles from the current settings: two text styles sharing height,
    ''' offset, band height, layer and font, and a line-only style with zero sizes and empty layer
    ''' and font. It reads basicSetting.data, so passInSectionClasses must run first, and it
    ''' captures bandHeight at call time, so set the band height before calling.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDHeight, basicSetting.data.txtDTextAboveBelowOffset, 1, 1, bandHeight,
                             data.cboTextLayer, data.cboTextFont, data.cboTextLayer)
        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer)

        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDHeight, basicSetting.data.txtDTextAboveBelowOffset, 1, 1, bandHeight,
                            data.cboTextLayer, data.cboTextFont)

    End Sub
    ''' <summary>
    ''' Inverse of readCheckBox: only "1" ticks the box; "0", an empty string or any other value
    ''' clears it.
    ''' </summary>
    Public Sub SetCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox, ByRef value As String)
        If value = "1" Then chkBox.Checked = True Else chkBox.Checked = False
    End Sub
    'from Xsect/

    Sub passInSurface(ByRef tXsect() As sectionTYPEQZ)
        ' Keeps its own array from VB6.CopyArray, so Plot's upper-bound test sees the array as it
        ' was passed in here.
        xsect = VB6.CopyArray(tXsect)
    End Sub


    ''' <summary>
    ''' Finds a surface level at the given chainage and offset, then draws a vertical line on paper
    ''' at xval between zlev plus txtDDistAbove and zlev minus txtDDistBelow and, when flagged,
    ''' composes label text. The surface order depends on xsect: with a single element, the main
    ''' surface is tried first and the alternate one is the fallback; with more elements, only the
    ''' alternate surface is consulted.
    ''' </summary>
    Sub Plot(ByRef chainage As Double, ByRef xScale As Double, ByRef yScale As Double,
             ByRef startx As Double, ByRef xOffset As Double, ByRef yPosition As Double, ByRef yDatum As Double,
             ByRef plotOffset As Double)
        Dim intval As Integer
        Dim lSurface As Double
        Dim i As Integer
        Dim xPlotTInt As Double
        Dim xPlot As Double
        Dim yPlot As Double

        Dim xval As Double
        Dim zlev As Double
        Dim tagging As New clsLineTag

        Dim offset As Double
        Dim alignmentName As String

        ' i is reused below as the surface index returned by findSurface.
        i = r.CurrentRoadNumber

        ' find current chainage in xsect
        Dim currentSurfaceOutput As sectionPOINTDATAQZ

        ' An upper bound of 0 means xsect still holds only the one element the constructor made,
        ' or a one-element array was passed in.
        If UBound(xsect) = 0 Then
            If intval = 0 Then Exit Sub
            ' If the surface is undefined, then return
            myalign.pointLocation(intval, chainage, plotOffset, xPlotTInt, xPlot, yPlot)

            ' get height here 
            i = zdat.mysurface.findSurface(data.cboMainSurface)
            ' A surface index of 0 is treated as not found; the empty branch then drops through to
            ' the alternate surface search.
            If i = 0 Then
            Else
                ' Resume Next turns a failing getHeight into a zero Err.Number check: success
                ' jumps straight past the alternate lookup, failure clears the error and moves on
                ' to the alternate surface.
                On Error Resume Next
                lSurface = zdat.mysurface.getHeight(i, xPlotTInt, xPlot)
                If Err.Number = 0 Then GoTo finishedtldh1000
                Err.Clear() ' reset the error number to zero before going on
                On Error GoTo 0
            End If

            ' Fallback: if the alternate surface is not found, or reading its height raises an
            ' error, the sub exits and nothing is drawn.
            i = zdat.mysurface.findSurface(data.cboAlternateSurface)
            If (i = 0) Then Exit Sub

            On Error Resume Next
            lSurface = zdat.mysurface.getHeight(i, xPlotTInt, xPlot)
            If Err.Number <> 0 Then Exit Sub
        Else
            If intval = 0 Then Exit Sub
            ' If the surface is undefined, then return
            myalign.pointLocation(intval, chainage, plotOffset, xPlotTInt, xPlot, yPlot)
            ' In this branch the main surface is skipped and only the alternate surface is read.
            i = zdat.mysurface.findSurface(data.cboAlternateSurface)
            If (i = 0) Then Exit Sub

            On Error Resume Next
            lSurface = zdat.mysurface.getHeight(i, xPlotTInt, xPlot)
            ' An error here does not exit: control reaches the label in either case, and the steps
            ' after it still run under On Error Resume Next.
            If Err.Number = 0 Then GoTo finishedtldh1000
        End If

finishedtldh1000:
        ' carry on here now
        Dim xPlotddi As Double
        Dim yPlotddi As Double


        ' Both line ends share the x value; worked example: zlev 10, txtDDistAbove 2,
        ' txtDDistBelow 1 gives a line from y 12 down to y 9.
        xPlotddi = xval
        yPlotddi = zlev + data.txtDDistAbove

        Dim xPlotadi As Double
        Dim yPlotadi As Double


        xPlotadi = xval
        yPlotadi = zlev - data.txtDDistBelow

        tagging.tagNumber = 0 'just tags the above line
        drawLinePaper(zdat.paperObj, xPlotddi, yPlotddi, xPlotadi, yPlotadi, 0, data.cboLineLayer, tagging)
        ' The label is composed only when the add-text flag is "1".
        If data.chkAddText = "1" Then

            ' Also add texts now

            ' ******************************************

            Dim textContents As String
            Dim decimals As Integer
            Dim textAngle As Double

            ' Left and bottom (-1) are the defaults when the setting matches none of the cases.
            ' This vertical encoding (-1, 0, 1) differs from the 0, 2, 3 codes plotoffset passes
            ' to VdToACText, so the two cannot be swapped.
            Dim halign As Integer = acAlignmentLeft
            Dim valign As Integer = -1


            Select Case UCase(data.cboTextHorizontal)
                Case Is = "LEFT" : halign = acAlignmentLeft
                Case Is = "MIDDLE" : halign = acAlignmentCenter
                Case Is = "RIGHT" : halign = acAlignmentRight
            End Select


            Select Case UCase(data.cboTextVertical)
                Case Is = "BOTTOM" : valign = -1
                Case Is = "MIDDLE" : valign = 0
                Case Is = "TOP" : valign = 1
            End Select

            ' Each part is appended after a Trim, so a blank txtText does not leave a leading
            ' space: with txtText empty and prefix "OS", the text becomes "OS" and then "OS"
            ' followed by a space and the formatted offset.
            textContents = Trim(data.txtText)

            If data.chkAddOffset = "1" Then
                On Error Resume Next
                decimals = Val(data.cboDecimalsOffset)
                ' Decimals are clamped to 1 to 3; Val of an empty or non-numeric setting gives 0,
                ' and 0 or anything above 3 becomes 3. Under Resume Next, a statement that raises
                ' is skipped and the text keeps what it had.
                If decimals < 1 Or decimals > 3 Then decimals = 3
                textContents = Trim(textContents) & " " & data.txtSOffsetPrefix
                textContents = Trim(textContents) & " " & Trim(myUtility.fPbFormat(plotOffset, 10, decimals))
            End If

            If data.chkAddLevel = "1" Then
                On Error Resume Next
                decimals = Val(data.cboDecimalsLevel)
                If decimals < 1 Or decimals > 3 Then decimals = 3
                textContents = Trim(textContents) & " " & data.txtSLevelPrefix
                textContents = Trim(textContents) & " " & Trim(myUtility.fPbFormat(lSurface, 10, decimals))
            End If

            ' A zero or negative text height is replaced with 3 in data itself, so later
            ' makeString calls save 3.
            If data.txtDHeight <= 0 Then data.txtDHeight = 3

            textAngle = fDegToRadians(data.txtDTextAngle)

        End If
        ' VB's And evaluates both sides; the symbol branch needs the flag "1" and a non-blank
        ' symbol name.
        If data.chkAttachSymbol = "1" And Trim(data.cboSymbolName) <> "" Then

            Dim scalexval As Double
            Dim scaleyval As Double
            Dim yplotsden As Double
            Dim xplotsden As Double
        End If

    End Sub

    Public Sub adjustOffsets(ByRef offsets() As Double)

    End Sub
    ''' <summary>
    ''' Sets the starting state: a one-element xsect so Plot's UBound test is 0 until passInSurface
    ''' runs, the old-offset marker, a fresh settings object, and the output collection with line
    ''' and text updating switched on.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        ReDim xsect(0)
        oldOffset = -1.0E+30

        data = New clsXsectPlotBdyByLay7Data
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True


    End Sub
    ''' <summary>
    ''' Runs the initialiser so data and plotobjects exist before any other member is called.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Layout: FID, then 45 settings in fixed order each followed by "|", then "\G#@" and five
    ''' sub-strings (codes, layers, alignments, offsets, stacking) each followed by "\G#@". Numbers
    ''' pass through Val and the "########.000" format, so 12.5 is stored as "12.500". Text settings
    ''' must not contain "|" or "\G#@", since breakString splits on them and every later field would
    ''' shift position.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        makeString = FID & "|"

        makeString = makeString & data.cboSelectLayer & "|"
        makeString = makeString & Trim(VB6.Format(Val(data.txtDMaximumOffset), "########.000")) & "|"
        makeString = makeString & Trim(Str(data.optPointRange)) & "|"
        makeString = makeString & data.cboMainSurface & "|"
        makeString = makeString & data.cboAlternateSurface & "|"
        makeString = makeString & Trim(VB6.Format(Val(data.txtDDistAbove), "########.000")) & "|"
        makeString = makeString & Trim(VB6.Format(Val(data.txtDDistBelow), "########.000")) & "|"
        makeString = makeString & data.cboLineLayer & "|"
        makeString = makeString & data.txtText & "|"
        makeString = makeString & Trim(VB6.Format(Val(data.txtDHeight), "########.000")) & "|"
        makeString = makeString & data.cboTextFont & "|"
        makeString = makeString & data.cboTextLayer & "|"
        makeString = makeString & Trim(VB6.Format(Val(data.txtDTextAngle), "########.000")) & "|"
        makeString = makeString & Trim(VB6.Format(Val(data.txtDXOffsetforText), "########.000")) & "|"
        makeString = makeString & Trim(VB6.Format(Val(data.txtDYOffsetForText), "########.000")) & "|"

        makeString = makeString & data.chkAttachSymbol & "|"
        makeString = makeString & data.cboSymbolName & "|"
        makeString = makeString & data.cboSymbolLayer & "|"
        makeString = makeString & Trim(VB6.Format(Val(data.txtDSymbolXOffset), "########.000")) & "|"
        makeString = makeString & Trim(VB6.Format(Val(data.txtDSymbolYOffset), "########.000")) & "|"

        makeString = makeString & data.chkAddText & "|"
        makeString = makeString & data.chkAddOffset & "|"
        makeString = makeString & data.chkAddLevel & "|"
        makeString = makeString & data.txtSOffsetPrefix & "|"
        makeString = makeString & data.txtSLevelPrefix & "|"
        makeString = makeString & data.cboDecimalsOffset & "|"
        makeString = makeString & data.cboDecimalsLevel & "|"
        makeString = makeString & data.cboTextVertical & "|"
        makeString = makeString & data.cboTextHorizontal & "|"
        makeString = makeString & data.txtIDrawingID & "|"
        makeString = makeString & data.txtsfillsuffix & "|"
        makeString = makeString & data.txtsfillprefix & "|"
        makeString = makeString & data.txtscutsuffix & "|"
        makeString = makeString & data.txtscutprefix & "|"
        makeString = makeString & data.txtdHeightDiffAdjustment & "|"
        makeString = makeString & data.cboFillSign & "|"
        makeString = makeString & data.cboCutSign & "|"
        makeString = makeString & data.cboHeightDiffSecond & "|"
        makeString = makeString & data.cboHtDiffFirst & "|"
        makeString = makeString & data.cboHDiffDecimals & "|"
        makeString = makeString & data.chkscalex & "|"
        makeString = makeString & data.chkscaley & "|"
        makeString = makeString & data.txtsdescription & "|"
        ' Start and end chainages use ToString rather than the three-decimal format, so they keep
        ' their full precision.
        makeString = makeString & data.txtdStartChain.ToString & "|"
        makeString = makeString & data.txtdEndChain.ToString & "|"

        ' in the base class for the stacking text item

        makeString = makeString & "\G#@"
        makeString = makeString & data.codestring & "\G#@"
        makeString = makeString & data.layerstring & "\G#@"
        makeString = makeString & data.alignstring & "\G#@"
        makeString = makeString & data.offsetstring & "\G#@"
        makeString = makeString & data.stackingstring & "\G#@"


    End Function
    ''' <summary>
    ''' Reads a string made by makeString back into data by position: the header is split on "|" and
    ''' index 1 to 45 map to the fields in makeString's order. Under On Error Resume Next, a string
    ''' with fewer fields raises on each missing index and that assignment is skipped, so the field
    ''' keeps its current value; the same applies to any missing sub-string.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim settings() As String
        Dim basicSettings() As String

        ' global settings
        settings = Split(param, "\G#@", , vbTextCompare)
        ' basicSettings(0) holds the FID and is not read back; a trailing "|" leaves an empty
        ' extra element after index 45.
        basicSettings = Split(settings(0), "|", , vbTextCompare)
        On Error Resume Next
        data.cboSelectLayer = Trim(basicSettings(1))
        ' Val reads the leading number and ignores the rest, so "12.500" gives 12.5 and an empty
        ' field gives 0.
        data.txtDMaximumOffset = Val(basicSettings(2))
        data.optPointRange = Val(basicSettings(3))
        data.cboMainSurface = Trim(basicSettings(4))
        data.cboAlternateSurface = Trim(basicSettings(5))
        data.txtDDistAbove = Val(basicSettings(6))
        data.txtDDistBelow = Val(basicSettings(7))
        data.cboLineLayer = Trim(basicSettings(8))
        data.txtText = Trim(basicSettings(9))
        data.txtDHeight = Val(basicSettings(10))
        data.cboTextFont = Trim((basicSettings(11)))
        data.cboTextLayer = Trim(basicSettings(12))
        data.txtDTextAngle = Val(basicSettings(13))
        data.txtDXOffsetforText = Val(basicSettings(14))
        data.txtDYOffsetForText = Val(basicSettings(15))
        data.chkAttachSymbol = Trim(basicSettings(16))
        data.cboSymbolName = Trim(basicSettings(17))
        data.cboSymbolLayer = Trim(basicSettings(18))
        data.txtDSymbolXOffset = Val(basicSettings(19))
        data.txtDSymbolYOffset = Val(basicSettings(20))
        data.chkAddText = Trim(basicSettings(21))
        data.chkAddOffset = Trim(basicSettings(22))
        data.chkAddLevel = Trim(basicSettings(23))
        data.txtSOffsetPrefix = Trim(basicSettings(24))
        data.txtSLevelPrefix = Trim(basicSettings(25))
        data.cboDecimalsOffset = Trim(basicSettings(26))
        data.cboDecimalsLevel = Trim(basicSettings(27))
        data.cboTextVertical = Trim(basicSettings(28))
        data.cboTextHorizontal = Trim(basicSettings(29))
        data.txtIDrawingID = Val(basicSettings(30))
        data.txtsfillsuffix = Trim(basicSettings(31))
        data.txtsfillprefix = Trim(basicSettings(32))
        data.txtscutsuffix = Trim(basicSettings(33))
        data.txtscutprefix = Trim(basicSettings(34))
        data.txtdHeightDiffAdjustment = Val(basicSettings(35))
        data.cboFillSign = Trim(basicSettings(36))
        data.cboCutSign = Trim(basicSettings(37))
        data.cboHeightDiffSecond = Trim(basicSettings(38))
        data.cboHtDiffFirst = Trim(basicSettings(39))
        data.cboHDiffDecimals = Trim(basicSettings(40))
        data.chkscalex = Trim(basicSettings(41))
        data.chkscaley = Trim(basicSettings(42))
        data.txtsdescription = Trim(basicSettings(43))
        data.txtdStartChain = Val(basicSettings(44))
        data.txtdEndChain = Val(basicSettings(45))


        ' The sub-string order here must match the order makeString writes them in.
        data.breakCodes(settings(1))
        data.breakLayers(settings(2))
        data.breakAlign(settings(3))
        data.breakOffsets(settings(4))
        data.breakStack(settings(5))

    End Sub
    Public Function addAlignmentToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function

    Public Function addLayerToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function

    ''' <summary>
    ''' Adds both surface names, trimmed and upper-cased, as key and value; upper-casing makes "eg"
    ''' and "EG" one key in the case-sensitive default Dictionary, and ContainsKey skips duplicates,
    ''' including when main and alternate are the same. A blank name is added as an empty key. The
    ''' result is never assigned, so the function returns False.
    ''' </summary>
    Public Function addSUrfaceToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList
        Dim value As String
        value = Trim(UCase(data.cboMainSurface))
        If Not list.ContainsKey(value) Then list.Add(value, value)

        value = Trim(UCase(data.cboAlternateSurface))
        If Not list.ContainsKey(value) Then list.Add(value, value)

    End Function


    Public Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function

    ''' <summary>
    ''' The getter has no body, so reads give 0, and the setter discards the value.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get

        End Get
        Set(ByVal value As Double)

        End Set
    End Property

    ''' <summary>
    ''' Places this item on the page: the translation is the sum of corner, page and caller offsets
    ''' plus the sheet's left edge, e.g. 10 + 200 + 5 + 20 gives an xTrans of 235. It tags the
    ''' collection with extended data built from drivewayID and the drawing id, then appends
    ''' plotobjects itself, so calling twice puts the same object in the list twice. localSettings
    ''' must already be set by passInSectionClasses.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Integer, xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, ByVal cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

        Dim par As clsFrmOriginAdjustments = cornerAdjustments

        plotobjects.xTrans = par.xCornerOffset + par.xPageOffset + xoffset + localSettings.sheetforxy.xleft  'the crap

        plotobjects.yTrans = par.yCornerOffset + par.yPageOffset + yoffset + localSettings.sheetforxy.yleft 'the crap

        ' Clears only the local reference; the caller's cornerAdjustments object is untouched.
        par = Nothing


        Dim xdata As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = xdata.makeString

        plotting.Add(plotobjects)

    End Sub

    ''' <summary>
    ''' Type tag written as the first field of makeString; breakString does not read it back.
    ''' </summary>
    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "sectionPlotBdyByLay7"
        End Get
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS ' dummy method
    End Sub
    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function

    ''' <summary>
    ''' Summary line of the form "Boundary by Layer" layer "Surfaces" main alternate description,
    ''' built from the current settings.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        makeFormString = "Boundary by Layer " & data.cboSelectLayer & " Surfaces " & data.cboMainSurface & " " & data.cboAlternateSurface & " " &
            data.txtsdescription
    End Function

    Public Sub maximumYatChainagePositions(ByVal position As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame


    End Sub
    ''' <summary>
    ''' Drives all the drawing in this class: each entry of plottedOffset goes through plotoffset,
    ''' which appends to plotobjects.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
        If plottedOffset Is Nothing Then Exit Sub

        For Each item In plottedOffset
            plotoffset(item)
        Next

    End Sub
    ''' <summary>
    ''' Draws one marker: offsets outside the drawn x range (with a 0.001 tolerance) are skipped;
    ''' the paper x comes from plotmm with the horizontal scale, and the paper y from the level, or
    ''' a fixed spot above the top line when no level is known. It then adds a vertical line,
    ''' stacked text lines when stacking items exist, and a symbol when one is attached. Needs
    ''' localSettings and globalSettings from passInSectionClasses.
    ''' </summary>
    Private Sub plotoffset(ByVal offset As clschoffsetbearetc0)
        Dim itempos As Double
        Dim currentLevel As Double
        Dim xplotddi As Double
        Dim yplotddi As Double
        Dim xplotadi As Double
        Dim yplotadi As Double

        Dim x0 As Double
        Dim y0 As Double
        Dim scalexval As Double
        Dim scaleyval As Double


        itempos = offset.offset
        ' The level comes from oldx on the offset item.
        currentLevel = offset.oldx
        If Not inBetweenWithTolerance(offset.offset, localSettings.xleftDrawLines.world,
                                      localSettings.xrightdrawlines.world, 0.001) Then Exit Sub
        xplotddi = plotmm(itempos, 0, 0, globalSettings.scalex)
        ' Levels at or below -1.0E+29 count as missing. Worked example: with a -1.0E+30 level and
        ' txtDDistBelow 4, the point sits at positionOfTopLine + 6 instead of being scaled from
        ' the datum.
        If currentLevel > -1.0E+29 Then
            yplotddi = plotmm(currentLevel,
                        localSettings.positionOfTopLine, localSettings.datumlevelWorld,
                        globalSettings.scaley)
        Else
            yplotddi = localSettings.positionOfTopLine + data.txtDDistBelow * 1.5
        End If

        xplotadi = xplotddi
        ' The line runs from txtDDistAbove above the point to txtDDistBelow below it; y 100, above
        ' 5 and below 3 give a line from 105 down to 97.
        yplotadi = yplotddi - data.txtDDistBelow
        Dim line As New clsAutocadLine(xplotddi, yplotddi + data.txtDDistAbove, xplotadi, yplotadi, data.cboLineLayer)

        plotobjects.linesADD(line)
        Dim drawHorizontal As Integer
        Dim drawVertical As Integer
        Dim stackingStrings() As String
        Dim decimals As Integer
        ' Slots 0 to 4 exist, so each stacking item's lineNo must be 0 to 4 or the assignment
        ' raises, with no error trap here; only slots 1 to 4 are drawn by the loop below.
        If data.stacking.Count > 0 Then
            ReDim stackingStrings(4)

            drawHorizontal = acAlignmentLeft
            drawVertical = 0

            Select Case UCase(data.cboTextHorizontal)
                Case Is = "LEFT" : drawHorizontal = acAlignmentLeft
                Case Is = "MIDDLE" : drawHorizontal = acAlignmentCenter
                Case Is = "RIGHT" : drawHorizontal = acAlignmentRight
            End Select


            ' These vertical codes (0 bottom, 2 middle, 3 top) are what VdToACText receives;
            ' unmatched settings keep 0.
            Select Case UCase(data.cboTextVertical)
                Case Is = "BOTTOM" : drawVertical = 0
                Case Is = "MIDDLE" : drawVertical = 2
                Case Is = "TOP" : drawVertical = 3
            End Select


            ' Items are appended in stacking order and share a slot when they share a lineNo, with
            ' no separator: Code "MH" then Offset with prefix "OS" on one line gives "MHOS"
            ' followed by the formatted offset.
            For Each text1 In data.stacking
                Select Case text1.itemName
                    Case Is = "Offset"
                        decimals = Val(data.cboDecimalsOffset)
                        If decimals < 1 Or decimals > 3 Then decimals = 3
                        stackingStrings(text1.lineNo) += data.txtSOffsetPrefix
                        stackingStrings(text1.lineNo) += Trim(myUtility.fPbFormat(itempos, 10, decimals))

                    Case Is = "Elevation"
                        decimals = Val(data.cboDecimalsLevel)
                        If decimals < 1 Or decimals > 3 Then decimals = 3
                        stackingStrings(text1.lineNo) += data.txtSLevelPrefix
                        ' A level of magnitude 1e9 or more, such as the missing-level sentinel,
                        ' prints only the prefix.
                        If Math.Abs(currentLevel) < 1000000000 Then
                            stackingStrings(text1.lineNo) += Trim(myUtility.fPbFormat(currentLevel, 10, decimals))
                        End If

                    Case Is = "Code"

                        ' A blank code adds nothing, so a line holding only a code item stays
                        ' empty and is not drawn.
                        If Trim(offset.code) <> "" Then stackingStrings(text1.lineNo) += offset.code

                    Case Is = "Optional Text"
                        stackingStrings(text1.lineNo) += Trim(data.txtText)

                    Case Else
                End Select
            Next

            ' Also add texts now

            ' ******************************************

            Dim heighttotext As Double

            ' As in Plot, a zero or negative text height is replaced with 3 in data itself.
            If data.txtDHeight <= 0 Then data.txtDHeight = 3

            Dim textAngle As Double
            textAngle = fDegToRadians(data.txtDTextAngle)
            Dim angleText As Double

            ' Algebraically this is the negated text angle: 0 stays 0, and text at 30 degrees
            ' (0.5236 rad) gives -0.5236; it is the direction passed to sPBBandD for stepping
            ' between lines.
            angleText = 1.570796326794895 - (textAngle + 1.570796326794895) 'when text benign ok to reverse the bearing..

            Dim xplots As Double
            Dim yplots As Double
            xplots = xplotddi + data.txtDXOffsetforText
            yplots = yplotddi + data.txtDYOffsetForText

            ' Line spacing is 1.2 times the text height, e.g. height 2.5 gives 3.0 between lines.
            heighttotext = data.txtDHeight * 1.2

            ' Slot 4 is drawn first at the base point and each later non-empty slot is stepped on
            ' by heighttotext, so slot 1 ends up farthest from the base; blank slots are skipped
            ' without advancing the position.
            For i As Integer = 4 To 1 Step -1
                If Trim(stackingStrings(i)) <> "" Then
                    stackingStrings(i) = removeUnder(stackingStrings(i))
                    VdToACText(plotobjects, data.cboTextFont, stackingStrings(i), xplots, yplots, data.txtDHeight,
                               drawHorizontal, drawVertical, 0, textAngle, data.cboTextLayer)

                    myUtility.sPBBandD(xplots, yplots, angleText, heighttotext, xplots, yplots)
                End If
            Next i
        End If

        If data.chkAttachSymbol = "1" And Trim(data.cboSymbolName) <> "" Then

            ' With the scale flag on, the symbol is scaled by the reciprocal of the plot scale,
            ' e.g. scalex 200 gives 0.005; otherwise it is inserted at scale 1.
            If data.chkscalex = "1" Then scalexval = 1 / globalSettings.scalex Else scalexval = 1
            If data.chkscaley = "1" Then scaleyval = 1 / globalSettings.scaley Else scaleyval = 1

            ' The symbol sits at the marker point (the line's base y before the above/below
            ' extension) shifted by the symbol offsets.
            vdToACSymbol(plotobjects, data.cboSymbolName, xplotddi + data.txtDSymbolXOffset,
                            yplotddi + data.txtDSymbolYOffset, scalexval, scaleyval, data.cboSymbolLayer)

        End If

    End Sub


    Public Sub plotMidBand(ByVal drivewayID As Integer, xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub
    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub


    Public Sub plotTopBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand
        ' come here when drawing the top line

    End Sub
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText

    End Sub
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean _
                Implements IMultiPlotting.returnMaxMinVals
ExitHere:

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
        Return 0
    End Function

    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition
    End Function

    ''' <summary>
    ''' Stores the shared section, global, local and form settings; plotoffset, drawTheDataNow and
    ''' createDefaultLabelStyles dereference these, so this must run before them.
    ''' </summary>
    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        Me.globalSettings = xsectGlobals
        Me.localSettings = xsectlocal
        Me.basicSetting = formBasics
    End Sub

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

    Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            bandHeight = _bandHeight
        End Get
        Set(ByVal Value As Double)
            _bandHeight = Value
        End Set
    End Property


    ''' <summary>
    ''' Band heights under 0.002, negatives included, collapse the row: bottom 50 with band 10 gives
    ''' top 60, while band 0.001 gives top 50.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

        If _bandHeight < 0.002 Then topLineY = bottomLineY Else topLineY = bottomLineY + _bandHeight
    End Sub

    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettingsProfile = commonSettings

    End Sub
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(ByVal value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property

    ''' <summary>
    ''' _bandHeight changes only when the common chkOmitBands setting is "1"; it then becomes 0,
    ''' which computeRowPositions turns into topLineY equal to bottomLineY. Otherwise the current
    ''' value is kept.
    ''' </summary>
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        If basicSetting.data.chkOmitBands = "1" Then
            _bandHeight = 0
        Else
        End If

    End Sub


    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth


    End Sub

    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(ByVal value As Double)
            headingWidth = value
        End Set
    End Property

    Public Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(ByVal value As Boolean)
            _firstPlotted = value
        End Set
    End Property

    Public Property lastPlotted As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(ByVal value As Boolean)
            _lastPlotted = value
        End Set
    End Property

    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Snapshots the selected layer and maximum offset into oldlayer and oldOffset.
    ''' </summary>
    Public Sub storeOldSettings()
        oldlayer = data.cboSelectLayer
        oldOffset = data.txtDMaximumOffset

    End Sub

    Public Function settingshavechanged() As Boolean

    End Function

    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage

        Get
            Return _CurrentUsage
        End Get
        Set(ByVal value As String)
            _CurrentUsage = value
        End Set
    End Property

    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function
    ''' <summary>
    ''' Styles built by createDefaultLabelStyles; they remain Nothing until that method runs.
    ''' </summary>
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems

    Private _editDateTime As String
    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(ByVal value As String)
            _editDateTime = value
        End Set
    End Property

    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function

    Private _bandLocation As Integer

    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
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

    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(ByVal value As Boolean)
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

    Public Sub setUpClone(ByVal dataEntryObject As IMultiPlotting, ByVal parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(ByVal Globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function

End Class

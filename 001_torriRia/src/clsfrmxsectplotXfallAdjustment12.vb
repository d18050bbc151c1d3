' Holds three bands of settings for adjusting crossfall text labels and picks the band that
' applies to a label. A label is placed in a band by the ratio of a distance to a text length,
' given as a percentage, and that band's settings then change the caller's size, layer, offsets,
' angle and alignment. The settings are saved with makeString and read back with breakString, so
' breakString must run before returnTextSettings gives anything but the field values set directly.
' Most IMultiPlotting members have empty bodies and return default values; the row, band, drawing
' and usage properties only store values. A second class holds crossfall label settings with their
' default values. Option Compare Text makes every string comparison here, such as the "1" flag
' tests, case-insensitive.
Option Compare Text
Imports ACADLib
''' <summary>
''' Implements IMultiPlotting so it can be held and called like any other plot item; members with no
''' body give back 0, False or Nothing.
''' </summary>
Public Class clsfrmxsectplotXFallAdjustment12
    Implements IMultiPlotting

#Region "Variables for XAlignmentInformation"
    ''' <summary>
    ''' Set to zero by computeHeadingTextWidth and read or written through HeadingTextWidthValue.
    ''' </summary>
    Dim headingWidth As Double
    ''' <summary>
    ''' Stored by setCommonSettings and not read anywhere else in this class.
    ''' </summary>
    Dim basicSettingsProfile As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Set through bandHeight, forced to zero by setdefaultbandheight when bands are omitted, and
    ''' read by computeRowPositions.
    ''' </summary>
    Dim _bandHeight As Double
    Dim _datumLevel As Double
    ''' <summary>
    ''' Written through RowPositionBottom; computeRowPositions builds topLineY from it.
    ''' </summary>
    Dim bottomLineY As Double         'This is position in moc coordinates
    ''' <summary>
    ''' Derived from bottomLineY and _bandHeight by computeRowPositions, or set directly through
    ''' RowPositionTop.
    ''' </summary>
    Dim topLineY As Double            'This is position in moc coordinates
    Dim datum As Double               'This is the lowest level the band will be drawn to
    Public plotobjects As clsMyObjectCollection
    'Title block specific variables
    Dim headingCLearance As Double       'Clearance between 2000 line and heading text
    Dim _firstPlotted As Boolean
    Dim _lastPlotted As Boolean
#End Region
#Region "Variables"
    ''' <summary>
    ''' Together with the next three fields, filled by passInSectionClasses; setdefaultbandheight
    ''' reads basicSetting, so that call must come first.
    ''' </summary>
    Public section As clsSection2
    Public basicSetting As clsfrmProfBasics
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2
    ''' <summary>
    ''' Band 1 of three bands with the same layout: From/To are an inclusive percentage range, and
    ''' string flags use "1" for on. The other fields give the overrun percent, fixed size, layer,
    ''' angle, add-angle flag, X/Y offsets, horizontal and vertical alignment text and omit flag.
    ''' </summary>
    Public txtDFrom1 As Double
    Public txtDTo1 As Double
    Public chkMakeItFit1 As String
    Public txtDOver1 As Double
    Public txtDSize1 As Double
    Public cboLayer1 As String
    Public txtDAngle1 As Double
    Public chkAddAngle1 As String
    Public txtDXOffset1 As Double
    Public txtDYOffset1 As Double
    Public cboHoriz1 As String
    Public cboVert1 As String
    Public chkOmit1 As String
    ''' <summary>
    ''' Band 2, tested only when the percentage misses band 1's range.
    ''' </summary>
    Public txtDFrom2 As Double
    Public txtDTo2 As Double
    Public chkMakeItFit2 As String
    Public txtDOver2 As Double
    Public txtDSize2 As Double
    Public cboLayer2 As String
    Public txtDAngle2 As Double
    Public chkAddAngle2 As String
    Public txtDXOffset2 As Double
    Public txtDYOffset2 As Double
    Public cboHoriz2 As String
    Public cboVert2 As String
    Public chkOmit2 As String
    ''' <summary>
    ''' Band 3, tested only when the percentage misses bands 1 and 2.
    ''' </summary>
    Public txtDFrom3 As Double
    Public txtDTo3 As Double
    Public chkMakeItFit3 As String
    Public txtDOver3 As Double
    Public txtDSize3 As Double
    Public cboLayer3 As String
    Public txtDAngle3 As Double
    Public chkAddAngle3 As String
    Public txtDXOffset3 As Double
    Public txtDYoffset3 As Double
    Public cboHoriz3 As String
    Public cboVert3 As String
    Public ChkOmit3 As String
    ''' <summary>
    ''' These two flags are only saved and loaded by makeString and breakString here.
    ''' </summary>
    Public chkUseForCrossfalls As String
    Public chkUseForDimensions As String
    ''' <summary>
    ''' Exposed through drawingID and written as the last field of the saved string.
    ''' </summary>
    Public txtIDrawingID As Integer
    Private _CurrentUsage As String
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    Private _editDateTime As String
    Private _bandLocation As Integer
    Private _drawDownTopLeaders As Boolean
#End Region
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

    End Sub
    ''' <summary>
    ''' Builds a pipe-delimited record: field 0 is FID, fields 1 to 39 are the three bands in order,
    ''' then the two usage flags and the drawing ID, each followed by "|". The trailing "|" makes
    ''' Split give one extra empty element. Numbers are written with one decimal place and no
    ''' leading zero, so 12.345 is saved as "12.3" and 0.4 as ".4", which Val reads back as 0.4.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim retstring As String = FID & "|"
        ' Trim removes any padding around the formatted number so the field holds only the digits.
        retstring = retstring & Trim(Format$(Val(txtDFrom1), "########.0")) & "|"
        retstring = retstring & Trim(Format$(Val(txtDTo1), "########.0")) & "|"
        ' Flags and combo text are written as they are; a "|" inside any of them would move every
        ' later field along by one.
        retstring = retstring & chkMakeItFit1 & "|"
        retstring = retstring & Trim(Format$(Val(txtDOver1), "########.0")) & "|"
        retstring = retstring & Trim(Format$(Val(txtDSize1), "########.0")) & "|"
        retstring = retstring & cboLayer1 & "|"
        retstring = retstring & Trim(Format$(Val(txtDAngle1), "########.0")) & "|"
        retstring = retstring & chkAddAngle1 & "|"
        retstring = retstring & Trim(Format$(Val(txtDXOffset1), "########.0")) & "|"
        retstring = retstring & Trim(Format$(Val(txtDYOffset1), "########.0")) & "|"
        retstring = retstring & cboHoriz1 & "|"
        retstring = retstring & cboVert1 & "|"
        retstring = retstring & chkOmit1 & "|"
        retstring = retstring & Trim(Format$(Val(txtDFrom2), "########.0")) & "|"
        retstring = retstring & Trim(Format$(Val(txtDTo2), "########.0")) & "|"
        retstring = retstring & chkMakeItFit2 & "|"
        retstring = retstring & Trim(Format$(Val(txtDOver2), "########.0")) & "|"
        retstring = retstring & Trim(Format$(Val(txtDSize2), "########.0")) & "|"
        retstring = retstring & cboLayer2 & "|"
        retstring = retstring & Trim(Format$(Val(txtDAngle2), "########.0")) & "|"
        retstring = retstring & chkAddAngle2 & "|"
        retstring = retstring & Trim(Format$(Val(txtDXOffset2), "########.0")) & "|"
        retstring = retstring & Trim(Format$(Val(txtDYOffset2), "########.0")) & "|"
        retstring = retstring & cboHoriz2 & "|"
        retstring = retstring & cboVert2 & "|"
        retstring = retstring & chkOmit2 & "|"
        retstring = retstring & Trim(Format$(Val(txtDFrom3), "########.0")) & "|"
        retstring = retstring & Trim(Format$(Val(txtDTo3), "########.0")) & "|"
        retstring = retstring & chkMakeItFit3 & "|"
        retstring = retstring & Trim(Format$(Val(txtDOver3), "########.0")) & "|"
        retstring = retstring & Trim(Format$(Val(txtDSize3), "########.0")) & "|"
        retstring = retstring & cboLayer3 & "|"
        retstring = retstring & Trim(Format$(Val(txtDAngle3), "########.0")) & "|"
        retstring = retstring & chkAddAngle3 & "|"
        retstring = retstring & Trim(Format$(Val(txtDXOffset3), "########.0")) & "|"
        retstring = retstring & Trim(Format$(Val(txtDYoffset3), "########.0")) & "|"
        retstring = retstring & cboHoriz3 & "|"
        retstring = retstring & cboVert3 & "|"
        retstring = retstring & ChkOmit3 & "|"
        retstring = retstring & chkUseForCrossfalls & "|"
        retstring = retstring & chkUseForDimensions & "|"
        ' The drawing ID comes last, so records without it still hold all earlier fields in the
        ' same positions.
        retstring = retstring & Me.txtIDrawingID & "|"
        Return retstring
    End Function
    ''' <summary>
    ''' Reads fields in the same order makeString writes them; element 0, the FID, is skipped and
    ''' not checked. The input must split into at least 42 elements or the reads of data(1) to
    ''' data(41) throw an index error.
    ''' </summary>
    Public Sub breakString(param As String) Implements IMultiPlotting.BreakString
        'breaks the string up and puts in individual variables 
        Dim data() As String
        data = Split(param, "|")
        ' Val reads the leading numeric part of the text and gives 0 for an empty field.
        txtDFrom1 = Val(data(1))
        txtDTo1 = Val(data(2))
        ' Trim$ removes surrounding spaces so later flag tests against "1" and alignment text
        ' tests match.
        chkMakeItFit1 = Trim$(data(3))
        txtDOver1 = Val(data(4))
        txtDSize1 = Val(data(5))
        cboLayer1 = Trim$(data(6))
        txtDAngle1 = Val(data(7))
        chkAddAngle1 = Trim$(data(8))
        txtDXOffset1 = Val(data(9))
        txtDYOffset1 = Val(data(10))
        cboHoriz1 = Trim$(data(11))
        cboVert1 = Trim$(data(12))
        chkOmit1 = Trim$(data(13))
        txtDFrom2 = Val(data(14))
        txtDTo2 = Val(data(15))
        chkMakeItFit2 = Trim$(data(16))
        txtDOver2 = Val(data(17))
        txtDSize2 = Val(data(18))
        cboLayer2 = Trim$(data(19))
        txtDAngle2 = Val(data(20))
        chkAddAngle2 = Trim$(data(21))
        txtDXOffset2 = Val(data(22))
        txtDYOffset2 = Val(data(23))
        cboHoriz2 = Trim$(data(24))
        cboVert2 = Trim$(data(25))
        chkOmit2 = Trim$(data(26))
        txtDFrom3 = Val(data(27))
        txtDTo3 = Val(data(28))
        chkMakeItFit3 = Trim$(data(29))
        txtDOver3 = Val(data(30))
        txtDSize3 = Val(data(31))
        cboLayer3 = Trim$(data(32))
        txtDAngle3 = Val(data(33))
        chkAddAngle3 = Trim$(data(34))
        txtDXOffset3 = Val(data(35))
        txtDYoffset3 = Val(data(36))
        cboHoriz3 = Trim$(data(37))
        cboVert3 = Trim$(data(38))
        ChkOmit3 = Trim$(data(39))
        chkUseForCrossfalls = Trim$(data(40))
        chkUseForDimensions = Trim$(data(41))
        ' The drawing ID is optional; when it is missing, txtIDrawingID keeps the value it had
        ' before.
        If UBound(data) >= 42 Then
            txtIDrawingID = Val(data(42))
        End If
    End Sub


    ''' <summary>
    ''' Turns a form checkbox into the "1"/"0" text that the flag fields and saved string use.
    ''' </summary>
    Public Function readCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox) As String
        If chkBox.Checked Then
            Return "1"
        Else
            Return "0"
        End If
    End Function
    ''' <summary>
    ''' Only "1" checks the box; "0", empty text or any other value clears it.
    ''' </summary>
    Public Sub SetCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox, ByRef value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Outputs go back through the ByRef arguments. Bands are tried in order 1, 2, 3 and the first
    ''' range that holds the percentage wins, so with overlapping ranges the earlier band is used.
    ''' For example, dist 3 and textLen 4 give 75 percent; with band 1 at 0 to 50 and band 2 at 50
    ''' to 100, band 2's settings are applied.
    ''' </summary>
    Public Sub returnTextSettings(ByRef dist As Double, ByRef textLen As Double,
                                  ByRef adjustSize As Single, ByRef newLayer As String, ByRef xoff As Double, ByRef yOff As Double, ByRef angle As Double, ByRef omit As Boolean, ByRef horal As Integer, ByRef vertical As Integer)
        'Using distance from driveway and text adjustments the function returns position for plotting and style options

        If textLen <= 0 Then
            omit = True
            Exit Sub
        End If

        Dim percent As Double
        ' Percent can go over 100 when dist is larger than textLen; such values match only a band
        ' whose To value allows them.
        percent = (dist / textLen) * 100
        ' Both ends of each range are inclusive, so exactly 50 percent with band 1 To 50 and band
        ' 2 From 50 goes to band 1.
        If percent >= txtDFrom1 And percent <= txtDTo1 Then
            'load method to adjust attributes for plotting
            adjustText(dist, textLen, adjustSize, newLayer, xoff, yOff, angle, omit, horal, vertical, chkMakeItFit1,
                        txtDOver1, txtDSize1, cboLayer1, txtDAngle1, chkAddAngle1, txtDXOffset1, txtDYOffset1,
                       cboHoriz1, cboVert1, chkOmit1)

        Else 'must be a following line so assume i am on line 2
            If percent >= txtDFrom2 And percent <= txtDTo2 Then
                'load method to adjust attributes for plotting
                adjustText(dist, textLen, adjustSize, newLayer, xoff, yOff, angle, omit, horal, vertical, chkMakeItFit2,
                        txtDOver2, txtDSize2, cboLayer2, txtDAngle2, chkAddAngle2, txtDXOffset2, txtDYOffset2,
                           cboHoriz2, cboVert2, chkOmit2)
            Else
                If percent >= txtDFrom3 And percent <= txtDTo3 Then
                    'load method to adjust attributes for plotting
                    adjustText(dist, textLen, adjustSize, newLayer, xoff, yOff, angle, omit, horal, vertical, chkMakeItFit3,
                            txtDOver3, txtDSize3, cboLayer3, txtDAngle3, chkAddAngle3, txtDXOffset3, txtDYoffset3,
                               cboHoriz3, cboVert3, ChkOmit3)
                Else
                    ' When no band matches, every output, omit included, keeps the value the
                    ' caller passed in.
                    Exit Sub
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Applies one band's settings to the caller's label values; returnTextSettings passes in the
    ''' chosen band's fields.
    ''' </summary>
    Private Sub adjustText(ByRef dist As Double, ByRef textLen As Double, ByRef adjustSize As Single, ByRef newLayer As String, ByRef xoff As Double, ByRef yOff As Double, ByRef angle As Double, ByRef omit As Boolean, ByRef horal As Integer, ByRef vertical As Integer,
                            ByRef chkMakeItFit As String, ByRef txtDOver As Double, ByRef txtDSize As Double, ByRef cboLayer As String, ByRef txtDAngle As Double, ByRef chkAddAngle As String, ByRef txtDXoffset As Double, ByRef txtDYoffset As Double, ByRef cboHoriz As String, ByRef cboVert As String, ByRef chkOmit As String)

        ' An omitted label exits before any other output is touched, so size, layer and alignment
        ' stay as the caller passed them.
        If chkOmit = "1" Then
            omit = True
            Exit Sub 'don't need to continue
        End If
        ' Cleared here so a band that does not omit overrides an omit value the caller passed in.
        omit = False

        xoff = txtDXoffset
        yOff = txtDYoffset

        newLayer = cboLayer
        ' Centre alignment and vertical code 0 are the defaults used when the alignment text
        ' matches none of the cases.
        horal = acAlignmentCenter
        vertical = 0
        Select Case UCase(cboHoriz)
            Case Is = "LEFT"
                horal = acAlignmentLeft
            Case Is = "MIDDLE"
                horal = acAlignmentCenter
            Case Is = "RIGHT"
                horal = acAlignmentRight
        End Select
        ' BOTTOM gives 0, MIDDLE 2 and TOP 3; any other text leaves 0.
        Select Case UCase(cboVert)
            Case Is = "BOTTOM"
                vertical = 0
            Case Is = "MIDDLE"
                vertical = 2
            Case Is = "TOP"
                vertical = 3
        End Select

        ' With the add flag the band angle is added to the incoming angle, so 5 plus 90 gives 95;
        ' without it the band angle replaces the incoming angle.
        If chkAddAngle = "1" Then
            angle = angle + txtDAngle
        Else
            angle = txtDAngle
        End If

        Dim oldpaperHeight As Double
        ' The incoming adjustSize is the base text height that the fit calculation scales.
        oldpaperHeight = adjustSize
        If chkMakeItFit = "1" Then
            ' Scales the height by the distance share and adds the overrun percent: 2.5 with dist
            ' 3, textLen 4 and txtDOver 10 gives 2.5 * 0.75 * 1.1 = 2.0625.
            adjustSize = oldpaperHeight * (dist / textLen) * (1 + (txtDOver / 100))
        Else
            ' Without the fit flag the band's fixed size replaces the incoming height, whatever it
            ' was.
            adjustSize = txtDSize
        End If

    End Sub
    ''' <summary>
    ''' This function and the next four have empty bodies and return False, which the default value
    ''' of a Boolean function gives.
    ''' </summary>
    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function
    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function
    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function
    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function
    ''' <summary>
    ''' The getter returns 0 and the setter keeps nothing.
    ''' </summary>
    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
        Get

        End Get
        Set(value As Double)

        End Set
    End Property
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

    End Sub
    ''' <summary>
    ''' Written as field 0 of the saved string; breakString does not read it back.
    ''' </summary>
    ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "sectionPlotXFallAdjust12"
        End Get
    End Property
    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub
    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function
    ''' <summary>
    ''' The fixed display name for this item.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Return "Crossfall Adjustments"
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
    ''' <summary>
    ''' This function and the scaled version below return False and leave all four ByRef bounds
    ''' unchanged.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals

    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        'This is a replacement for returnMaxMinVals to allow for the scaling factor to be applied to elevations
    End Function
    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub
    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function
    ''' <summary>
    ''' Returning zero reserves no band height for vertical text.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        'returns the  height required for vertical text within the band

        Return 0
    End Function
    ''' <summary>
    ''' Giving back lastPosition unchanged means this item takes up no row space.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        'section plots should return the original value of lastposition
        'This is the row distance from the top of the whole profile
        Return lastPosition
    End Function
    ''' <summary>
    ''' Keeps references to the four settings objects; sectionlist is accepted but not stored.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1,
                               xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses

        Me.section = section
        Me.globalSettings = xsectGlobals
        Me.localSettings = xsectlocal
        Me.basicSetting = formBasics
    End Sub
    ''' <summary>
    ''' Level or plot height of the top the item in moc coordinates for profile plotting, in design coordinates for section plotting
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(value As Double)
            topLineY = value
        End Set
    End Property
    ''' <summary>
    ''' Level or plot height of the bottom the item in moc coordinates for profile plotting, in design coordinates for section plotting
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(value As Double)
            bottomLineY = value
        End Set
    End Property
    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        'Height of band in moc coordinates - elevations are scaled height*LevelScale
        Get
            Return _bandHeight
        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property
    ''' <summary>
    ''' RowPositionBottom and bandHeight should be set first. A height under 0.002, negative values
    ''' included, counts as zero: bottom 100 with height 0.001 gives top 100, while height 5 gives
    ''' top 105.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        'Top and bottom levels for the item or lowest and highest for the bands. All components are either in moc for profile plotting or in drawing coordinates for section plottin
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
    ''' The drawing number the settings are associated with 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property drawingID() As Integer Implements IMultiPlotting.drawingID
        Get
            Return txtIDrawingID
        End Get
        Set(value As Integer)
            txtIDrawingID = value
        End Set
    End Property
    ''' <summary>
    ''' The bandHeight argument is ignored. When bands are omitted, the stored height is zeroed;
    ''' otherwise it keeps its value. basicSetting must already be set through passInSectionClasses.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        'This routine is called when the user request no bands or original bands. The revised helps draw a band that is used in the setting of the topLineY and bottomLineY values
        If basicSetting.data.chkOmitBands = "1" Then
            _bandHeight = 0
        Else
            'This routine does nothing
            'Specific code for drawing the object and this is in the overridden form.

        End If

    End Sub
    ''' <summary>
    ''' Compute the arrow heights to be plotted after connections have been computed
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        'this is mainly for the advanced setting item to return height of text
        'This gets called after the setting forms are closed and after the input of clsSlistObjects has the connection information
        'and indices added.
        'Item might need numbers placed either horizontally or vertically and this routine determines the width of the numbers etc
        'Section plotting may be more complicated than profile if characters can rotate with pipe.
        headingWidth = 0
    End Sub
    ''' <summary>
    ''' The getter and setter read and write the same field that computeHeadingTextWidth resets.
    ''' </summary>
    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(ByVal value As Double)
            headingWidth = value
        End Set
    End Property
    ''' <summary>
    ''' Informs object whether it is plotted first in either profile or section plotting
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(value As Boolean)
            _firstPlotted = value
        End Set
    End Property
    ''' <summary>
    ''' Informs object whether it is plotted last in either profile or section plotting
    ''' Needed if arrows need to be initially plotted at a different angle
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(value As Boolean)
            _lastPlotted = value
        End Set
    End Property
    ''' <summary>
    ''' Always False, so this item is never drawn in a band.
    ''' </summary>
    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get
            Return False
        End Get

    End Property
    ''' <summary>
    ''' Stored and returned as given; nothing in this class tests it.
    ''' </summary>
    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(value As String)
            _CurrentUsage = value
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing, not an empty list, so any caller that loops over the result must check for
    ''' Nothing first.
    ''' </summary>
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function
    ''' <summary>
    ''' The edit time is kept as plain text with no parsing or checks.
    ''' </summary>
    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property
    ''' <summary>
    ''' Returns False and leaves miny unchanged.
    ''' </summary>
    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum
    End Function
    ''' <summary>
    ''' The band location is only stored here; nothing in this class reads it.
    ''' </summary>
    Public Property bandLocation() As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Integer)
            _bandLocation = value
        End Set
    End Property
    ''' <summary>
    ''' Returns 0 and adds nothing to thelist.
    ''' </summary>
    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

    End Function
    ''' <summary>
    ''' This numbered function and the others like it, together with isActive, return 0.
    ''' </summary>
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
    ''' Stored in _drawDownTopLeaders and read by nothing else in this class.
    ''' </summary>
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
    ''' <summary>
    ''' setUpClone and createPlotLists do nothing, so no state is copied or built.
    ''' </summary>
    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub
    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub
    ''' <summary>
    ''' Returns Nothing, since the function body sets no value.
    ''' </summary>
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function


End Class


''' <summary>
''' Plain holder for crossfall label settings with no methods; new instances start with the values
''' set on the fields. Fields without a value start at 0 or Nothing.
''' </summary>
Public Class clsfrmxsectplotXfalls15Data
    Public txtDStartChainage As Double
    Public txtDEndChainage As Double
    Public chkall As String
    ''' <summary>
    ''' Default maximum crossfall slope is 10.
    ''' </summary>
    Public txtDXFallMaxSlope As Double = 10
    Public cboXFallTrailingZero As String = "No" 'No value stored by VB Form is Off
    Public cboXFallTrailingDecimal As String = "No" 'No value stored by VB Form is Off
    ''' <summary>
    ''' The decimal places are kept as text, defaulting to "2".
    ''' </summary>
    Public cboXFallDecimalPlaces As String = "2"
    Public cboHeadingLayer As String = "0"
    Public cboHeadingStyle As String = "Standard"
    Public txtDHeadingHeight As Double = 2
    ''' <summary>
    ''' Default setting text is "Apply to design".
    ''' </summary>
    Public cboXFALLSetting As String = "Apply to design"
    Public txtIDrawingID As Integer
    ''' <summary>
    ''' Twelve position flags using "1" for on; only chkLB starts as "1" and the others start as
    ''' Nothing.
    ''' </summary>
    Public chkRO As String
    Public chkRB As String
    Public chkRM As String
    Public chkRT As String
    Public chkMO As String
    Public chkMB As String
    Public chkMM As String
    Public chkMT As String
    Public chkLO As String
    Public chkLB As String = "1"
    Public chkLM As String
    Public chkLT As String

End Class

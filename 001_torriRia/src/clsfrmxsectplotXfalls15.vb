' Crossfall labels for a cross-section plot are produced here through the IMultiPlotting
' interface. Settings live in the data object, which makeString writes as a "|"-separated record
' and breakString reads back in the same field order. plotOneXFall turns each crossfall segment
' into text, either a percentage or a "1 in" ratio, and places it along the segment or through the
' crossfall adjustment settings. Any extent lines and the text are added to plotobjects, which
' drawTheDataNow translates, tags with XDATA and hands to the caller's list. passInSectionClasses
' must run before any plotting, because the plotting code reads localSettings and globalSettings.
' Option Compare Text makes every "=" string test and Select Case in the class case-insensitive,
' so a flag of "y" matches "Y".
Option Compare Text

Public Class clsfrmxsectplotXfalls15
    Implements IMultiPlotting


    ''' <summary>
    ''' Width of the heading text for this band. computeHeadingTextWidth sets it back to zero, and
    ''' HeadingTextWidthValue can overwrite it.
    ''' </summary>
    Private headingWidth As Double

#Region "abstract class copy"
    ''' <summary>
    ''' Shared profile-plot settings, stored as given by setCommonSettings.
    ''' </summary>
    Private basicSettingsProfile As clsFrmProfilePlotCommonData
    Private _bandHeight As Double
    Private _datumLevel As Double
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double
    ''' <summary>
    ''' Source of the segments that plotall walks. Its parentEntry supplies the flag-filter
    ''' settings, and a missing parentEntry means nothing is plotted.
    ''' </summary>
    Public crossFallData As clsfrmXsectPlotXfall1
    ''' <summary>
    ''' Collects the extent lines and label text made by plotOneXFall. drawTheDataNow sets its
    ''' translation and adds it to the caller's plotting list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double

    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY

        End Get
        Set
            topLineY = Value
        End Set
    End Property

    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set
            bottomLineY = Value
        End Set
    End Property

    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        'this is actually the band heights
        Get
            Return _bandHeight
        End Get
        Set
            _bandHeight = Value
        End Set
    End Property

    ''' <summary>
    ''' Bands thinner than 0.002 collapse onto their bottom line. For example, bottom 10 with band
    ''' 0.001 gives top 10, and bottom 10 with band 5 gives top 15.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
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
    ''' Kept inside data, so the value goes out and comes back as field 12 of the
    ''' makeString/breakString record.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set
            Me.data.txtIDrawingID = Value
        End Set
    End Property

    ''' <summary>
    ''' The bandHeight argument is not read. The height is forced to 0 only when the omit-bands flag
    ''' is "1" and otherwise keeps its value. basicSetting must already be set by
    ''' passInSectionClasses.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        'needs to return the desired band height if the band has zero height at the start.  otherwise leave it
        'at its present value.
        If basicSetting.data.chkOmitBands = "1" Then
            _bandHeight = 0
        Else
        End If
    End Sub
    ''' <summary>
    ''' This band has no heading text, so its width is always zero.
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
#End Region
#Region "unused classes"
    ''' <summary>
    ''' These references are filled by passInSectionClasses. plotOneXFall and drawTheDataNow use
    ''' localSettings and globalSettings directly, so they fail with a null reference if that call
    ''' has not been made.
    ''' </summary>
    Public section As clsSection2
    Public basicSetting As clsfrmProfBasics
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2
#End Region


    ''' <summary>
    ''' Flat settings record. Its fields are read and written in one fixed order by breakString,
    ''' makeString and DeepCopy, and all three must be changed together.
    ''' </summary>
    Public data As clsfrmxsectplotXfalls15Data


    Private _CurrentUsage As String

    Private _justAdded As Boolean


    ''' <summary>
    ''' Each instance gets its own settings record and an empty plot collection, with both update
    ''' flags switched on.
    ''' </summary>
    Sub New()

        '11/8/13
        data = New clsfrmxsectplotXfalls15Data
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True

    End Sub

    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(value As String)
            _CurrentUsage = value
        End Set
    End Property
    ''' <summary>
    ''' Set only by breakString, even when the input string had too few fields.
    ''' </summary>
    Private hasData As Boolean = False
    ''' <summary>
    ''' Field separator for the settings record. Field values must not contain it, or Split yields
    ''' extra fields and every later index in breakString shifts.
    ''' </summary>
    Private csep As String = "|"

    ''' <summary>
    ''' Element 0 holds the FID that makeString writes first, so reading starts at index 1. Numeric
    ''' fields go through Val, which gives 0 for text with no leading number.
    ''' </summary>
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString


        Dim st() As String
        st = Split(param, csep)

        ' With Resume Next, a record with too few fields does not raise. Each out-of-range index
        ' just skips that assignment, and the property keeps its old value.
        On Error Resume Next

        data.txtDStartChainage = Val(st(1))
        data.txtDEndChainage = Val(st(2))
        data.chkall = st(3)
        data.txtDXFallMaxSlope = Val(st(4))
        data.cboXFallTrailingZero = st(5)
        data.cboXFallTrailingDecimal = st(6)
        data.cboXFallDecimalPlaces = st(7)
        data.cboHeadingLayer = st(8)
        data.cboHeadingStyle = st(9)
        data.txtDHeadingHeight = Val(st(10))
        data.cboXFALLSetting = st(11)
        data.txtIDrawingID = Val(st(12))
        data.chkRO = st(13)
        data.chkRB = st(14)
        data.chkRM = st(15)
        data.chkRT = st(16)
        data.chkMO = st(17)
        data.chkMB = st(18)
        data.chkMM = st(19)
        data.chkMT = st(20)
        data.chkLO = st(21)
        data.chkLB = st(22)
        data.chkLM = st(23)
        data.chkLT = st(24)
        hasData = True
    End Sub

    ''' <summary>
    ''' Fixed caption for this plot type.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Return ("Plot Crossfalls")
    End Function

    ''' <summary>
    ''' Writes the FID, then 24 fields, each followed by the separator. The string therefore ends in
    ''' "|", and splitting it gives one trailing empty element that breakString ignores.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim anS As String
        anS = FID & csep

        ' Numbers use at most three decimals and a "." point whatever the culture. For example,
        ' 12.34567 becomes "12.346" and 5 becomes "5".
        anS = anS & Trim(data.txtDStartChainage.ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & csep
        anS = anS & Trim(data.txtDEndChainage.ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & csep
        anS = anS & data.chkall & csep

        anS = anS & Trim(data.txtDXFallMaxSlope.ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & csep
        anS = anS & data.cboXFallTrailingZero & csep
        anS = anS & data.cboXFallTrailingDecimal & csep
        anS = anS & data.cboXFallDecimalPlaces & csep

        anS = anS & data.cboHeadingLayer & csep
        anS = anS & data.cboHeadingStyle & csep
        anS = anS & Trim(data.txtDHeadingHeight.ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & csep
        anS = anS & data.cboXFALLSetting & csep
        ' Str puts a leading space before a non-negative number, and Trim removes it.
        anS = anS & Trim(Str(data.txtIDrawingID)) & csep

        anS = anS & data.chkRO & csep
        anS = anS & data.chkRB & csep
        anS = anS & data.chkRM & csep
        anS = anS & data.chkRT & csep


        anS = anS & data.chkMO & csep
        anS = anS & data.chkMB & csep
        anS = anS & data.chkMM & csep
        anS = anS & data.chkMT & csep

        anS = anS & data.chkLO & csep
        anS = anS & data.chkLB & csep
        anS = anS & data.chkLM & csep
        anS = anS & data.chkLT & csep


        makeString = anS

    End Function

    Public ReadOnly Property startChainage As Double
        Get
            'begin of interval to be processed for profile line plotting
            Return data.txtDStartChainage
        End Get
    End Property

    Public ReadOnly Property endChainage As Double
        Get
            'end of interval to be processed for profile line plotting
            Return data.txtDEndChainage
        End Get
    End Property

    ''' <summary>
    ''' Constant type tag, written as field 0 of the settings record.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "sectionPlotCrossfall15"
        End Get
    End Property

    Public Sub showRangeInDrawing()
        'needs to plot a boundary to show what profiles are to be processed
        ' plotting is on a dedicated layer XXXXrange
    End Sub

    ''' <summary>
    ''' dd refers to dObj's existing data object, so each assignment writes straight into dObj, and
    ''' dObj.data must not be Nothing. Only the settings values are copied. plotobjects and the
    ''' section references stay as they are.
    ''' </summary>
    Public Sub DeepCopy(ByRef dObj As clsfrmxsectplotXfalls15)
        Dim dd As clsfrmxsectplotXfalls15Data

        dd = dObj.data
        dd.txtDStartChainage = data.txtDStartChainage
        dd.txtDEndChainage = data.txtDEndChainage
        dd.chkall = data.chkall
        dd.txtDXFallMaxSlope = data.txtDXFallMaxSlope
        dd.cboXFallTrailingZero = data.cboXFallTrailingZero
        dd.cboXFallTrailingDecimal = data.cboXFallTrailingDecimal
        dd.cboXFallDecimalPlaces = data.cboXFallDecimalPlaces
        dd.cboHeadingLayer = data.cboHeadingLayer
        dd.cboHeadingStyle = data.cboHeadingStyle
        dd.txtDHeadingHeight = data.txtDHeadingHeight
        dd.cboXFALLSetting = data.cboXFALLSetting
        dd.txtIDrawingID = data.txtIDrawingID


        dd.cboXFallTrailingZero = data.cboXFallTrailingZero
        dd.cboXFallTrailingDecimal = data.cboXFallTrailingDecimal
        dd.cboXFallDecimalPlaces = data.cboXFallDecimalPlaces
        dd.cboHeadingLayer = data.cboHeadingLayer
        dd.cboHeadingStyle = data.cboHeadingStyle
        dd.cboXFALLSetting = data.cboXFALLSetting

        dd.chkRO = data.chkRO
        dd.chkRB = data.chkRB
        dd.chkRM = data.chkRM
        dd.chkRT = data.chkRT


        dd.chkMO = data.chkMO
        dd.chkMB = data.chkMB
        dd.chkMM = data.chkMM
        dd.chkMT = data.chkMT

        dd.chkLO = data.chkLO
        dd.chkLB = data.chkLB
        dd.chkLM = data.chkLM
        dd.chkLT = data.chkLT

        ' Clears only the local reference; dObj keeps the copied values.
        dd = Nothing
    End Sub

    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function

    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function

    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function

    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function


    ''' <summary>
    ''' Always reports 0, and the setter discards what it is given.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            'distance above datum where max height occurs for a single stagger
            Return 0
        End Get
        Set(value As Double)
            'odistance above datum where max height occurs for a single stagger

        End Set
    End Property

    ''' <summary>
    ''' Working text height. It is reset to xfCharacterHeight for each segment, filled by textSize
    ''' and then passed to the crossfall adjustment settings.
    ''' </summary>
    Private tempHeight As Single
    ''' <summary>
    ''' None of these Friend fields is assigned inside this class. They must be set before
    ''' plotOneXFall runs.
    ''' </summary>
    Friend xfCharacterHeight As Single
    Friend textLayer As String
    Private lineLayer As String

    Friend fontName As String
    ''' <summary>
    ''' The translation is the corner offset plus the caller's offset plus the sheet's left x/y. The
    ''' XDATA string is built from the driveway ID and the stored drawing ID. Segments must already
    ''' have been plotted into plotobjects, because this only positions and submits the collection.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        'assemble the data ready to draw the object
        'plotting is the list to which the object is to be added
        'plotting handles the what happens next

        Dim cadat As clsDriveXDATA
        With cornerAdjustments
            plotobjects.xTrans = .xCornerOffset + xoffset + Me.localSettings.sheetforxy.xleft
            plotobjects.yTrans = .yCornerOffset + yoffset + Me.localSettings.sheetforxy.yleft
        End With

        cadat = New clsDriveXDATA(drivewayID, data.txtIDrawingID)

        plotobjects.setOutXData = cadat.makeString
        plotting.Add(plotobjects)

    End Sub

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

        'none specific required

    End Sub

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function

    Public Sub maximumYatChainagePositions(position As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame


        'handle the llhs end

    End Sub

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection


    End Sub


    ''' <summary>
    ''' Passes each non-null crossfall in crossFallData.xfalllist to plotOneXFall, using the parent
    ''' entry's xfall settings. It returns without plotting when there is no parent entry.
    ''' </summary>
    Private Sub plotall()


        Dim p As clsfrmXsectGeneric50
        p = Me.crossFallData.parentEntry
        Dim useCodes As Boolean = False
        If p IsNot Nothing Then
            useCodes = p.UseCodesFromSurface
        End If


        If p Is Nothing Then Exit Sub

        For Each kvp As KeyValuePair(Of String, clsfrmXsectPlotXfall0) In Me.crossFallData.xfalllist
            If kvp.Value Is Nothing Then Continue For

            plotOneXFall(kvp.Value, useCodes, p.newData.xfall)

        Next

    End Sub

    ''' <summary>
    ''' Builds the label text for one segment, converts its end points to plot units and decides
    ''' placement. The text follows the segment when it fits within the segment's plotted length;
    ''' otherwise it is placed through globalSettings.xfallAdjustment or skipped.
    ''' </summary>
    Friend Sub plotOneXFall(t As clsfrmXsectPlotXfall0, filtered As Boolean, settings As clsgenericXFalls)


        Dim topLine As Double
        Dim dataDatum As Double

        ' plotmm uses these with scaley to map segment levels into the band's plot coordinates.
        topLine = localSettings.positionOfTopLine
        dataDatum = localSettings.datumlevelWorld


        tempHeight = xfCharacterHeight

        ' Segments of near-zero length (under 0.0005) get no label.
        If Math.Abs(t.dist) < 0.0005 Then Exit Sub

        ' "ALL" plots every segment. "BOTHY" needs both flags to be "Y", and "ANYY" needs either
        ' one. Any other value matches no case and so also plots.
        Select Case settings.cboFlagSetting


            Case "ALL"
            Case "BOTHY"

                If t.plotFlag1 = "Y" And t.plotFlag2 = "Y" Then

                Else
                    Exit Sub

                End If
            Case "ANYY"
                If t.plotFlag1 = "Y" Or t.plotFlag2 = "Y" Then

                Else
                    Exit Sub

                End If


        End Select


        Dim xc As Double

        ' The label is only plotted when the segment midpoint lies strictly between the left and
        ' right draw limits. For example, x1 = 2 and x2 = 6 give xc = 4.
        xc = (t.x1 + t.x2) / 2

        If xc <= localSettings.xleftDrawLines.world Then Exit Sub
        If xc >= localSettings.xrightdrawlines.world Then Exit Sub


        Dim xf As Double
        xf = t.xfall

        Dim xfs As String
        Dim xp As String

        ' The fraction becomes a percentage, so 0.025 becomes 2.5.
        xf = 100 * xf


        Dim c As Double
        Dim d As Double
        Dim e As Double
        Dim b As Double
        Dim gs As Double


        Dim anInt As Integer
        Dim anInt1 As Double
        Dim bearing As Double
        Dim jangle As Double
        Dim style As Integer

        Dim xj As Double
        Dim s As String = ""
        Dim ofs As String = "%"

        Dim v As Double
        v = xf
        ' A segment whose x2 is below 0.0001 has its sign reversed.
        If t.x2 < 0.0001 Then xf = -xf
        ' Slopes steeper than the configured maximum switch to ratio form |dx/dy| with no percent
        ' sign. For example, x1 = 0, x2 = 3, y1 = 10, y2 = 11 gives 3, shown as "1 in 3".
        If Math.Abs(xf) > data.txtDXFallMaxSlope Then
            xf = t.x2 - t.x1
            xf = xf / (t.y2 - t.y1)
            xf = Math.Abs(xf)
            s = "1 in "
            ofs = ""
        End If

        ' The decimal-places setting goes through CInt, so it must hold an integer string. The
        ' text is then handed to the trailing-zero and trailing-decimal helpers unless those
        ' settings are "YES".
        xfs = Trim(myUtility.fPbFormat(xf, 10, CInt(data.cboXFallDecimalPlaces)))
        If UCase(data.cboXFallTrailingZero) = "YES" Then
        Else
            sRemoveTrailingZeroes(xfs)
        End If

        If UCase(data.cboXFallTrailingDecimal) = "YES" Then
        Else
            sRemoveTrailingDecimal(xfs)
        End If

        ' The final text looks like "2.5%" or "1 in 3".
        xfs = s & xfs & ofs

        Dim fName As String
        fName = fontName

        'do not update  end points
        If t.surfaceXFAalls Then
            Dim s1 As String
            s1 = Trim(settings.cboMidPointText)
            If s1 <> "" Then
                fName = settings.cboMidPointText
            End If

        End If


        ' anInt1 receives a text length that is compared with the plotted segment length.
        ' tempHeight receives the text height.
        Call clsACW.textSize(xfs, fName, xfCharacterHeight, anInt1, tempHeight)

        ' x values are scaled without an offset. Levels are mapped relative to the top line and
        ' datum.
        c = plotmm(t.x1, 0, 0, Me.globalSettings.scalex)
        b = plotmm(t.x2, 0, 0, Me.globalSettings.scalex)
        d = plotmm(t.y1, topLine, dataDatum, Me.globalSettings.scaley)


        e = plotmm(t.y2, topLine, dataDatum, Me.globalSettings.scaley)


        Dim dist As Double
        Dim dx As Double
        Dim dy As Double

        dist = myUtility.distance(c, d, b, e)


        ' The text fits along the segment, so it is drawn at the midpoint and rotated to the
        ' segment's bearing.
        If dist > anInt1 Then

            '  plot the lines
            '  plot the text
            xp = textLayer

            'below determines text angle

            bearing = myUtility.fGetBearRad(c, d, b, e)
            dx = (c + b) / 2
            dy = (d + e) / 2
            Dim clr As Double = zdat.plotClearances.plotDistanceAboveLine

            ' For surface crossfalls, an extent layer other than blank or "0" draws a line
            ' parallel to the segment, offset by clr, plus end ticks spanning ±clr. clr is then
            ' doubled to lift the text clear of those lines. The label height and angle come from
            ' the segment's clearY and textAngle.
            If t.surfaceXFAalls Then

                Dim sn As String
                sn = Trim(settings.cboXfallCodesLinesExtents)


                'only draw the left hand  and the rh end line
                'this line defines the out of band extent


                If sn = "" Or sn = "0" Then
                Else

                    Dim ya As clsAutocadLine
                    ya = New clsAutocadLine(c, d + clr, b, e + clr)
                    ya.lineLayer = sn
                    plotobjects.updateLines = True
                    plotobjects.lines.Add(ya)
                    ya = New clsAutocadLine(c, d - clr, c, d + clr)
                    ya.lineLayer = sn
                    plotobjects.lines.Add(ya)
                    ya = New clsAutocadLine(b, e - clr, b, e + clr)
                    ya.lineLayer = sn
                    plotobjects.lines.Add(ya)

                    clr = clr * 2

                End If
                dy = plotmm(t.clearY, topLine, dataDatum, Me.globalSettings.scaley)
                bearing = t.textAngle

            End If


            'The PB3 program does not rotation compensated by +90 to give the angle of the
            'text from the direction of Y increasing on the plan.


            Call myUtility.sPBBandD(dx, dy, bearing - (Math.PI / 2), clr, dx, dy)
            ' Converts the bearing into text rotation. For example, a bearing of π/2 gives a
            ' rotation of 0, which is horizontal text.
            bearing = (Math.PI / 2) - bearing


            Call VdToACText(plotobjects, fName, xfs, dx, dy, xfCharacterHeight, acAlignmentCenter,
                        0, style, bearing, xp)
        Else

            ' Text that does not fit is placed only when the crossfall adjustment settings exist
            ' and are enabled with "1". Otherwise the label is omitted.
            If globalSettings.xfallAdjustment Is Nothing Then Exit Sub

            If globalSettings.xfallAdjustment.chkUseForCrossfalls = "1" Then


                ' if can fit the new text inside band amend orientation of text and add text to list

                gs = dist

                bearing = myUtility.fGetBearRad(c, d, b, e)
                dx = (c + b) / 2
                dy = (d + e) / 2

                If t.surfaceXFAalls Then

                    Dim sn As String
                    sn = Trim(settings.cboXfallCodesLinesExtents)


                    'only draw the left hand  and the rh end line
                    'this line defines the out of band extent


                    If sn = "" Or sn = "0" Then
                    Else


                        Dim ya As clsAutocadLine
                        ' Here the extent line lies on the segment itself, with no clearance
                        ' offset and no end ticks.
                        ya = New clsAutocadLine(c, d, b, e)
                        ya.lineLayer = sn
                        plotobjects.updateLines = True 'must only be used at definition stage
                        plotobjects.lines.Add(ya)

                    End If
                    dy = plotmm(t.clearY, topLine, dataDatum, Me.globalSettings.scaley)
                End If


                'The PB3 program does not rotation compensated by +90 to give the angle of the
                'text from the direction of Y increasing on the plan.


                bearing = (Math.PI / 2) - bearing

                Dim ang As Single
                ang = bearing
                Dim angDeg As Double
                angDeg = fRadToDecDeg(ang)


                Dim badjust As Boolean
                Dim tangt As Double
                Dim wy As Double
                Dim wx As Double
                Dim horVert As Integer
                Dim vertCode As Integer
                Dim adjLayer As String

                ' Receives the segment length, text length, text height and angle. It returns a
                ' layer, x/y offsets, alignment codes, a possibly changed angle and the badjust
                ' flag. The text is added only when badjust is False, at the midpoint plus the
                ' returned offsets.
                Call globalSettings.xfallAdjustment.returnTextSettings(gs, anInt1, tempHeight, adjLayer, wx, wy, angDeg, badjust, horVert, vertCode)
                If badjust = False Then
                    Call VdToACText(plotobjects, fName, xfs, dx + wx, dy + wy, tempHeight, horVert, vertCode, 7, fDegToRadians(angDeg), adjLayer)

                End If

            Else


            End If


        End If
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
    ''' Both extent functions return False and leave their ByRef arguments unchanged.
    ''' </summary>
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
        Return 0
    End Function
    ''' <summary>
    ''' Returns the incoming position unchanged, so this band takes no space in that layout pass.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        'not relevant to section plotting

        Return lastPosition

    End Function
    ''' <summary>
    ''' Stores the references that plotOneXFall, drawTheDataNow and setdefaultbandheight read. The
    ''' sectionlist argument is not kept.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettings = xsectGlobals
        localSettings = xsectlocal
        basicSetting = formBasics

    End Sub

    ''' <summary>
    ''' Kept only locally; it is not part of the interface and no plotting code in the class reads
    ''' it.
    ''' </summary>
    Public Property datumLevel As Double
        Get
            Return _datumLevel
        End Get
        Set(value As Double)
            _datumLevel = value
        End Set
    End Property


    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean
    Private _editDateTime As String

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
    ''' Always False, so this plot does not report itself as band-plotted.
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            Return False
        End Get
    End Property

    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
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

    Private _bandLocation As Integer
    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Integer)
            _bandLocation = value
        End Set
    End Property

    ''' <summary>
    ''' Contributes nothing to the list and returns 0, the Integer default.
    ''' </summary>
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

    ''' <summary>
    ''' Returns Nothing, the reference default, so callers must allow for a null list.
    ''' </summary>
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function

End Class

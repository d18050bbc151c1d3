' Annotates a rural cross-section at its centreline: the design section's "C.L." code gives an
' offset and design level, the existing section gives the surface level at that offset, and a
' vertical line is drawn between the two plotted levels. RuralText then places the two level
' figures at 45 degrees with a leader line, and drawExtraCodes labels further design codes. All
' lines and text are added to plotobjects. The section, settings and format fields are read
' without Nothing checks (designSection and plotCodes excepted), so they are set before
' RuralTextPlot runs. A "QLD" legacy format adds a longer vertical line and writes the level flat
' at the line limit instead.
Option Compare Text
Imports System.Windows.Forms
Public Class clsfrmxsectRural
    Public designSection As clsSection1
    Public existingsection As clsSection1
    Public formatData As clsfrmxsectplotFormat24
    Public basicSetting As clsfrmProfBasics
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2
    Public designObject As clsfrmXsectGeneric50
    Public plotobjects As clsMyObjectCollection
    Public plotCodes As clsfrmXsectplotOffsets14

    ''' <summary>The format the level text is laid over the section with; Nothing plots no rural text.</summary>
    Public ReadOnly Property textOverlay As clsfrmxsectplotFormat24
        Get
            Return formatData
        End Get
    End Property

    ''' <summary>
    ''' Nothing is drawn and the update flags stay unchanged unless there is a design section, it
    ''' has a "C.L." code, and the existing section has a level at that code's offset.
    ''' </summary>
    Sub RuralTextPlot()

        Dim offset As Double
        Dim designlevel As Double
        Dim found As Boolean
        Dim Xdatum As Double
        Dim plimit As Double 'MD Legacy line limit
        Dim colorfig As Integer
        Dim plotlevel As Double

        Dim tl As New clsLineTag
        Dim linelength As Double

        ' Sets how far the vertical lines stop short of each plotted level; the legacy line
        ' instead runs twice this distance past both levels.
        linelength = zdat.myU.Value(5.0#, 0.2)

        If designSection Is Nothing Then Exit Sub

        found = designSection.findCODE("C.L.", offset, designlevel)
        If Not found Then Exit Sub

        found = existingsection.FindLevelOnSection(offset, plotlevel, colorfig)
        If Not found Then Exit Sub

        ' Set only after both lookups succeed, so a failed lookup leaves the collections marked as
        ' not needing a refresh.
        plotobjects.updateText = True
        plotobjects.updateLines = True

        ' legacy code for QLD
        Dim ty1 As Double
        Dim ty2 As Double
        Dim ylow As Double
        Dim yhigh As Double
        Dim topLine As Double
        Dim datumWorld As Double
        Dim scaleY As Double

        Dim moffset As Double  'current xsection offset in metres

        topLine = localSettings.positionOfTopLine
        datumWorld = localSettings.datumlevelWorld
        scaleY = globalSettings.scaley
        plimit = localSettings.xrightdrawlines.plotted
        ' Passed on as startx so that drawExtraCodes plots code offsets from the same zero origin
        ' that Xdatum uses.
        moffset = 0#  'we have already taken the figures offset to the datum!

        Xdatum = modStandardRoutines.plotmm(offset, 0, 0, globalSettings.scalex)
        ty2 = modStandardRoutines.plotmm(designlevel, topLine, datumWorld, scaleY)
        ty1 = modStandardRoutines.plotmm(plotlevel, topLine, datumWorld, scaleY)

        ' The legacy line runs from the lower plotted level to the higher one, whichever section
        ' each comes from, extended by 2 * linelength at each end.
        If formatData.data.cboLegacyFormat = "QLD" Then

            ylow = Math.Min(plotlevel, designlevel)
            yhigh = Math.Max(plotlevel, designlevel)
            ylow = modStandardRoutines.plotmm(ylow, topLine, datumWorld, scaleY)
            yhigh = modStandardRoutines.plotmm(yhigh, topLine, datumWorld, scaleY)

            Dim l As New clsAutocadLine
            l.x1 = Xdatum
            l.x2 = Xdatum
            l.y1 = ylow - 2 * linelength
            l.y2 = yhigh + 2 * linelength
            l.lineLayer = basicSetting.data.cboBasicLineWorkLayer
            plotobjects.lines.Add(l)

        End If
        ' end of legacy sections

        If designlevel > plotlevel Then
            ' vertical line
            If Math.Abs(offset) > 0.001 Then
                Dim lVert As New clsAutocadLine
                lVert.x1 = Xdatum
                lVert.x2 = Xdatum
                lVert.y1 = ty2 + linelength
                lVert.y2 = ty1 - linelength
                lVert.lineLayer = basicSetting.data.cboBasicLineWorkLayer
                plotobjects.lines.Add(lVert)
            End If

            ' draw figures for design level
            RuralText(Xdatum, ty2, designlevel, plotlevel, plimit, datumWorld, topLine, datumWorld, scaleY, moffset)

        Else
            ' vertical line
            If Math.Abs(offset) > 0.001 Then
                Dim lVert As New clsAutocadLine
                lVert.x1 = Xdatum
                lVert.x2 = Xdatum
                lVert.y1 = ty1 + linelength
                lVert.y2 = ty2 - linelength
                lVert.lineLayer = basicSetting.data.cboBasicLineWorkLayer
                plotobjects.lines.Add(lVert)

            End If

            ' draw figures for ns level
            RuralText(Xdatum, ty1, designlevel, plotlevel, plimit, datumWorld, topLine, datumWorld, scaleY, moffset)

        End If

    End Sub

    ''' <summary>
    ''' Writes the design and surface levels as two stacked 45-degree texts, lower level first and
    ''' higher level above it, with a leader line along the design figure. It ends by labelling the
    ''' extra codes. datUmLevel and yDatum receive the same value from RuralTextPlot.
    ''' </summary>
    Public Sub RuralText(ByRef tx1 As Double, ByRef ty2 As Double, ByRef level As Double, ByRef NSLevel As Double, ByRef PlotLimit As Double, ByRef datUmLevel As Double, ByRef toplineposition As Double, ByRef yDatum As Double, ByRef yScale As Double, ByRef startx As Double)

        Dim u As String
        Dim nsstring As String
        Dim desstring As String
        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim txtLength As Double
        Dim x3 As Double
        Dim y3 As Double

        Dim linelen As Double
        Dim level_line_gap As Double
        Dim ns_line_gap As Double

        ' For any unit name other than METRIC or INCHES the three spacings stay at zero, so the
        ' texts start at the anchor and sit one text diagonal apart.
        u = UCase(modPublics.zdat.myDefaults.mUnits)
        If u = "METRIC" Then
            ' metric units
            linelen = zdat.myU.Value(3.0#, 0.12)
            level_line_gap = zdat.myU.Value(2.0#, 0.08)
            ns_line_gap = zdat.myU.Value(1.0#, 0.04)
        ElseIf u = "INCHES" Then
            ' imperial units
            linelen = 0.12
            level_line_gap = 0.08
            ns_line_gap = 0.04
        End If

        nsstring = "NS"

        ' Equal levels give "NS", so the design figure is then drawn below the surface figure.
        If level > NSLevel Then
            nsstring = "DES"
        End If

        desstring = basicSetting.data.cboDatumTextStyle

        Dim nsLevel_str As String
        ' Both levels are formatted the same way: width 10 with the decimal places from the basic
        ' settings, trimmed, then optionally stripped of trailing zeros and then of a trailing
        ' decimal point.
        nsLevel_str = modPublics.myUtility.fPbFormat(NSLevel, 10, CType(basicSetting.data.cboDatumDecimalPlaces, Short))
        nsLevel_str = Trim(nsLevel_str)
        If modStandardRoutines.yesToZeroOne(basicSetting.data.chkDatumRemoveTrailingZero) = "1" Then modStandardRoutines.sRemoveTrailingZeroes(nsLevel_str)
        If modStandardRoutines.yesToZeroOne(basicSetting.data.chkDatumRemoveTrailingDecimal) = "1" Then modStandardRoutines.sRemoveTrailingDecimal(nsLevel_str)

        Dim level_str As String
        level_str = modPublics.myUtility.fPbFormat(level, 10, CType(basicSetting.data.cboDatumDecimalPlaces, Short))
        level_str = Trim(level_str)
        If modStandardRoutines.yesToZeroOne(basicSetting.data.chkDatumRemoveTrailingZero) = "1" Then modStandardRoutines.sRemoveTrailingZeroes(level_str)
        If modStandardRoutines.yesToZeroOne(basicSetting.data.chkDatumRemoveTrailingDecimal) = "1" Then modStandardRoutines.sRemoveTrailingDecimal(level_str)


        x1 = tx1
        y1 = ty2 + linelen

        ' Moves right by the horizontal part of one text height along 45 degrees; a height of 2.5
        ' shifts by about 1.77.
        x1 = x1 + designObject.newData.baseSettings.txtdFiguresHeight / Math.Sqrt(2)

        ' Legacy code for old QLD Alignment for MR 14020
        If formatData.data.cboLegacyFormat = "QLD" Then
            x1 = PlotLimit
            y1 = modStandardRoutines.plotmm(datUmLevel, toplineposition, yDatum, yScale) - ns_line_gap 'changed 22-4-19

            Dim ntx2 As New clsAutocadText
            plotobjects.text.Add(ntx2)
            With ntx2
                .x = x1
                .y = y1
                .text = level_str
                .textSize = designObject.newData.baseSettings.txtdFiguresHeight
                .textLayer = designObject.newData.baseSettings.cboFiguresLayer
                .textStyle = designObject.newData.baseSettings.cboFiguresStyle
                .horizontalMode = Teigha.DatabaseServices.TextHorizontalMode.TextRight
                .verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextTop
                .textAngle = 0.0#
            End With
        Else

            ' Design level at or below the surface: the design figure is written at the anchor and
            ' the surface figure is stacked above it.
            If nsstring = "NS" Then
                Dim ntx2 As New clsAutocadText
                plotobjects.text.Add(ntx2)
                With ntx2
                    .x = x1
                    .y = y1
                    .text = level_str
                    .textSize = designObject.newData.baseSettings.txtdFiguresHeight
                    .textLayer = designObject.newData.baseSettings.cboFiguresLayer
                    .textStyle = designObject.newData.baseSettings.cboFiguresStyle
                    .horizontalMode = Teigha.DatabaseServices.TextHorizontalMode.TextLeft
                    .verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextBottom
                    ' 0.7853981633974475 is pi/4, so every figure and leader runs at 45 degrees;
                    ' the bottom-left alignment makes the text rise away from the anchor.
                    .textAngle = 0.7853981633974475
                End With

                ' establish end point of leader line for NS level
                txtLength = designObject.newData.baseSettings.txtdFiguresHeight * Len(level_str) * 0.7
                x3 = x1
                y3 = y1
                ' Works from copies of the start point, so the leader starts at the text origin
                ' and runs at 45 degrees for txtLength, ending at x2, y2.
                modPublics.myUtility.sPBBandD(x3, y3, 0.7853981633974475, txtLength, x2, y2)

                Dim tl1 As New clsAutocadLine
                plotobjects.lines.Add(tl1)
                With tl1
                    .x1 = x3
                    .y1 = y3
                    .x2 = x2
                    .y2 = y2
                    .lineLayer = basicSetting.data.cboBasicLineWorkLayer
                End With


                ' now plot value
                y1 = y1 + Math.Sqrt(2) * designObject.newData.baseSettings.txtdFiguresHeight + level_line_gap

                ' ASSUME PARAMETERS ARE CORRECT
                Dim ntx3 As New clsAutocadText
                plotobjects.text.Add(ntx3)
                With ntx3
                    .x = x1
                    .y = y1
                    .text = nsLevel_str
                    .textSize = designObject.newData.baseSettings.txtdFiguresHeight
                    .textLayer = designObject.newData.baseSettings.cboFiguresLayer
                    .textStyle = designObject.newData.baseSettings.cboFiguresStyle
                    .horizontalMode = Teigha.DatabaseServices.TextHorizontalMode.TextLeft
                    .verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextBottom
                    .textAngle = 0.7853981633974475
                End With
            End If

            ' DES levels

            If nsstring = "DES" Then
                Dim ntx2 As New clsAutocadText
                plotobjects.text.Add(ntx2)
                With ntx2
                    .x = x1
                    .y = y1
                    .text = nsLevel_str
                    .textSize = designObject.newData.baseSettings.txtdFiguresHeight
                    .textLayer = designObject.newData.baseSettings.cboFiguresLayer
                    .textStyle = designObject.newData.baseSettings.cboFiguresStyle
                    .horizontalMode = Teigha.DatabaseServices.TextHorizontalMode.TextLeft
                    .verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextBottom
                    .textAngle = 0.7853981633974475
                End With

                ' now plot value after DES pointer
                y1 = y1 + Math.Sqrt(2) * designObject.newData.baseSettings.txtdFiguresHeight + level_line_gap

                Dim ntx3 As New clsAutocadText
                plotobjects.text.Add(ntx3)
                With ntx3
                    .x = x1
                    .y = y1
                    .text = level_str
                    .textSize = designObject.newData.baseSettings.txtdFiguresHeight
                    .textLayer = designObject.newData.baseSettings.cboFiguresLayer
                    .textStyle = designObject.newData.baseSettings.cboFiguresStyle
                    .horizontalMode = Teigha.DatabaseServices.TextHorizontalMode.TextLeft
                    .verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextBottom
                    .textAngle = 0.7853981633974475
                End With

                ' establish end point for design line
                txtLength = designObject.newData.baseSettings.txtdFiguresHeight * Len(level_str) * 0.7
                x3 = x1
                y3 = y1
                modPublics.myUtility.sPBBandD(x3, y3, 0.7853981633974475, txtLength, x2, y2)

                Dim tl1 As New clsAutocadLine
                plotobjects.lines.Add(tl1)
                With tl1
                    .x1 = x3
                    .y1 = y3
                    .x2 = x2
                    .y2 = y2
                    .lineLayer = basicSetting.data.cboBasicLineWorkLayer
                End With

            End If
        End If


        ' Runs in every layout, the legacy one included, using the origin and vertical scaling
        ' that RuralTextPlot passed in.
        drawExtraCodes(startx, toplineposition, yDatum, yScale)

    End Sub

    ''' <summary>
    ''' Labels each configured code found on the design section with its height, at the plotted
    ''' offset and height of that code. It does nothing when plotCodes is Nothing, its
    ''' chkCodesactive flag is not "1", or its code list is Nothing or empty.
    ''' </summary>
    Sub drawExtraCodes(ByRef startx As Double, ByRef toplineposition As Double, ByRef yDatum As Double, ByRef yScale As Double)

        If plotCodes Is Nothing Then Exit Sub

        If plotCodes.data.chkCodesactive <> "1" Then Exit Sub

        Dim Buffer As String
        Dim fsty As String
        Dim m As Integer

        If plotCodes.data.codes Is Nothing Then Exit Sub

        If plotCodes.data.codes.Count = 0 Then Exit Sub

        m = plotCodes.data.codes.Count
        ' set up textstyle settings
        Dim found As Boolean
        Dim j As Integer

        Dim offsetdistance As Double
        Dim offsetheight As Double

        Dim rx1 As Double
        Dim cy1 As Double

        If m > 0 Then

            fsty = designObject.newData.baseSettings.cboFiguresStyle

            For j = 0 To m - 1  ' must be mindful of the text offset for figures

                ' Codes are upper-cased before lookup. A code missing from the design section is
                ' skipped without any output, and a code listed twice is labelled twice.
                found = designSection.findCODE(UCase(plotCodes.data.codes(j)), offsetdistance, offsetheight)


                If found Then

                    rx1 = modStandardRoutines.plotmm(offsetdistance, startx, 0, globalSettings.scalex)
                    ' Raises the label one plotting unit above the code's plotted height.
                    cy1 = modStandardRoutines.plotmm(offsetheight, toplineposition, yDatum, yScale) + 1

                    ' add text at rx1 cy1 angle = PI/4 style fsty text start is BOTTOM left

                    Buffer = modPublics.myUtility.fPbFormat(offsetheight, 10, CType(designObject.newData.baseSettings.cboFiguresDecimal, Short))
                    Buffer = Trim(Buffer)

                    Dim tt1 As New clsAutocadText
                    plotobjects.text.Add(tt1)

                    With tt1
                        .x = rx1
                        .y = cy1
                        .text = Buffer
                        .textSize = designObject.newData.baseSettings.txtdFiguresHeight
                        .textLayer = designObject.newData.baseSettings.cboFiguresLayer
                        .textStyle = designObject.newData.baseSettings.cboFiguresStyle
                        .horizontalMode = Teigha.DatabaseServices.TextHorizontalMode.TextLeft
                        .verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextBottom
                        .textAngle = 0.7853981633974475

                    End With

                End If
            Next


        End If

    End Sub

End Class

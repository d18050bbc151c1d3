' Builds the frame lines, heading text and optional heading block for one band of a section
' profile plot. Nothing is drawn directly: each item is appended to settings.plotobjects for later
' output. drawHeadingAndFrame reads the override, top-band and band-line settings to decide which
' edges to request. It hands each edge to a small helper that places one line from the shared
' coordinates leftHandPt, leftxoffset, rightXOffset, bottomLineY and topLineY. Heading text is
' laid out either horizontally or turned a quarter turn, and each placed text line can get a
' measured underline on the sample layer.
Option Compare Text
Imports System.Math
Imports Teigha.Runtime.ServiceDescriptor
Imports torriRia.BespokeFileFormats.object_SectionDrainage_Setting

Public Module modSectionProfileDrawing
    ''' <summary>
    ''' Requests only the band's top body line, running from leftxoffset to rightXOffset at
    ''' topLineY. skipit is passed as False, so bodyTop always adds it.
    ''' </summary>
    Public Sub drawDatumLine(ByVal settings As clsProfilePlotHeadingValues)
        bodyTop(settings, False)
        Dim thline As clsAutocadLine

    End Sub
    ''' <summary>
    ''' rownum and columnnum only matter for the first cell (1,1), which asks for headings before
    ''' the override is checked. headingsOverRide may be Nothing. topsetting is read only when
    ''' settings.topSection is set.
    ''' </summary>
    Public Sub drawHeadingAndFrame(ByVal settings As clsProfilePlotHeadingValues, headingsOverRide As clsfrmxsectplotHeadings9, rownum As Integer, columnnum As Integer, ByVal topsetting As clsfrmxsectplottopband31Data)
        Dim printBorder As Boolean = True
        Dim printHeadings As Boolean
        Dim skipit As Boolean
        Dim framegap As Double
        ' framegap is the space between the heading column's right edge and the body's left edge,
        ' at x = leftxoffset. It is zero when there is no override.
        If headingsOverRide IsNot Nothing Then
            framegap = headingsOverRide.txtdFrameGap
        Else
            framegap = ZERO

        End If
        If rownum = 1 And columnnum = 1 Then
            printHeadings = True
        ElseIf headingsOverRide Is Nothing Then
            printHeadings = False
        ElseIf headingsOverRide.chkShowHeadings = "1" Then
            printHeadings = True
        Else
            printHeadings = False
        End If
        Dim headline1 As Double
        Dim headingSpaceheight As Double
        Dim headingSpaceWidth As Double
        Dim blocksetting As String = ""

        ' With no override, headings are switched off even for the first cell. Every later use of
        ' headingsOverRide inside a printHeadings branch therefore sees a real object.
        If headingsOverRide Is Nothing Then
            printHeadings = False
        Else
            If headingsOverRide.formatData.chkOmitBorders = "1" Then printBorder = False
            blocksetting = headingsOverRide.cboHeadingBlock
        End If
        ' The top band takes its heading block name from topsetting instead of the override, when
        ' topsetting is supplied.
        If settings.topSection Then
            If topsetting IsNot Nothing Then
                blocksetting = topsetting.cboHeadingBlockFirst
            End If
        End If

        ' The heading column sits to the left of the body and spans from leftHandPt to
        ' leftxoffset. For example, headingWidth 20, headingCLearance 1 and leftxoffset 0 give
        ' leftHandPt = -22 when TWO is 2. This must be set before any helper reads it.
        settings.leftHandPt = -settings.headingWidth - TWO * settings.headingCLearance + settings.leftxoffset

        ' A band thinner than 0.001 has no room for heading text, so headings are dropped.
        If settings._bandHeight < 0.001 Then printHeadings = False

        ' skipit starts False so that the helpers draw. Every frame helper returns at once while
        ' skipit is True.
        skipit = False
        If settings.bandFrameLines IsNot Nothing Then
            ' With line control on, each edge of the heading box and the body box is drawn only
            ' when its own flag is "1". Heading edges also need printHeadings.
            If settings.bandFrameLines.chkLineControl = "1" Then
                Dim ubandlines As clsgenericBandLines = settings.bandFrameLines
                If printHeadings Then
                    If ubandlines.chkheadbottom = "1" Then headingBottom(settings, skipit, framegap)
                    If ubandlines.chkheadtop = "1" Then headingTop(settings, skipit, framegap)
                    If ubandlines.chkheadleft = "1" Then leftHeadingVertical(settings, skipit)
                    If ubandlines.chkheadright = "1" Then rightHeadingVertical(settings, skipit, framegap)
                End If
                If ubandlines.chkBandBottom = "1" Then bodyBottom(settings, skipit)
                If ubandlines.chkBandTop = "1" Then bodyTop(settings, skipit)
                If ubandlines.chkBandLeft = "1" Then bodyLeftVertical(settings, skipit)
                If ubandlines.chkBandRight = "1" Then bodyrightMostVertical(settings, skipit)
                ubandlines = Nothing
                ' Setting skipit here makes every later frame-helper call in this method a no-op,
                ' so only the edges chosen above appear. Heading text and the block are still
                ' placed, because they do not check skipit.
                skipit = True
            End If
        End If

        ' With chkdrawnothing set, only the body's top and bottom lines are drawn. Heading top and
        ' bottom are added only when headings print and no block replaces them.
        If settings.chkdrawnothing = "1" Then
            bodyBottom(settings, skipit)
            bodyTop(settings, skipit)

            If printHeadings = True Then
                If Trim(blocksetting) = "" Then
                    headingTop(settings, skipit, framegap)
                    headingBottom(settings, skipit, framegap)
                End If
            End If

            ' Without a block there is nothing more to place for this mode, so the method ends.
            ' With a block, control falls into the block branch below.
            If Trim(blocksetting) = "" Then
                GoTo finishHeadingNowLikely

            End If
        End If

        ' A named heading block stands in for drawn heading lines and text. The body box is still
        ' drawn, without its side lines when chkdrawnothing is set.
        If Trim(blocksetting) <> "" Then
            bodyBottom(settings, skipit)
            bodyTop(settings, skipit)

            If settings.chkdrawnothing = "1" Then
            Else
                bodyLeftVertical(settings, skipit)
                bodyrightMostVertical(settings, skipit)
            End If
            If printHeadings Then

                ' The block is inserted only for the band flagged _lastPlotted, so one insert
                ' covers the heading area. updateBlock tells the consumer of plotobjects that a
                ' block was added.
                If settings._lastPlotted Then

                    settings.plotobjects.updateBlock = True
                    Dim uinsert As New clsAutocadBlock
                    With uinsert
                        .angle = 0
                        .name = blocksetting
                        .blockLayer = 0
                        .x = settings.leftxoffset

                        ' The top section anchors the block at its top line; any other band
                        ' anchors it at y = ZERO.
                        If settings.topSection Then
                            .y = settings.topLineY
                        Else
                            .y = ZERO

                        End If

                    End With
                    settings.plotobjects.blocks.Add(uinsert)
                End If
            End If


        Else

            ' chkdrawheading draws the complete body top and bottom plus all four edges of the
            ' heading box when headings print.
            If settings.chkdrawheading = "1" Then
                bodyBottom(settings, skipit)
                bodyTop(settings, skipit)

                If printHeadings Then
                    headingTop(settings, skipit, framegap)
                    headingBottom(settings, skipit, framegap)
                    leftHeadingVertical(settings, skipit)
                    rightHeadingVertical(settings, skipit, framegap)
                End If
            Else

                ' In the default mode, top lines are drawn only for the _lastPlotted band, while
                ' every band draws its bottom line. Stacked bands then share edges instead of
                ' doubling them.
                bodyBottom(settings, skipit)
                If settings._lastPlotted Then bodyTop(settings, skipit)
                If printBorder And printHeadings Then
                    leftHeadingVertical(settings, skipit)
                    rightHeadingVertical(settings, skipit, framegap)
                    ' When framegap is near zero, the heading's right edge at leftxoffset - gap
                    ' already lies on the body's left edge at leftxoffset. The body's left line is
                    ' then skipped.
                    If Math.Abs(framegap) > 0.01 Then bodyLeftVertical(settings, skipit)
                    bodyrightMostVertical(settings, skipit)


                    headingBottom(settings, skipit, framegap)
                    If settings._lastPlotted Then headingTop(settings, skipit, framegap)
                Else
                    ' Without headings or a border, only the body's two side lines are drawn.
                    bodyLeftVertical(settings, skipit)
                    bodyrightMostVertical(settings, skipit)
                End If
            End If


            ' Everything after this point is heading text, so a band without headings ends here.
            If printHeadings Then
            Else
                GoTo finishHeadingNowLikely
            End If

            ' printHeadings being True guarantees headingsOverRide is not Nothing at this point.
            ' Any value other than "1" in chkRotateHeadingText gives horizontal text.
            If headingsOverRide.chkRotateHeadingText <> "1" Then
                Dim headingjust As Integer = 0
                Dim headingvjust As Integer = 0
                Dim justifiedPointslast As Double = settings.leftHandPt + settings.headingCLearance + headingSpaceWidth
                If headingsOverRide IsNot Nothing Then
                    ' Justification 1 places the text start at the left edge plus clearance and
                    ' offset. Justification 3 places the text end at the right edge minus the same
                    ' amounts. Any other value centres the text in the heading column. headingjust
                    ' is passed on as the text's horizontal mode.
                    If (headingsOverRide.optJustification = 1) Then 'left
                        headingSpaceWidth = headingsOverRide.txtDOffsetFromBorder
                        headingjust = 0
                        justifiedPointslast = settings.leftHandPt + settings.headingCLearance + headingSpaceWidth
                    ElseIf (headingsOverRide.optJustification = 3) Then
                        headingSpaceWidth = headingsOverRide.txtDOffsetFromBorder
                        headingjust = 2
                        justifiedPointslast = settings.leftxoffset - settings.headingCLearance - headingSpaceWidth
                    Else
                        headingjust = 1

                        justifiedPointslast = (settings.leftxoffset + settings.leftHandPt) / TWO
                    End If
                End If
                If Trim(settings.txtSHeadingLine1) <> "" And Trim(settings.txtSHeadingLine2) <> "" Then

                    headingSpaceheight = (settings._bandHeight - TWO * settings.txtDHeadingHeight) / 3
                    headline1 = settings.bottomLineY + headingSpaceheight


                    Dim y2 As Double = headline1 + settings.txtDHeadingHeight + headingSpaceheight

                    Dim acadtext As New clsAutocadText
                    acadtext.x = justifiedPointslast
                    acadtext.y = y2
                    acadtext.text = settings.txtSHeadingLine1
                    acadtext.textLayer = settings.cboHeadingLayer
                    acadtext.textStyle = settings.cboHeadingStyle
                    acadtext.textSize = settings.txtDHeadingHeight
                    acadtext.textAngle = ZERO
                    acadtext.horizontalMode = headingjust
                    acadtext.verticalMode = headingvjust
                    settings.plotobjects.text.Add(acadtext)

                    acadtext = New clsAutocadText
                    acadtext.x = justifiedPointslast
                    acadtext.y = headline1
                    acadtext.text = settings.txtSHeadingLine2
                    acadtext.textLayer = settings.cboHeadingLayer
                    acadtext.textStyle = settings.cboHeadingStyle
                    acadtext.textSize = settings.txtDHeadingHeight
                    acadtext.textAngle = ZERO
                    acadtext.horizontalMode = headingjust
                    acadtext.verticalMode = headingvjust
                    settings.plotobjects.text.Add(acadtext)
                    Dim textthickness As Double
                    Dim textlength As Double
                    Dim ulineleft As Double
                    Dim uLineright As Double

                    ' clsACW.textSize returns the rendered length of the text for this style and
                    ' height through textlength. That length sets the underline's extent.
                    clsACW.textSize(acadtext.text, settings.cboHeadingStyle, settings.txtDHeadingHeight, textlength, textthickness)
                    ' The underline starts at the text anchor and runs along the text.
                    ' Left-justified text runs rightwards, right-justified text runs leftwards,
                    ' and centred text runs half the length each side.
                    Select Case headingjust
                        Case 0 'left

                            ulineleft = acadtext.x
                            uLineright = ulineleft + textlength
                        Case 2 'right

                            ulineleft = acadtext.x
                            uLineright = ulineleft - textlength
                        Case 1 'centre

                            ulineleft = acadtext.x + HALF * textlength
                            uLineright = acadtext.x - HALF * textlength
                    End Select

                    ' The underline sits halfway between the band bottom and the lower line's
                    ' baseline.
                    drawlineunderheading(settings, (settings.bottomLineY + headline1) * HALF, ulineleft, uLineright)
                Else
                    ' This branch has at most one non-empty line, since both being set took the
                    ' branch above. The baseline is placed so the text is vertically centred. For
                    ' example, band 10 and text 2 give bottomLineY + 4.
                    headline1 = settings.bottomLineY + settings._bandHeight / TWO - settings.txtDHeadingHeight / TWO
                    If Trim(settings.txtSHeadingLine1) <> "" Then

                        Dim acadtext = New clsAutocadText
                        acadtext.x = justifiedPointslast
                        acadtext.y = headline1
                        acadtext.text = settings.txtSHeadingLine1
                        acadtext.textLayer = settings.cboHeadingLayer
                        acadtext.textStyle = settings.cboHeadingStyle
                        acadtext.textSize = settings.txtDHeadingHeight
                        acadtext.textAngle = ZERO
                        acadtext.horizontalMode = headingjust
                        acadtext.verticalMode = headingvjust
                        settings.plotobjects.text.Add(acadtext)

                        Dim textthickness As Double
                        Dim textlength As Double
                        Dim ulineleft As Double
                        Dim uLineright As Double

                        clsACW.textSize(acadtext.text, settings.cboHeadingStyle, settings.txtDHeadingHeight, textlength, textthickness)
                        Select Case headingjust
                            Case 0 'left
                                ulineleft = acadtext.x
                                uLineright = ulineleft + textlength
                            Case 2 'right
                                ulineleft = acadtext.x
                                uLineright = ulineleft - textlength
                            Case 1 'centre
                                ulineleft = acadtext.x + HALF * textlength
                                uLineright = acadtext.x - HALF * textlength
                        End Select

                        drawlineunderheading(settings, (settings.bottomLineY + headline1) * HALF, ulineleft, uLineright)
                    End If
                    If Trim(settings.txtSHeadingLine2) <> "" Then
                        Dim acadtext = New clsAutocadText
                        acadtext.x = justifiedPointslast
                        acadtext.y = headline1
                        acadtext.text = settings.txtSHeadingLine2
                        acadtext.textLayer = settings.cboHeadingLayer
                        acadtext.textStyle = settings.cboHeadingStyle
                        acadtext.textSize = settings.txtDHeadingHeight
                        acadtext.textAngle = ZERO
                        acadtext.horizontalMode = headingjust
                        acadtext.verticalMode = headingvjust
                        settings.plotobjects.text.Add(acadtext)

                        Dim textthickness As Double
                        Dim textlength As Double
                        Dim ulineleft As Double
                        Dim uLineright As Double

                        clsACW.textSize(acadtext.text, settings.cboHeadingStyle, settings.txtDHeadingHeight, textlength, textthickness)
                        Select Case headingjust
                            Case 0 'left
                                ulineleft = acadtext.x
                                uLineright = ulineleft + textlength
                            Case 2 'right
                                ulineleft = acadtext.x
                                uLineright = ulineleft - textlength
                            Case 1 'centre
                                ulineleft = acadtext.x + HALF * textlength
                                uLineright = acadtext.x - HALF * textlength
                        End Select

                        drawlineunderheading(settings, (settings.bottomLineY + headline1) * HALF, ulineleft, uLineright)
                    End If
                End If
            Else ' rotatetext option set
                ' Rotated headings are turned HALF * PI, reading upwards, and each non-empty
                ' trimmed line becomes one column of text.
                Dim ulist As New List(Of verticaltextstuff)
                If Trim(settings.txtSHeadingLine1) <> "" Then
                    Dim uheadingStuff As New verticaltextstuff
                    uheadingStuff.text = Trim(settings.txtSHeadingLine1)
                    ulist.Add(uheadingStuff)
                End If
                If Trim(settings.txtSHeadingLine2) <> "" Then
                    Dim uheadingstuff As New verticaltextstuff
                    uheadingstuff.text = Trim(settings.txtSHeadingLine2)
                    ulist.Add(uheadingstuff)
                End If

                Dim headingjust As Integer = 0
                Dim headingvjust As Integer = 0
                Dim justifiedPointslast As Double = settings.bottomLineY + settings.headingCLearance + headingSpaceheight

                ' The same justification codes now act along y. 1 is measured up from bottomLineY,
                ' 3 is measured down from topLineY, and anything else uses the band's mid-height.
                If headingsOverRide IsNot Nothing Then
                    If (headingsOverRide.optJustification = 1) Then
                        headingSpaceheight = headingsOverRide.txtDOffsetFromBorder
                        headingjust = 0
                        justifiedPointslast = settings.bottomLineY + settings.headingCLearance + headingSpaceheight
                    ElseIf (headingsOverRide.optJustification = 3) Then
                        headingSpaceheight = headingsOverRide.txtDOffsetFromBorder
                        headingjust = 2
                        justifiedPointslast = settings.topLineY - settings.headingCLearance - headingSpaceheight
                    Else
                        headingjust = 1
                        justifiedPointslast = (settings.bottomLineY + settings.topLineY) / TWO
                    End If
                End If

                ' No text lines means nothing is placed. More than two cannot occur, since only
                ' two headings are collected.
                Select Case ulist.Count



                    Case 0

                    Case 1
                        ' The baseline goes at the centre of the heading column, excluding
                        ' framegap, plus half the text height. This centres the glyphs, which
                        ' extend to the left of the baseline when rotated.
                        Dim xvalue As Double = settings.leftHandPt + (settings.leftxoffset - settings.leftHandPt - framegap) / TWO + settings.txtDHeadingHeight / TWO
                        Dim utext As String = ulist(0).text
                        Dim acadtext As New clsAutocadText
                        acadtext.y = justifiedPointslast
                        acadtext.x = xvalue
                        acadtext.text = utext
                        acadtext.textLayer = settings.cboHeadingLayer
                        acadtext.textStyle = settings.cboHeadingStyle
                        acadtext.textSize = settings.txtDHeadingHeight
                        acadtext.textAngle = HALF * PI
                        acadtext.horizontalMode = headingjust
                        acadtext.verticalMode = headingvjust
                        settings.plotobjects.text.Add(acadtext)
                        Dim textthickness As Double
                        Dim textlength As Double
                        Dim ulineleft As Double
                        Dim uLineright As Double

                        clsACW.textSize(acadtext.text, settings.cboHeadingStyle, settings.txtDHeadingHeight, textlength, textthickness)
                        ' For rotated text the underline extent is measured along y, with the same
                        ' left, right and centre rules as horizontal text.
                        Select Case headingjust
                            Case 0 'left
                                ulineleft = acadtext.y
                                uLineright = ulineleft + textlength
                            Case 2 'right
                                ulineleft = acadtext.y
                                uLineright = ulineleft - textlength
                            Case 1 'centre
                                ulineleft = acadtext.y + HALF * textlength
                                uLineright = acadtext.y - HALF * textlength
                        End Select
                        ' The underline line runs vertically, halfway between the baseline and the
                        ' heading's right edge.
                        drawlineunderheadingV(settings, (settings.leftxoffset - framegap + xvalue) * HALF, ulineleft, uLineright)

                    Case 2
                        ' The column width minus framegap is split into three gaps. For example,
                        ' leftHandPt -22, leftxoffset 0, framegap 1 and text height 2 give a gap
                        ' of 7. The baselines then fall at -14 and -7, when TWO is 2.
                        Dim headinggap As Double = (settings.leftxoffset - settings.leftHandPt - framegap) / 3
                        For loopcounter = 0 To 1
                            Dim xvalue As Double = settings.leftHandPt + headinggap * (loopcounter + 1) + settings.txtDHeadingHeight / TWO
                            Dim utext As String = ulist(loopcounter).text
                            Dim acadtext As New clsAutocadText
                            acadtext.y = justifiedPointslast
                            acadtext.x = xvalue
                            acadtext.text = utext
                            acadtext.textLayer = settings.cboHeadingLayer
                            acadtext.textStyle = settings.cboHeadingStyle
                            acadtext.textSize = settings.txtDHeadingHeight
                            acadtext.textAngle = HALF * PI
                            acadtext.horizontalMode = headingjust
                            acadtext.verticalMode = headingvjust
                            settings.plotobjects.text.Add(acadtext)
                            Dim textthickness As Double
                            Dim textlength As Double
                            Dim ulineleft As Double
                            Dim uLineright As Double

                            clsACW.textSize(acadtext.text, settings.cboHeadingStyle, settings.txtDHeadingHeight, textlength, textthickness)
                            Select Case headingjust
                                Case 0 'left
                                    ulineleft = acadtext.y
                                    uLineright = ulineleft + textlength
                                Case 2 'right
                                    ulineleft = acadtext.y
                                    uLineright = ulineleft - textlength
                                Case 1 'centre
                                    ulineleft = acadtext.y + HALF * textlength
                                    uLineright = acadtext.y - HALF * textlength
                            End Select
                            Dim rightedge As Double = settings.leftxoffset - framegap
                            ' For the first column, the underline's right limit is the glyph edge
                            ' of the second column (-9 in the example), so the underline falls
                            ' between the two texts at -11.5. The second column uses the heading's
                            ' right edge, giving -4.
                            If loopcounter = 0 Then rightedge = xvalue + headinggap - settings.txtDHeadingHeight
                            drawlineunderheadingV(settings, (rightedge + xvalue) * HALF, ulineleft, uLineright)

                        Next
                End Select

            End If

        End If
' Label reached when a mode has finished drawing, skipping the remaining heading work.
finishHeadingNowLikely:
    End Sub

    ''' <summary>
    ''' Each frame helper adds one line on cboLineWorkLayer through plotobjects.linesADD, spanning
    ''' bottomLineY to topLineY or one of those levels. Callers here ignore the returned value.
    ''' </summary>
    Public Function leftHeadingVertical(settings As clsProfilePlotHeadingValues, skipit As Boolean) As clsAutocadLine
        If skipit Then Exit Function
        Dim lline = New clsAutocadLine
        lline.lineLayer = settings.cboLineWorkLayer
        lline.x1 = settings.leftHandPt
        lline.x2 = settings.leftHandPt
        lline.y1 = settings.bottomLineY
        lline.y2 = settings.topLineY
        settings.plotobjects.linesADD(lline)

    End Function


    ''' <summary>
    ''' The heading's right edge is drawn at leftxoffset - gap, so a nonzero gap leaves a strip
    ''' between it and the body's left edge.
    ''' </summary>
    Public Function rightHeadingVertical(settings As clsProfilePlotHeadingValues, skipit As Boolean, gap As Double) As clsAutocadLine
        If skipit Then Exit Function
        Dim lline = New clsAutocadLine
        lline.lineLayer = settings.cboLineWorkLayer
        lline.x1 = settings.leftxoffset - gap
        lline.x2 = settings.leftxoffset - gap
        lline.y1 = settings.bottomLineY
        lline.y2 = settings.topLineY
        settings.plotobjects.linesADD(lline)

    End Function

    Public Function bodyLeftVertical(settings As clsProfilePlotHeadingValues, skipit As Boolean) As clsAutocadLine
        If skipit Then Exit Function
        Dim lline = New clsAutocadLine
        lline.lineLayer = settings.cboLineWorkLayer
        lline.x1 = settings.leftxoffset
        lline.x2 = settings.leftxoffset
        lline.y1 = settings.bottomLineY
        lline.y2 = settings.topLineY
        settings.plotobjects.linesADD(lline)

    End Function

    ''' <summary>
    ''' The body's right edge is at rightXOffset; the body spans leftxoffset to rightXOffset.
    ''' </summary>
    Public Function bodyrightMostVertical(settings As clsProfilePlotHeadingValues, skipit As Boolean) As clsAutocadLine
        If skipit Then Exit Function
        Dim lline = New clsAutocadLine
        lline.lineLayer = settings.cboLineWorkLayer
        lline.x1 = settings.rightXOffset
        lline.x2 = settings.rightXOffset
        lline.y1 = settings.bottomLineY
        lline.y2 = settings.topLineY
        settings.plotobjects.linesADD(lline)

    End Function

    ''' <summary>
    ''' Runs from the heading's right edge, leftxoffset - gap, back to leftHandPt at the band's
    ''' bottom.
    ''' </summary>
    Public Function headingBottom(settings As clsProfilePlotHeadingValues, skipit As Boolean, gap As Double) As clsAutocadLine
        If skipit Then Exit Function
        Dim lline = New clsAutocadLine
        lline.lineLayer = settings.cboLineWorkLayer
        lline.x1 = settings.leftxoffset - gap
        lline.x2 = settings.leftHandPt
        lline.y1 = settings.bottomLineY
        lline.y2 = settings.bottomLineY
        settings.plotobjects.linesADD(lline)

    End Function


    ''' <summary>
    ''' Mirrors headingBottom at topLineY.
    ''' </summary>
    Public Function headingTop(settings As clsProfilePlotHeadingValues, skipit As Boolean, gap As Double) As clsAutocadLine
        If skipit Then Exit Function
        Dim lline = New clsAutocadLine
        lline.lineLayer = settings.cboLineWorkLayer
        lline.x1 = ZERO + settings.leftxoffset - gap
        lline.x2 = settings.leftHandPt
        lline.y1 = settings.topLineY
        lline.y2 = settings.topLineY
        settings.plotobjects.linesADD(lline)

    End Function


    ''' <summary>
    ''' Covers only the body width, so the heading column's bottom edge needs headingBottom.
    ''' </summary>
    Public Function bodyBottom(settings As clsProfilePlotHeadingValues, skipit As Boolean) As clsAutocadLine
        If skipit Then Exit Function
        Dim lline = New clsAutocadLine
        lline.lineLayer = settings.cboLineWorkLayer
        lline.x1 = ZERO + settings.leftxoffset
        lline.x2 = settings.rightXOffset
        lline.y1 = settings.bottomLineY
        lline.y2 = settings.bottomLineY
        settings.plotobjects.linesADD(lline)


    End Function
    ''' <summary>
    ''' Also used alone by drawDatumLine.
    ''' </summary>
    Public Function bodyTop(settings As clsProfilePlotHeadingValues, skipit As Boolean) As clsAutocadLine
        If skipit Then Exit Function
        Dim lline = New clsAutocadLine
        lline.lineLayer = settings.cboLineWorkLayer
        lline.x1 = ZERO + settings.leftxoffset
        lline.x2 = settings.rightXOffset
        lline.y1 = settings.topLineY
        lline.y2 = settings.topLineY
        settings.plotobjects.linesADD(lline)


    End Function
    ''' <summary>
    ''' Holds one trimmed heading line for the rotated layout; only text is filled in and read.
    ''' </summary>
    Private Class verticaltextstuff
        Public x As Double
        Public y As Double
        Public text As String

    End Class

    ''' <summary>
    ''' A blank cboSampleLayer turns underlines off. Lines go straight into plotobjects.lines on
    ''' that layer, rather than through linesADD like the frame lines.
    ''' </summary>
    Public Sub drawlineunderheading(settings As clsProfilePlotHeadingValues, yvalue As Double, x1 As Double, x2 As Double)
        If Trim(settings.cboSampleLayer) = "" Then Exit Sub
        Dim lline = New clsAutocadLine
        lline.y1 = yvalue
        lline.y2 = yvalue
        Dim sectionspacing = settings.leftxoffset - settings.leftHandPt

        lline.x1 = x1
        lline.x2 = x2

        lline.lineLayer = settings.cboSampleLayer
        settings.plotobjects.lines.Add(lline)


    End Sub
    ''' <summary>
    ''' Vertical counterpart used for rotated headings: xvalue is fixed and y1 to y2 is the measured
    ''' text extent.
    ''' </summary>
    Public Sub drawlineunderheadingV(settings As clsProfilePlotHeadingValues, xvalue As Double, y1 As Double, y2 As Double)
        If Trim(settings.cboSampleLayer) = "" Then Exit Sub
        Dim lline = New clsAutocadLine
        lline.x1 = xvalue
        lline.x2 = xvalue
        lline.y1 = y1
        lline.y2 = y2
        lline.lineLayer = settings.cboSampleLayer
        settings.plotobjects.lines.Add(lline)


    End Sub

End Module

' Models one vertical curve of a road profile between startCh and endCh and turns it into drawing
' objects and label text. plotToSchematic draws a sine-shaped arc between two band heights and
' stacks radius and length labels at its middle. plot samples levels from plotSetting.vc along the
' curve and appends them to the shared profile polyline. The label methods each walk a list of
' configured items, build strings from values that plotsettings.vc returns for ipNo, and emit
' clsAutocadText objects, merging flagged items into the previous text. Because Option Compare
' Text is on, every Select Case on item names matches without regard to case.
Option Compare Text
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Public Class clsFrmVCElementVC
    Implements IprofilePlotElements
    ''' <summary>
    ''' Chainage where the curve begins; together with endCh it sets the clipping range, the
    ''' schematic span and the start and end labels.
    ''' </summary>
    Public startCh As Double
    Public endCh As Double
    Public mFact As Double
    Public vcA As Double
    Public vcB As Double
    Public vcC As Double
    ''' <summary>
    ''' Chainage and level of the intersection point; used for the IP labels, the secant height and
    ''' the middle vertex of the tangent polyline.
    ''' </summary>
    Public ipChainage As Double
    Public ipLevel As Double
    ''' <summary>
    ''' Key passed to plotsettings.vc.getIP and GetHiLow, so it must be set before any label method
    ''' or maxmin is called.
    ''' </summary>
    Public ipNo As Integer
    ''' <summary>
    ''' Chooses the schematic arc direction: a sag dips from uppery toward lowery, a crest rises
    ''' from lowery toward uppery.
    ''' </summary>
    Public isSag As Boolean
    ''' <summary>
    ''' Divisor for the schematic radius label, |curveLength / acg|; when it is zero the radius
    ''' label is left out.
    ''' </summary>
    Public acg As Double
    Public curveLength As Double
    Public Sub New()
    End Sub
    ''' <summary>
    ''' cx1 and cx2 are the visible chainage limits within the curve, and lowery and uppery bound
    ''' the band in which the arc is drawn.
    ''' </summary>
    Public Sub plotToSchematic(xscale As Double, xoffset As Double, cx1 As Double, cx2 As Double, lowery As Double, uppery As Double, textoffset As Double, plotobjects As clsMyObjectCollection, data As clsFrmProfVCSchematic25Data) Implements IprofilePlotElements.plotToSchematic
        Dim p1x As Double = modstandardroutines.plotmm(startCh, 0, xoffset, xscale)
        Dim p2x As Double = modstandardroutines.plotmm(endCh, 0, xoffset, xscale)
        Dim increment As Double = 0.05
        ' Converts the visible limits to fractions of the curve span, e.g. startCh 100, endCh 200,
        ' cx1 120, cx2 180 gives 0.2 and 0.8.
        Dim curvex1 As Double = (cx1 - startCh) / (endCh - startCh)
        Dim curvex2 As Double = (cx2 - startCh) / (endCh - startCh)
        Dim points As New List(Of BelneNia)
        Dim dx As Double = p2x - p1x
        Dim dy As Double = uppery - lowery
        Dim thereY As Double
        ' For a sag the base is the upper edge and dy is negated, so sin() pulls the arc downward;
        ' the same thereY later anchors the text stack.
        If isSag Then
            dy = -dy
            thereY = uppery
        Else
            thereY = lowery
        End If
        Dim p As BelneNia
        ' Samples at steps of 0.05 from curvex1. The y offset is dy * sin(fraction * pi), which is
        ' zero at both ends and largest at mid-span. With 0.2 to 0.8 the points run 0.2, 0.25, ...
        ' and, once the step passes 0.8, an exact end point at 0.8 is added before leaving.
        ' Twenty-five steps cover a fraction range of up to 1.2, so a full 0 to 1 span is always
        ' reached.
        For count As Integer = 1 To 25
            p = New BelneNia
            p.X = p1x + curvex1 * dx
            p.Y = thereY + dy * Math.Sin(curvex1 * Math.PI)
            points.Add(p)
            curvex1 += increment
            If curvex1 > curvex2 Then
                p = New BelneNia
                p.X = p1x + (curvex2) * dx
                p.Y = thereY + dy * Math.Sin((curvex2) * Math.PI)
                points.Add(p)
                Exit For
            End If
        Next
        Dim poly As clsAutocadLine
        ' Joins consecutive points into separate line segments; with fewer than two points no
        ' segment is produced.
        For i As Integer = 0 To points.Count - 2
            poly = New clsAutocadLine
            poly.x1 = points(i).X
            poly.y1 = points(i).Y
            poly.x2 = points(i + 1).X
            poly.y2 = points(i + 1).Y
            plotobjects.lines.Add(poly)
        Next

        'now vc text
        Dim text As clsAutocadText = Nothing
        Dim vcText As New List(Of clsAutocadText)
        Dim tStr As String = ""
        ' Only the "Radius" and "Length" schematic items produce text; any other item name gives
        ' an empty string and is skipped.
        For Each item As clsFrmProfLevelsVC0 In data.curvetext
            Select Case item.itemNo
                Case "Radius"
                    If Me.acg <> 0 Then
                        Dim r As Double = Math.Abs(Me.curveLength / Me.acg)
                        tStr = item.prefix & Trim(myUtility.fPbFormat(r, 10, item.decimals)) & item.suffix
                    Else
                        tStr = ""
                    End If
                Case "Length"
                    ' The length label is the chainage span and is omitted when the span is 0.01
                    ' or less.
                    If Math.Abs(endCh - startCh) > 0.01 Then
                        tStr = item.prefix & Trim(myUtility.fPbFormat(endCh - startCh, 10, item.decimals)) & item.suffix
                    Else
                        tStr = ""
                    End If
                Case Else
                    tStr = ""
            End Select

            If Trim(tStr) <> "" Then
                ' Empty labels never reach the stack; each kept label uses the schematic default
                ' layer, style and text height.
                addtostack(vcText, text, item, tStr, data.cboTextLayerDefault, data.cboTextStyleDefault, CDbl(data.txtDDefaultTextHeight))
            End If
        Next
        'we have a bunch of text to layout and then stack - depends on style
        Dim counter As Double = 0
        ' Labels are centred horizontally on the visible part of the curve, not on the whole
        ' curve.
        Dim xMid As Double = (cx1 + cx2) * 0.5
        p1x = modstandardroutines.plotmm(xMid, 0, xoffset, xscale)
        Dim yMid As Double = (uppery + lowery) * 0.5
        ' "Stack Top/Bottom" places the stack on the arc's base line, below it for a sag and above
        ' it for a crest; "Stack Central" places it above the band's mid-height. Any other setting
        ' places no text.
        Select Case data.cboTextSTackCurve
            Case "Stack Top/Bottom"
                If isSag Then
                    modstandardroutines.arrangeTextStackBelow(p1x, thereY, textoffset, vcText, plotobjects, counter)
                Else
                    modstandardroutines.arrangeTextStackAbove(p1x, thereY, textoffset, vcText, plotobjects, counter)
                End If
            Case "Stack Central"
                modstandardroutines.arrangeTextCentralAbove(p1x, yMid, textoffset, vcText, plotobjects, counter)

        End Select
    End Sub
    ''' <summary>
    ''' Builds the IP labels. getIP supplies grade in (ipx), grade out (ipy) and curve length (ipk)
    ''' as they are used below, and GetHiLow supplies the high/low chainage, its level and a type of
    ''' 1 for sag, 2 for crest.
    ''' </summary>
    Public Sub plotCurveText(plotsettings As clsFrmProfilePlotCommonData, vcItems As List(Of clsFrmProfLevelsVC0), layer As String, style As String, ht As Double, text As List(Of clsAutocadText), lines As List(Of clsAutocadLine))
        Dim no As clsAutocadText = Nothing
        Dim tStr As String = ""
        Dim ipx, ipy, ipk, vclev1, vclev2 As Double
        Dim ipType As Integer
        Dim prevtext As clsAutocadText = Nothing
        plotsettings.vc.getIP(ipNo, ipx, ipy, ipk, "A")
        plotsettings.vc.GetHiLow(ipNo, vclev1, vclev2, ipType)
        For Each item As clsFrmProfLevelsVC0 In vcItems
            ' Items whose chkActive is not "1" are ignored entirely, including line items.
            If item.chkActive = "1" Then
                tStr = ""
                Select Case item.itemNo
                    ' Only the x range is filled in; the line's y values are left at their
                    ' defaults for the caller to set.
                    Case "IP: Draw Line"
                        Dim line As New clsAutocadLine
                        line.x1 = startChainage()
                        line.x2 = endChainage()
                        If Trim(item.overRideLayer) <> "" Then
                            line.lineLayer = item.overRideLayer
                        Else
                            line.lineLayer = layer
                        End If
                        lines.Add(line)


                    Case "Tang: Grades"
                        'no label - already done
                    Case "IP: VC Length"
                        ' Curve lengths of 0.001 or less are treated as no curve and give no
                        ' label.
                        If ipk > 0.001 Then
                            tStr = item.prefix & Trim(myUtility.fPbFormat(ipk, 12, item.decimals)) & item.suffix
                        End If
                    Case "IP: VC IP Sta", "IP: VC IP Ch"
                        ' Chainage formatting goes through makeChString with the annotation
                        ' settings held in zdat.myDefaults.
                        tStr = item.prefix & makeChString(ipChainage, zdat.myDefaults.txtSCHFAnnoP, zdat.myDefaults.txtSCHFAnnoS, zdat.myDefaults.txtSCHFAnnoSym, item.decimals, "Yes", "Tes") & item.suffix
                    Case "IP: VC IP Elev", "IP: VC IP Level"
                        tStr = item.prefix & Trim(myUtility.fPbFormat(ipLevel, 12, item.decimals)) & item.suffix
                    Case "IP: VC Start Sta", "IP: VC Start Ch"
                        tStr = item.prefix & Trim(myUtility.fPbFormat(startChainage(), 12, item.decimals)) & item.suffix
                    Case "IP: VC End Sta", "IP: VC End Ch"
                        tStr = item.prefix & Trim(myUtility.fPbFormat(endChainage(), 12, item.decimals)) & item.suffix
                    Case "IP: VC Sag Sta", "IP: VC Sag Ch"
                        ' Sag and crest labels are exclusive: only the one matching the type from
                        ' GetHiLow is written, and a type of 0 writes neither.
                        If ipType = 1 Then
                            tStr = item.prefix & Trim(myUtility.fPbFormat(vclev1, 10, item.decimals)) & item.suffix
                        End If
                    Case "IP: VC Sag Elev", "IP: VC Sag Level"
                        If ipType = 1 Then
                            tStr = item.prefix & Trim(myUtility.fPbFormat(vclev2, 10, item.decimals)) & item.suffix
                        End If
                    Case "IP: VC Crest Sta", "IP: VC Crest Ch"
                        If ipType = 2 Then
                            tStr = item.prefix & Trim(myUtility.fPbFormat(vclev1, 10, item.decimals)) & item.suffix
                        End If
                    Case "IP: VC Crest Elev", "IP: VC Crest Level"
                        If ipType = 2 Then
                            tStr = item.prefix & Trim(myUtility.fPbFormat(vclev2, 10, item.decimals)) & item.suffix
                        End If
                    Case "IP: VC Radius"
                        ' Radius is length over the grade difference, e.g. ipk 100 with grades
                        ' -0.02 and 0.03 gives 100 / 0.05 = 2000; equal grades give no label.
                        If ipy <> ipx Then
                            Dim r As Double = Math.Abs(ipk / (ipy - ipx))
                            tStr = item.prefix & Trim(myUtility.fPbFormat(r, 10, item.decimals)) & item.suffix
                        End If
                    ' K is length per percent of grade change; the same example gives d = 5 and K
                    ' = 100 / 5 = 20, with no label when the grades match.
                    Case "IP: VC K"
                        Dim d As Double = (ipy - ipx) * 100
                        If d <> 0 Then
                            Dim k As Double = ipk / Math.Abs(d)
                            tStr = item.prefix & Trim(myUtility.fPbFormat(k, 10, item.decimals)) & item.suffix
                        End If
                    Case "IP: Grade In%"
                        tStr = item.prefix & Trim(myUtility.fPbFormat(ipx * 100, 12, item.decimals)) & item.suffix
                    Case "IP: Grade Out%"
                        tStr = item.prefix & Trim(myUtility.fPbFormat(ipy * 100, 12, item.decimals)) & item.suffix
                    ' Signed percentage grade change, e.g. 0.03 - (-0.02) gives 5; unlike radius
                    ' and K it is written even when zero.
                    Case "IP: Grade Change"
                        Dim d As Double = (ipy - ipx) * 100
                        tStr = item.prefix & Trim(myUtility.fPbFormat(d, 12, item.decimals)) & item.suffix
                    Case "IP: Secant Ht"
                        If ipk > 0.0001 Then
                            Dim curveheight As Double
                            Dim tangentlevel As Double
                            Dim dumLevel As Double
                            Dim dum As Integer
                            Dim dum1 As Integer
                            Dim dum2 As Boolean
                            ' Only the first level output of getLevel at the IP chainage is used;
                            ' the gap to ipLevel is scaled by 100, e.g. 50.00 and 49.75 give 25.
                            plotsettings.vc.getLevel(ipChainage, tangentlevel, dumLevel, dum, dum1, dum2)
                            curveheight = Math.Abs(ipLevel - tangentlevel) * 100
                            tStr = item.prefix & Trim(myUtility.fPbFormat(curveheight, 10, item.decimals)) & item.suffix
                        End If
                    Case "IP: Secant Length"
                        ' Since r is ipk / |ipy - ipx|, the result reduces to ipk / 2, e.g. 100
                        ' gives 50; the grade check keeps the division away from zero.
                        If ipk > 0.0001 And ipx <> ipy Then
                            Dim r As Double = Math.Abs(ipk / (ipy - ipx))
                            Dim secantTangentLength As Double = Math.Abs(ipx - ipy) * r / 2
                            tStr = item.prefix & Trim(myUtility.fPbFormat(secantTangentLength, 10, item.decimals)) & item.suffix
                        End If
                    ' These item names are matched so they fall through with an empty string,
                    ' leaving their text to the other label methods.
                    Case "VC: Start Sta", "VC: Start Ch"
                        'no label - already done
                    Case "VC: Start Elev", "VC: Start Level"
                        'no label - already done
                    Case "VC: Try Inside"
                        'no label - already done
                    Case "VC: End Sta", "VC: End Ch"
                        'no label - already done
                    Case "VC: End Elev", "VC: End Level"
                        'no label - already done
                    Case "HILO: Type"
                        'no label - already done
                    Case "HILO: Sta", "HILO: Chn"
                        'no label - already done
                    Case "HILO: Elev", "HILO: Level"
                        'no label - already done
                End Select
                ' A merged item is appended to the last text created with no separator, so a run
                ' of merged items all extends one text. A merged item with no earlier text starts
                ' a new one. Layer override and text height override apply only when a new text is
                ' created, and a height of 0.0001 or less falls back to ht.
                If Trim(tStr) <> "" Then
                    If item.chkMerge = "1" And prevtext IsNot Nothing Then
                        prevtext.text &= tStr
                    Else
                        no = New clsAutocadText
                        text.Add(no)
                        no.text = tStr
                        If Trim(item.overRideLayer) = "" Then
                            no.textLayer = layer
                        Else
                            no.textLayer = item.overRideLayer
                        End If
                        no.textStyle = style
                        If item.textHt > 0.0001 Then
                            no.textSize = item.textHt
                        Else
                            no.textSize = ht
                        End If
                        prevtext = no
                    End If
                End If
            End If

        Next

    End Sub
    ''' <summary>
    ''' Produces only the IP line for an active "IP: Draw Line" item; no text is added to the text
    ''' list.
    ''' </summary>
    Public Sub plotCurveLine(plotsettings As clsFrmProfilePlotCommonData, vcItems As List(Of clsFrmProfLevelsVC0), layer As String, style As String, ht As Double, text As List(Of clsAutocadText), lines As List(Of clsAutocadLine))
        Dim no As clsAutocadText = Nothing
        Dim tStr As String = ""
        Dim ipx, ipy, ipk, vclev1, vclev2 As Double
        Dim ipType As Integer
        Dim prevtext As clsAutocadText = Nothing
        plotsettings.vc.getIP(ipNo, ipx, ipy, ipk, "A")
        plotsettings.vc.GetHiLow(ipNo, vclev1, vclev2, ipType)
        For Each item As clsFrmProfLevelsVC0 In vcItems
            If item.chkActive = "1" Then
                tStr = ""
                Select Case item.itemNo
                    Case "IP: Draw Line"
                        Dim line As New clsAutocadLine
                        line.x1 = startChainage()
                        line.x2 = endChainage()
                        If Trim(item.overRideLayer) <> "" Then
                            line.lineLayer = item.overRideLayer
                        Else
                            line.lineLayer = layer
                        End If
                        lines.Add(line)

                End Select

            End If

        Next

    End Sub

    ''' <summary>
    ''' moveinsideifoverlap is ByRef: it is reset to False on entry and returned True only when an
    ''' active "VC: Try Inside" item is present.
    ''' </summary>
    Public Sub plotVCStart(plotsettings As clsFrmProfilePlotCommonData, vcItems As List(Of clsFrmProfLevelsVC0), layer As String, style As String, ht As Double, text As List(Of clsAutocadText), ByRef moveinsideifoverlap As Boolean, lines As List(Of clsAutocadLine))
        Dim no As clsAutocadText = Nothing
        Dim prevtext As clsAutocadText = Nothing
        Dim tStr As String = ""
        moveinsideifoverlap = False
        For Each item As clsFrmProfLevelsVC0 In vcItems
            If item.chkActive = "1" Then
                tStr = ""
                Select Case item.itemNo
                    Case "VC: Start Sta", "VC: Start Ch"
                        tStr = item.prefix & Trim(myUtility.fPbFormat(startCh, 10, item.decimals)) & item.suffix

                    Case "VC: Start Elev", "VC: Start Level"
                        Dim r1 As Double
                        Dim r2 As Double
                        Dim r3 As Integer
                        Dim r4 As Integer
                        Dim r5 As Boolean
                        ' The fifth output of getLevel controls the label: a start level is
                        ' written only when it comes back False.
                        plotsettings.vc.getLevel(startCh, r1, r2, r3, r4, r5)
                        If r5 = False Then
                            tStr = item.prefix & Trim(myUtility.fPbFormat(r1, 10, item.decimals)) & item.suffix
                        End If
                    Case "VC: Try Inside"
                        moveinsideifoverlap = True

                    Case "VC: Start Line"
                        Dim line As New clsAutocadLine
                        ' Only the start chainage is set on the marker line; the rest is left for
                        ' the caller to fill in.
                        line.x1 = startCh

                        ' Unlike the text branch below, this override test does not trim, so a
                        ' layer made only of spaces is used as given.
                        If item.overRideLayer <> "" Then
                            line.lineLayer = item.overRideLayer
                        Else
                            line.lineLayer = layer
                        End If
                        lines.Add(line)
                End Select
                If Trim(tStr) <> "" Then
                    If item.chkMerge = "1" And prevtext IsNot Nothing Then
                        prevtext.text &= tStr
                    Else
                        no = New clsAutocadText
                        text.Add(no)
                        no.text = tStr
                        If Trim(item.overRideLayer) = "" Then
                            no.textLayer = layer
                        Else
                            no.textLayer = item.overRideLayer
                        End If
                        no.textStyle = style
                        If item.textHt > 0.0001 Then
                            no.textSize = item.textHt
                        Else
                            no.textSize = ht
                        End If
                        prevtext = no
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors plotVCStart for the end of the curve, without the move-inside flag.
    ''' </summary>
    Public Sub plotVCEnd(plotsettings As clsFrmProfilePlotCommonData, vcItems As List(Of clsFrmProfLevelsVC0), layer As String, style As String, ht As Double, text As List(Of clsAutocadText), lines As List(Of clsAutocadLine))
        Dim no As clsAutocadText = Nothing
        Dim tStr As String = ""
        Dim prevtext As clsAutocadText = Nothing
        Dim ipx, ipy, ipk, vclev1, vclev2 As Double
        Dim ipType As Integer
        plotsettings.vc.getIP(ipNo, ipx, ipy, ipk, "A")
        plotsettings.vc.GetHiLow(ipNo, vclev1, vclev2, ipType)

        For Each item As clsFrmProfLevelsVC0 In vcItems
            If item.chkActive = "1" Then
                tStr = ""
                Select Case item.itemNo
                    Case "VC: End Sta", "VC: End Ch"
                        tStr = item.prefix & Trim(myUtility.fPbFormat(endCh, 10, item.decimals)) & item.suffix

                    Case "VC: End Elev", "VC: End Level"
                        Dim r1 As Double
                        Dim r2 As Double
                        Dim r3 As Integer
                        Dim r4 As Integer
                        Dim r5 As Boolean
                        ' As for the start, the end level is labelled only when the fifth output
                        ' of getLevel is False.
                        plotsettings.vc.getLevel(endCh, r1, r2, r3, r4, r5)
                        If r5 = False Then
                            tStr = item.prefix & Trim(myUtility.fPbFormat(r1, 10, item.decimals)) & item.suffix
                        End If

                    Case "VC: End Line"
                        Dim line As New clsAutocadLine
                        line.x1 = endCh

                        If item.overRideLayer <> "" Then
                            line.lineLayer = item.overRideLayer
                        Else
                            line.lineLayer = layer
                        End If
                        lines.Add(line)
                End Select
                If Trim(tStr) <> "" Then
                    If item.chkMerge = "1" And prevtext IsNot Nothing Then
                        prevtext.text &= tStr
                    Else
                        no = New clsAutocadText
                        text.Add(no)
                        no.text = tStr
                        If Trim(item.overRideLayer) = "" Then
                            no.textLayer = layer
                        Else
                            no.textLayer = item.overRideLayer
                        End If
                        no.textStyle = style
                        If item.textHt > 0.0001 Then
                            no.textSize = item.textHt
                        Else
                            no.textSize = ht
                        End If
                        prevtext = no
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Here the GetHiLow outputs are read as the high/low point's chainage and level plus a type of
    ''' 0 for none, 1 for sag and 2 for crest.
    ''' </summary>
    Public Sub plotVCHiLo(plotsettings As clsFrmProfilePlotCommonData, vcItems As List(Of clsFrmProfLevelsVC0), layer As String, style As String, ht As Double, text As List(Of clsAutocadText))
        Dim no As clsAutocadText = Nothing
        Dim tStr As String = ""
        Dim prevtext As clsAutocadText = Nothing
        Dim ipx, ipy, ipk As Double
        Dim vcChn, vcLev As Double
        Dim ipType As Integer
        plotsettings.vc.getIP(ipNo, ipx, ipy, ipk, "A")
        plotsettings.vc.GetHiLow(ipNo, vcChn, vcLev, ipType)

        For Each item As clsFrmProfLevelsVC0 In vcItems
            If item.chkActive = "1" Then
                tStr = ""
                Select Case item.itemNo
                    Case "HILO: Type"
                        ' A type of 0 or any other value leaves the type label empty, so it is not
                        ' emitted.
                        Select Case ipType
                            Case 0
                                'no text
                            Case 1
                                tStr = item.prefix & "Sag" & item.suffix

                            Case 2
                                tStr = item.prefix & "Crest" & item.suffix
                        End Select
                    Case "HILO: Sta", "HILO: Chn"
                        ' Chainage and level of the high/low point are written only when a sag or
                        ' crest exists.
                        If ipType > 0 Then
                            tStr = item.prefix & Trim(myUtility.fPbFormat(vcChn, 10, item.decimals)) & item.suffix
                        End If

                    Case "HILO: Elev", "HILO: Level"
                        If ipType > 0 Then
                            tStr = item.prefix & Trim(myUtility.fPbFormat(vcLev, 10, item.decimals)) & item.suffix
                        End If
                End Select
                If Trim(tStr) <> "" Then
                    If item.chkMerge = "1" And prevtext IsNot Nothing Then
                        prevtext.text &= tStr
                    Else
                        no = New clsAutocadText
                        text.Add(no)
                        no.text = tStr
                        If Trim(item.overRideLayer) = "" Then
                            no.textLayer = layer
                        Else
                            no.textLayer = item.overRideLayer
                        End If
                        no.textStyle = style
                        If item.textHt > 0.0001 Then
                            no.textSize = item.textHt
                        Else
                            no.textSize = ht
                        End If
                        prevtext = no
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills apoly with the two tangent legs: curve start, IP and curve end, clipped to the plot
    ''' range. Items are processed whether or not chkActive is set.
    ''' </summary>
    Public Sub plotIPToTangent(plotsetting As clsFrmProfilePlotCommonData, vcItems As List(Of clsFrmProfLevelsVC0), layer As String, style As String, ht As Double, text As List(Of clsAutocadText), apoly As clsAutocadPolyLine)
        For Each item As clsFrmProfLevelsVC0 In vcItems
            Select Case item.itemNo
                Case "Tang: Line to IP"
                    ' The arrays are used from index 1 to 3, leaving index 0 at zero, to match
                    ' what clipper expects.
                    Dim tx(3) As Double
                    Dim ty(3) As Double
                    Dim dum1, dum2 As Integer
                    Dim vcLev1 As Double
                    Dim dumBool As Boolean
                    tx(1) = startCh
                    ' The start and end levels come from the first output of getLevel at those
                    ' chainages, while the middle vertex is the stored IP level.
                    plotsetting.vc.getLevel(startCh, ty(1), vcLev1, dum1, dum2, dumBool)
                    tx(2) = Me.ipChainage
                    ty(2) = Me.ipLevel
                    tx(3) = endCh
                    plotsetting.vc.getLevel(endCh, ty(3), vcLev1, dum1, dum2, dumBool)
                    Dim po As New clspolyclipperToVerticals
                    po.clipper(tx, ty, plotsetting.startChainage, plotsetting.endChainage, apoly)
                    ' The layer is assigned after clipping, so it overrides whatever the clipper
                    ' leaves on apoly.
                    If Trim(item.overRideLayer) <> "" Then
                        apoly.polyLineLayer = item.overRideLayer
                    Else
                        apoly.polyLineLayer = layer
                    End If


                Case "Tang: Grades"
                    'no need to do anything this gets done in tangent profile elements.
            End Select

        Next
    End Sub
    ''' <summary>
    ''' The default sampling step equals the horizontal scale.
    ''' </summary>
    Public Sub plot(plotSetting As clsFrmProfilePlotCommonData) Implements IprofilePlotElements.plot
        Dim increment As Double = plotSetting.xScale
        ' When the plot range has positive length, curves wholly outside it are skipped and the
        ' rest is clipped, e.g. range 0 to 500 and curve 480 to 560 is drawn from 480 to 500. With
        ' no usable range the whole curve is drawn.
        If plotSetting.endChainage - plotSetting.startChainage > 0.0001 Then
            If endCh < plotSetting.startChainage Then Exit Sub
            If startCh > plotSetting.endChainage Then Exit Sub
            Dim firstch As Double = startCh
            Dim lastch As Double = endCh
            If firstch < plotSetting.startChainage Then firstch = plotSetting.startChainage
            If lastch > plotSetting.endChainage Then lastch = plotSetting.endChainage
            plotvc(increment, plotSetting, firstch, lastch)
        Else
            plotvc(increment, plotSetting, startCh, endCh)
        End If
    End Sub
    Private Sub plotvc(increment As Double, plotSetting As clsFrmProfilePlotCommonData, firstCh As Double, lastCh As Double)
        Dim atEndOfThis As Boolean
        ' Clamps the step so a curve is drawn with between about 4 and 1000 intervals, e.g. span
        ' 20 at step 10 gives a count of 2, so the step becomes 5; span 5000 at step 1 becomes
        ' step 5. A zero span gives step 0, and the loop then emits one point and stops.
        Dim count As Integer = CInt((lastCh - firstCh) / increment)
        If count > 1000 Then
            increment = (lastCh - firstCh) / 1000
        ElseIf count < 4 Then
            increment = (lastCh - firstCh) / 4
        End If
        atEndOfThis = False
        Dim newx As Double
        Dim newy As Double
        ' Starting one step early makes the first pass land exactly on firstCh.
        Dim thech As Double = firstCh - increment
        Dim pt As Point2d
        Dim templev, dum As Double
        Dim dum1, dum2 As Integer
        Dim newBoolean As Boolean

        While atEndOfThis = False
            thech += increment
            ' The last sample is clamped to lastCh, so the curve always ends exactly at the
            ' clipped end and never overshoots.
            If thech >= lastCh Then
                thech = lastCh
                atEndOfThis = True
            End If

            newx = plotmm(thech, 0, plotSetting.lowestXValueWorld, plotSetting.xScale)
            ' Only the first level output is plotted; y is placed relative to the top line and
            ' datum level using the vertical scale.
            plotSetting.vc.getLevel(thech, templev, dum, dum1, dum2, newBoolean)
            newy = plotmm(templev, plotSetting.positionOfTopLine, plotSetting.datumLevel, plotSetting.yScale)

            pt = New Point2d(newx, newy)
            ' Points are appended to a polyline shared by all profile elements, so the order in
            ' which elements are plotted sets the order of its vertices.
            plotSetting.polyLine.addNextPoint(pt)

        End While
    End Sub
    Public Function startChainage() As Double Implements IprofilePlotElements.startChainage
        Return startCh
    End Function

    Public Function endChainage() As Double Implements IprofilePlotElements.endChainage
        Return endCh
    End Function

    ''' <summary>
    ''' Extends the extents with the curve's high or low point only; a curve whose type is 0 adds
    ''' nothing.
    ''' </summary>
    Public Sub maxmin(maxmin As clsMaxMinXY, plotsettings As clsFrmProfilePlotCommonData)
        Dim r1 As Double
        Dim r2 As Double
        Dim r3 As Integer
        plotsettings.vc.GetHiLow(ipNo, r1, r2, r3)
        If r3 > 0 Then maxmin.checkPt(r1, r2)
    End Sub


End Class

Option Compare Text

''' <summary>
''' One straight grade segment of the vertical alignment, from (x1, y1) to (x2, y2), where x is
''' chainage and y is level. The code assumes x1 is the start and x2 the end.
''' </summary>
Public Class clsFrmVCElementTangent
    Implements IprofilePlotElements
    Public x1 As Double
    Public y1 As Double
    Public x2 As Double
    Public y2 As Double

    Public Sub plotTangentGrades(ByVal plotsetting As clsFrmProfilePlotCommonData, ByVal vcItems As List(Of clsFrmProfLevelsVC0), ByVal layer As String, ByVal style As String, ByVal ht As Double, ByVal text As List(Of clsAutocadText), apoly As clsAutocadPolyLine)
        Dim at As clsAutocadText

        For Each itm As clsFrmProfLevelsVC0 In vcItems
            Dim atext As String = ""
            Select Case itm.itemNo
                Case "Tang: Grades"
                    Dim slope As Double
                    slope = myUtility.calcSlope(x1, y1, x2, y2)

                    ' Abs drops the sign, so rising and falling grades get the same label here.
                    ' plotTangentText keeps the sign.
                    atext = itm.prefix & _
                            Trim(myUtility.fPbFormat(Math.Abs(slope) * 100, 10, itm.decimals)) & _
                            itm.suffix

                    at = New clsAutocadText
                    With at
                        .text = atext
                        If Trim(itm.overRideLayer) <> "" Then
                            .textLayer = itm.overRideLayer
                        Else
                            .textLayer = layer
                        End If
                        ' A height of zero, or one below 1/10000, counts as unset and falls back
                        ' to the default height ht.
                        If itm.textHt > 1 / 10000 Then
                            .textSize = itm.textHt
                        Else
                            .textSize = ht
                        End If
                        .textStyle = style
                        .horizontalMode = Teigha.DatabaseServices.TextHorizontalMode.TextCenter
                        .verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextBase

                        ' The label sits at the middle of the part of the segment that falls on
                        ' the sheet. For example, with a sheet from 100 to 300 and a segment from
                        ' 250 to 400, x = (250 + 300) / 2 = 275. The level at that x is then
                        ' interpolated along the segment.
                        .x = (Math.Max(plotsetting.startChainage, startChainage()) + Math.Min(plotsetting.endChainage, endChainage())) * 0.5
                        Call myUtility.RoadPtsInterpolate(x1, y1, x2, y2, .x, .y)
                    End With
                    text.Add(at)
            End Select
        Next
    End Sub

    Public Sub plotTangentText(ByVal plotsettings As clsFrmProfilePlotCommonData, ByVal vcItems As List(Of clsFrmProfLevelsVC0), ByVal layer As String, ByVal style As String, ByVal ht As Double, text As List(Of clsAutocadText))
        Dim at As clsAutocadText = Nothing
        Dim atext As String = ""
        Dim slope As Double

        For Each itm As clsFrmProfLevelsVC0 In vcItems
            If itm.chkActive = "1" Then
                atext = ""
                Select Case itm.itemNo
                    Case "Tang: Grades"
                        slope = 100 * myUtility.calcSlope(x1, y1, x2, y2)
                        atext = itm.prefix & _
                                        Trim(myUtility.fPbFormat(slope, 10, itm.decimals)) & _
                                        itm.suffix
                End Select

                If Trim(atext) <> "" Then
                    ' A merged item adds its text to the previous label. If no label exists yet, a
                    ' new one is made, even when merge is set.
                    If itm.chkMerge = "1" And Not at Is Nothing Then
                        at.text &= atext
                    Else
                        at = New clsAutocadText
                        at.text = atext
                        text.Add(at)
                        If Trim(itm.overRideLayer) = "" Then
                            at.textLayer = layer
                        Else
                            at.textLayer = itm.overRideLayer
                        End If

                        at.textStyle = style
                        If itm.textHt > 1 / 10000 Then
                            at.textSize = itm.textHt
                        Else
                            at.textSize = ht
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    Public Sub plot(ByVal plotSetting As clsFrmProfilePlotCommonData) Implements IprofilePlotElements.plot
        Dim x1s As Double, y1s As Double, x2s As Double, y2s As Double
        Dim chainage As Double, z As Double
        Dim levelIndex As Integer, levelSegment As Integer, levelFound As Boolean

        Dim x As Double, yp As Double

        Dim z1 As Teigha.Geometry.Point2d

        ' If the sheet has no usable chainage range, the full segment is plotted unclipped.
        If plotSetting.endChainage - plotSetting.startChainage > 1 / 10000 Then
            ' A segment wholly before or after the sheet adds no points to the polyline.
            If x2 < plotSetting.startChainage Then Exit Sub 'so no level has been set yet. We are lking at a blank space. -----------------------
            If x1 > plotSetting.endChainage Then Exit Sub
            'we are here if there is any of this curve visible.----------------------------------------------------------------------------------
            x1s = x1 'just reminding ourselves that the start point was here.
            y1s = y1 'just reminding ourselves that the start point was here.
            x2s = x2 'just reminding ourselves that the end point was here.
            y2s = y2 'just reminding ourselves that the end point was here.

            'the x1 and y1 now are left alone. the agreed method will sort out the issues for lines and grades
            'and in the case of contours they must be needed whereever they are.
            'so now we must sort out the  extremities of the curve and put them in the same state if need be
            If x1s < plotSetting.startChainage Then
                '  the start point is before the end of the paper, so we are going to replace it with that, but at the right elevation---write it in here.----------------------------
                x1s = plotSetting.startChainage
                ' The clipped level comes from the alignment's getLevel, not from interpolating
                ' along this segment. Only y1s is used; the other outputs are discarded.
                plotSetting.vc.getLevel(x1s, y1s, chainage, levelIndex, levelSegment, levelFound)
            End If

            If x2s > plotSetting.endChainage Then
                '  the end point is off the end of the paper, so we are going to replace it with that, but at the right elevation---write it in here.----------------------------
                x2s = plotSetting.endChainage
                plotSetting.vc.getLevel(x2s, y2s, chainage, levelIndex, levelSegment, levelFound)
            End If
            'so now we come down to the bit that is specific to the tangent.

            'find the start point and plot it. ---------------------------------------------------------------------------------------------------
            z = 0

            x = plotmm(x1s, z, plotSetting.lowestXValueWorld, plotSetting.xScale) 'this is provision for variation in start chainage value.
            yp = plotmm(y1s, plotSetting.positionOfTopLine, plotSetting.datumLevel, plotSetting.yScale)

            z1 = New Teigha.Geometry.Point2d(x, yp)
            ' The start point is added before the end point, so successive elements append to the
            ' shared polyline in chainage order.
            plotSetting.polyLine.addNextPoint(z1)

            'find the end point and plot it. ---------------------------------------------------------------------------------------------------
            z = 0

            x = plotmm(x2s, z, plotSetting.lowestXValueWorld, plotSetting.xScale) 'this is provision for variation in start chainage value.
            yp = plotmm(y2s, plotSetting.positionOfTopLine, plotSetting.datumLevel, plotSetting.yScale)

            z1 = New Teigha.Geometry.Point2d(x, yp)
            plotSetting.polyLine.addNextPoint(z1)
        Else
            'find the start point and plot it. ---------------------------------------------------------------------------------------------------
            z = 0

            x = plotmm(Me.x1, z, plotSetting.lowestXValueWorld, plotSetting.xScale) 'this is provision for variation in start chainage value.
            yp = plotmm(Me.y1, plotSetting.positionOfTopLine, plotSetting.datumLevel, plotSetting.yScale)

            z1 = New Teigha.Geometry.Point2d(x, yp)
            plotSetting.polyLine.addNextPoint(z1)

            'find the end point and plot it. ---------------------------------------------------------------------------------------------------
            z = 0

            x = plotmm(Me.x2, z, plotSetting.lowestXValueWorld, plotSetting.xScale) 'this is provision for variation in start chainage value.
            yp = plotmm(Me.y2, plotSetting.positionOfTopLine, plotSetting.datumLevel, plotSetting.yScale)

            z1 = New Teigha.Geometry.Point2d(x, yp)
            plotSetting.polyLine.addNextPoint(z1)
        End If
    End Sub

    Public Function startChainage() As Double Implements IprofilePlotElements.startChainage
        Return x1
    End Function

    Public Function endChainage() As Double Implements IprofilePlotElements.endChainage
        Return x2
    End Function

    Public Sub plotToSchematic(ByVal xscale As Double, xoffset As Double, cx1 As Double, cx2 As Double, ByVal lowery As Double, ByVal uppery As Double, ByVal textoffset As Double, ByVal plotobjects As clsMyObjectCollection, ByVal data As clsFrmProfVCSchematic25Data) Implements IprofilePlotElements.plotToSchematic
        Dim xt As Double, xt2 As Double

        xt = plotmm(x1, 0, xoffset, xscale)
        xt2 = plotmm(x2, 0, xoffset, xscale)

        Dim yt As Double, yt2 As Double
        ' The schematic ignores the level scale. A rising grade runs from lowery to uppery and a
        ' falling one the other way. A flat grade is drawn as rising.
        If y2 >= y1 Then
            yt = lowery
            yt2 = uppery
        Else
            yt = uppery
            yt2 = lowery
        End If

        Dim at As New clsAutocadLine
        Dim cxt As Double, cxt2 As Double
        cxt = plotmm(cx1, 0, xoffset, xscale)
        cxt2 = plotmm(cx2, 0, xoffset, xscale)
        at.x1 = cxt
        at.x2 = cxt2

        ' The sloped schematic line is cut to cx1..cx2 by interpolating along its full extent.
        myUtility.RoadPtsInterpolate(xt, yt, xt2, yt2, cxt, at.y1)
        myUtility.RoadPtsInterpolate(xt, yt, xt2, yt2, cxt2, at.y2)
        plotobjects.lines.Add(at)

        'now for all the text stuff
        Dim at1 As clsAutocadText = Nothing, atext As String, ddata As clsFrmProfLevelsVC0

        Dim textlist As New List(Of clsAutocadText)
        For Each ddata In data.tangenttext
            Select Case ddata.itemNo
                Case "Grade"
                    ' Segments shorter than 0.01 in chainage get no grade or length label. This
                    ' keeps calcSlope away from a near-zero run.
                    If Math.Abs(x1 - x2) > 0.01 Then
                        Dim grad As Double = 100 * myUtility.calcSlope(x1, y1, x2, y2)
                        atext = ddata.prefix & Trim(myUtility.fPbFormat(grad, 10, ddata.decimals)) & ddata.suffix
                    Else
                        atext = ""
                    End If
                Case "Length"
                    If Math.Abs(x1 - x2) > 0.01 Then
                        ' This is the horizontal chainage length, not the length along the slope.
                        atext = ddata.prefix & Trim(myUtility.fPbFormat((x2 - x1), 10, ddata.decimals)) & ddata.suffix
                    Else
                        atext = ""
                    End If
                Case Else
                    atext = ""
            End Select
            If Trim(atext) <> "" Then
                ' CDbl throws if the default text height is not numeric.
                addtostack(textlist, at1, ddata, atext, data.cboTextLayerDefault, data.cboTextStyleDefault, CDbl(data.txtDDefaultTextHeight))
            End If

        Next

        'orientate
        Dim ll As clsAutocadLine = at
        Dim theta As Double
        theta = myUtility.calcbearing(ll.x1, ll.y1, ll.x2, ll.y2)
        ' The line's bearing is turned into the rotation passed to the text-arranging routines.
        theta = Math.PI / 2 - theta

        'get centroid
        Dim cx As Double, cy As Double
        cx = (at.x1 + at.x2) / 2
        cy = (at.y1 + at.y2) / 2

        ' Any other stack option places none of the collected text.
        Select Case data.cboTextStackTangent
            Case "Stack Above"
                arrangeTextStackAbove(cx, cy, textoffset, textlist, plotobjects, theta)
            Case "Stack Below"
                arrangeTextStackBelow(cx, cy, textoffset, textlist, plotobjects, theta)
            Case "Central Above"
                arrangeTextCentralAbove(cx, cy, textoffset, textlist, plotobjects, theta)
            Case "Central Below"
                arrangeTextCentralBelow(cx, cy, textoffset, textlist, plotobjects, theta)
        End Select



    End Sub

    Public Sub maxmin(ByVal maxmin As clsMaxMinXY)
        'does not affect chainage values. Record min max levels only
        maxmin.checkPt(x1, y1)
        maxmin.checkPt(x2, y2)
    End Sub

End Class

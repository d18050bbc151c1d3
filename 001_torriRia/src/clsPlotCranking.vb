''' <summary>
''' Lays out label text for consecutive pipe regions along a long section so each text box fits
''' without overlapping its neighbours.
''' </summary>
Public Class clsPlotCranking
    Public plotList As List(Of clsPlotRegionForCranking)

    Public Sub New()
        plotList = New List(Of clsPlotRegionForCranking)
    End Sub

    ''' <summary>
    ''' When donotcrankFlag is True, or no pipe is shorter than its text, each text box simply takes
    ''' its pipe's extent. Otherwise text boxes are chained end to end, and those with slack are
    ''' widened into it.
    ''' </summary>
    Public Sub distributeSpacings(ByVal donotcrankFlag As Boolean)
        '   first start at the start
        '   if any plot length < text length set flag
        '   if flag not set then ITEM by item set Text scaled  to plot scaled and plot start to text start.
        If plotList.Count = 0 Then Exit Sub
        Dim flag As Boolean = False

        ' donot crank if flag set donotcrank item is on form so if set donotcrank FALSE (donotcrankflag) and check
        ' only do the crank routine if donotcrankflag parameter is false which only happens if form item unset.

        If donotcrankFlag = False Then
            For Each v In plotList
                ' One pipe shorter than its text is enough to switch to the chained layout.
                If v.pipe_scaledPlotLength < v.text_scaledPlotLength Then
                    flag = True
                    Exit For
                End If
            Next
        End If

        If flag = False Then
            '   if no heights are lower than the text height then
            '   set all text lengths (scaled) to the pipe lengths and the start of the text to the start of the pipe.

            For Each v In plotList
                v.text_scaledPlotLength = v.pipe_scaledPlotLength
                v.text_lowerLeftX = v.leftX
                v.text_lowerRightX = v.rightX
            Next

            Exit Sub
        End If
        ' now need to look at spacing for each pipe plus text set

        Dim totalPipeSpacing As Double = 0
        Dim totalTextSpacing As Double = 0
        Dim spareSpace As Double = 0
        Dim sp1 As Double

        '   look at total length of pipe rings with available free space
        '   and total length of text plus any available space.  if total text is less then total pipe ring plus any available space no more work required
        For Each region In plotList
            ' Slack is the pipe length beyond its text and is never negative. Pipe 10 with text 6
            ' gives 4, while pipe 5 with text 8 gives 0.
            totalPipeSpacing = totalPipeSpacing + region.pipe_scaledPlotLength
            totalTextSpacing = totalTextSpacing + region.text_scaledPlotLength
            region.slack = 0
            If region.pipe_scaledPlotLength > region.text_scaledPlotLength Then
                sp1 = region.pipe_scaledPlotLength - region.text_scaledPlotLength
            Else
                sp1 = 0
            End If
            region.slack = sp1
            spareSpace += sp1
        Next

        '   if there is no lower item then set the left free space start and end after checking in case the end plotted
        '   because just in case button pterssed. by mistake
        If spareSpace < 0.01 Or totalTextSpacing > totalPipeSpacing Then
            ' With no usable slack, or more text than pipe, boxes are chained from the first plot
            ' start at their text widths.
            plotList(0).text_lowerLeftX = plotList(0).plot_lowerLeftX
            ' The right edge uses the text length before that length is replaced by the pipe
            ' length, so boxes abut at their text widths.
            plotList(0).text_lowerRightX = plotList(0).text_lowerLeftX + plotList(0).text_scaledPlotLength
            plotList(0).text_scaledPlotLength = plotList(0).pipe_scaledPlotLength

            '   reset to original rather than cranked positions matching the left hand side
            For zz As Integer = 1 To plotList.Count - 1
                plotList(zz).text_lowerLeftX = plotList(zz - 1).text_lowerRightX
                plotList(zz).text_lowerRightX = plotList(zz).text_lowerLeftX + plotList(zz).text_scaledPlotLength
                plotList(zz).text_scaledPlotLength = plotList(zz).pipe_scaledPlotLength
            Next

            Exit Sub

        End If


        '   revised spacing is the difference between the total text spacing and total pipe spacing
        '   this can be distributed from left but needs to be balanced to allow for the last item on the line.

        Dim revisedSpacing As Double
        revisedSpacing = totalPipeSpacing - totalTextSpacing
        '   if text is wider than pipe then remaining pipes need to be spaced out by spare space / number of pipes.
        '   turn crank with revisedSpacing added in. that won't be enough to fill in all lines so top up with just slack variable addition
        Dim revisedSpacinginUse As Boolean = False
        '   generally top of the pipes will be lower and the profile will become uneven.
        '   this is not really what we want but the best we can do.

        plotList(0).plot_lowerRightX = plotList(0).plot_lowerLeftX + plotList(0).pipe_scaledPlotLength

        ' Pipe extents are rebuilt end to end from the first plot start so they line up with the
        ' chained text.
        For zz As Integer = 1 To plotList.Count - 1
            plotList(zz).plot_lowerLeftX = plotList(zz - 1).plot_lowerRightX
            plotList(zz).plot_lowerRightX = plotList(zz).plot_lowerLeftX + plotList(zz).pipe_scaledPlotLength
        Next

        ' RightHandTextLength is the total text length from this region to the end, so texts of 3,
        ' 4 and 5 give 12, 9 and 5.
        plotList(plotList.Count - 1).RightHandTextLength = plotList(plotList.Count - 1).text_scaledPlotLength

        For zz As Integer = plotList.Count - 2 To 0 Step -1
            plotList(zz).RightHandTextLength = plotList(zz + 1).RightHandTextLength + plotList(zz).text_scaledPlotLength
        Next

        calculateTestPositions(0)
        calculateTestPositions(1)
        Dim stLocation As Double
        Dim endLocation As Double
        Dim remainDistance As Double
        Dim maxEndLocation As Double
        Dim remainingTextLength As Double
        Dim plot As clsPlotRegionForCranking

        ' Right end of the last pipe; no text growth may push the remaining texts past it.
        Dim maxlocation As Double = plotList(plotList.Count - 1).plot_lowerRightX
        '   start from first item.
        For zz As Integer = 0 To plotList.Count - 1
            plot = plotList(zz)
            If plot.slack > 0 Then
                stLocation = plotList(zz).text_lowerLeftX + plotList(zz).text_scaledPlotLength
                endLocation = 0
                ' Text already reaching the pipe end is not widened.
                If stLocation >= plotList(zz).plot_lowerRightX Then
                Else
                    '   if text end to the right of pipe then continue
                    If zz <> plotList.Count - 1 Then
                        maxEndLocation = plotList(zz + 1).RightHandTextLength
                    Else
                        maxEndLocation = 0
                    End If
                    '   if stLocation is to the right of pipe end then use end of pipe to set limit
                    If stLocation <= plotList(zz).plot_lowerRightX Then
                        '   what limits the end location in this case is i) the left hand side of the text to the right of this +
                        '   (the text is not able to be moved.  ii) the right hand side of the pipe
                        remainDistance = maxlocation - maxEndLocation - plotList(zz).text_lowerRightX
                        ' Room left is the last pipe end, less the text still needed to the right,
                        ' less this text's end. For end 100, 30 of text to the right and this text
                        ' ending at 50, that is 20.
                        Dim endExtensionDistance As Double = plotList(zz).plot_lowerRightX - stLocation

                        If remainDistance > 0 Then
                            ' Growth is the smaller of that room and the gap to this pipe's end,
                            ' so with the pipe ending at 60 the text grows by 10.
                            endLocation = Math.Min(remainDistance, endExtensionDistance)
                            GoTo gothere
                        End If
                    End If
                    If maxlocation - maxEndLocation > stLocation Then
                        remainDistance = maxlocation - maxEndLocation - stLocation
                        If remainDistance > 0 Then
                            endLocation = remainDistance
                        End If
                    End If
                End If
gothere:
                plot.text_scaledPlotLength = plot.text_scaledPlotLength + endLocation
            End If
            ' Recomputing this box and the next keeps the chain contiguous after a width change;
            ' an index past the end is ignored.
            calculateTestPositions(zz)
            calculateTestPositions(zz + 1)
        Next
    End Sub
    '   work out the amount of difference between text height and vertical height for the pipe _
    '   note - use of scaled buider data value - in modules use plot length and text length.
    Private Sub distributeSpare(ByVal position As Integer, ByVal amount As Double)
        Dim nonAToJ As Double = plotList.Count - 1 - position
        amount = amount / nonAToJ
        '   for all items greater than j spread the spare evenly
        For j As Integer = 1 + position To plotList.Count - 1
            With plotList(j)
                '   only use available space (slack) calculated as it can be used both before and after
                .slack = .slack + amount
            End With
        Next j
        '   if any text length smaller than pipe length then _
        '   spread the text length remainder out first, evenly or proportionately between the next ones (can't make decision yet)
    End Sub

    ''' <summary>
    ''' The first box starts at its pipe's plot start, and each later box starts where the previous
    ''' text ends.
    ''' </summary>
    Private Sub calculateTestPositions(ByVal location As Integer)
        If location > plotList.Count - 1 Then Exit Sub
        If location = 0 Then
            plotList(0).text_lowerLeftX = plotList(0).plot_lowerLeftX
            plotList(0).text_lowerRightX = plotList(0).text_lowerLeftX + plotList(0).text_scaledPlotLength
        Else
            plotList(location).text_lowerLeftX = plotList(location - 1).text_lowerRightX
            plotList(location).text_lowerRightX = plotList(location).text_lowerLeftX + plotList(location).text_scaledPlotLength
        End If
    End Sub
End Class

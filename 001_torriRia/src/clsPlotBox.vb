' Keeps a rectangle in world units (offset along X, level along Y) and its matching rectangle in
' plot millimetres. It draws the frame and the gridlines for a cross-section plot into a
' clsMyObjectCollection. The expected order is: set `world`, round it outward to the grid with
' roundworldX/roundworldY, then fill `plotted` with createPlottedXalues/createPlottedYValues. The
' drawing methods test against `plotted` but map through the same plotmm calls. The gridline
' methods can cut lines against the ground sections so that lines stop at the section surface.
Option Compare Text
Imports System.Math
Imports rendaRo.modStandardRoutines

Public Class clsPlotBox
    ''' <summary>
    ''' World-unit extent. X is mapped with datum xOffsetProfileUS, and Y with the caller's top-line
    ''' position and datum level.
    ''' </summary>
    Public world As New clsDiagonalBoxFromLowerLeftCorner
    ''' <summary>
    ''' Plot-millimetre extent. It is valid only after both createPlotted methods have run on the
    ''' current `world`.
    ''' </summary>
    Public plotted As New clsDiagonalBoxFromLowerLeftCorner
    ''' <summary>
    ''' Read only by drawVerticalLines in clipping modes 1 and 2, so it must be set before those
    ''' calls or they throw NullReferenceException.
    ''' </summary>
    Public localsettings As clsXsectLocal2
    Public globalSettings As clsXsectGlobals1
    Public xOffsetProfileUS As Double


    ''' <summary>
    ''' Pads the vertical extent, then snaps it outward to whole grid steps. Example: top 103.2, pad
    ''' 1, grid 5 gives 104.2 → Int(20.84)*5 = 100 → below 104.2, so 105; bottom 87.3, pad 1 gives
    ''' 86.3 → 85.
    ''' </summary>
    Public Sub roundworldY(topPad As Double, bottomPad As Double, majorGridY As Double)
        Dim temp As Double
        Dim tp As Double
        'upper
        temp = world.upperRightY + topPad
        tp = Int(temp / majorGridY) * majorGridY
        ' The 0.0001 tolerance keeps a value already on a grid line (e.g. 100.0) from being pushed
        ' up a whole step by rounding noise.
        If tp < temp - 0.0001 Then tp = tp + majorGridY
        'lower
        temp = world.lowerleftY - bottomPad
        Dim bt As Double
        ' Int floors toward negative infinity, so bt is already at or below temp; the next check
        ' only catches division rounding.
        bt = Int(temp / majorGridY) * majorGridY
        If bt > temp + 0.0001 Then bt = bt - majorGridY
        ' Both results are assigned at the end, so the upper calculation above still used the
        ' original bounds.
        world.lowerleftY = bt
        world.upperRightY = tp
    End Sub

    ''' <summary>
    ''' Same outward snapping as roundworldY, on the horizontal extent with left and right pads.
    ''' </summary>
    Public Sub roundworldX(leftPad As Double, rightPad As Double, majorGridX As Double)
        Dim temp As Double
        Dim tp As Double
        'upper
        temp = world.upperRightX + rightPad
        tp = Int(temp / majorGridX) * majorGridX
        If tp < temp - 0.0001 Then tp = tp + majorGridX
        'lower
        temp = world.lowerleftX - leftPad
        Dim bt As Double
        bt = Int(temp / majorGridX) * majorGridX
        If bt > temp + 0.0001 Then bt = bt - majorGridX
        world.lowerleftX = bt
        world.upperRightX = tp
    End Sub

    Public Sub createPlottedYValues(ByVal positionOfTopLine As Double, ByVal datumlevelWorld As Double, ByVal scaley As Double)
        plotted.lowerleftY = plotmm(world.lowerleftY, positionOfTopLine, datumlevelWorld, scaley)
        plotted.upperRightY = plotmm(world.upperRightY, positionOfTopLine, datumlevelWorld, scaley)
    End Sub

    ''' <summary>
    ''' X uses top-line position 0 and xOffsetProfileUS as datum. The gridline methods use the same
    ''' mapping, so vertical lines line up with this frame.
    ''' </summary>
    Public Sub createPlottedXalues(scaleX As Double)
        plotted.lowerleftX = plotmm(world.lowerleftX, 0, xOffsetProfileUS, scaleX)
        plotted.upperRightX = plotmm(world.upperRightX, 0, xOffsetProfileUS, scaleX)
    End Sub

    ''' <summary>
    ''' Four lines run left, top, right, bottom, each starting where the previous one ended, so the
    ''' frame is closed.
    ''' </summary>
    Public Sub drawBox(plotobjects As clsMyObjectCollection, layer As String)

        Dim newline As clsAutocadLine
        'left
        plotobjects.updateLines = True
        newline = New clsAutocadLine(plotted.lowerleftX, plotted.lowerleftY,
                                       plotted.lowerleftX, plotted.upperRightY, layer)
        plotobjects.linesADD(newline)
        'top
        newline = New clsAutocadLine(plotted.lowerleftX, plotted.upperRightY,
                                       plotted.upperRightX, plotted.upperRightY, layer)
        plotobjects.linesADD(newline)
        'right
        newline = New clsAutocadLine(plotted.upperRightX, plotted.upperRightY,
                                       plotted.upperRightX, plotted.lowerleftY, layer)
        plotobjects.linesADD(newline)
        'bottom
        newline = New clsAutocadLine(plotted.upperRightX, plotted.lowerleftY,
                                       plotted.lowerleftX, plotted.lowerleftY, layer)
        plotobjects.linesADD(newline)


    End Sub

    ''' <summary>
    ''' Compares only the plotted corners, each within 0.001 mm; the world extents are ignored.
    ''' </summary>
    Public Function isDifferent(otherBox As clsPlotBox) As Boolean


        If Abs(otherBox.plotted.lowerleftX - plotted.lowerleftX) > 0.001 Then
            Return True
        ElseIf Abs(otherBox.plotted.lowerleftY - plotted.lowerleftY) > 0.001 Then
            Return True
        ElseIf Abs(otherBox.plotted.upperRightX - plotted.upperRightX) > 0.001 Then
            Return True
        ElseIf Abs(otherBox.plotted.upperRightY - plotted.upperRightY) > 0.001 Then
            Return True
        End If

        Return False

    End Function


    ''' <summary>
    ''' `locations` holds levels, mapped to plot Y like the frame. clipping 1 cuts lines to "E"
    ''' sections one by one. clipping 2 cuts them against the highest of all sections. Any other
    ''' value draws full-width lines inside the frame.
    ''' </summary>
    Public Sub drawHorizontalLines(positionOfTopLine As Double, datumlevelWorld As Double, scaley As Double,
                              locations As List(Of Double), layer As String,
                              plotobjects As clsMyObjectCollection, clipping As Integer,
                              sectionlist As clsSectionsAtChainage, isMajor As Boolean,
                              scalex As Double)

        Dim firstChainageOK As Integer = -1
        Dim lastChainageOK As Integer = -1
        ' Finds the first and last location indices whose plotted Y lies inside the frame. Every
        ' index between them is visited later, even one that falls outside.
        If clipping > 0 Then
            Dim num As Integer = -1
            For Each chain As Double In locations
                num += 1
                Dim y As Double = plotmm(chain, positionOfTopLine, datumlevelWorld, scaley)
                If inBetweenWithTolerance(y, plotted.lowerleftY, plotted.upperRightY, 0.001) Then
                    If firstChainageOK < 0 Then
                        firstChainageOK = num
                    End If
                    lastChainageOK = num
                End If
            Next
        End If


        Select Case clipping

            Case 1 'by sections shorten lines
                ' If nothing was inside, both indices are -1 and this runs 0 to -1, drawing
                ' nothing.
                For i As Integer = Max(firstChainageOK, 0) To lastChainageOK
                    Dim chainage As Double = locations(i)
                    Dim y As Double = plotmm(chainage, positionOfTopLine, datumlevelWorld, scaley)
                    Dim drawmajor As Boolean = False
                    If isMajor Then
                        ' For major gridlines, the outermost visible levels are drawn full width
                        ' as if part of the frame.
                        If i = firstChainageOK OrElse i = lastChainageOK Then drawmajor = True
                    End If

                    If drawmajor Then

                        Dim newline As New clsAutocadLine(plotted.lowerleftX, y, plotted.upperRightX, y, layer)
                        plotobjects.linesADD(newline)

                    Else

                        For Each sect As clssectionsAtChainage0 In sectionlist.sectionlist
                            If sect.sectType = "E" Then


                                Dim textList As New List(Of Double)
                                Dim r1 As Double
                                ' Breakpoints along the line: the section's left end clamped to
                                ' the frame, then the offsets supplied by intersect, then the
                                ' right end clamped; consecutive pairs form candidate segments.
                                r1 = Max(world.lowerleftX, sect.section.leftMostOffset)
                                textList.Add(r1)
                                sect.section.intersect(world.lowerleftX, world.upperRightX, chainage, textList)
                                Dim r2 As Double = Min(world.upperRightX, sect.section.rightMostOffset)
                                textList.Add(r2)

                                For idx = 0 To textList.Count - 2
                                    If Abs(textList(idx) - textList(idx + 1)) > 0.001 Then 'avoid singular
                                        Dim t As Double = (textList(idx) + textList(idx + 1)) * 0.5 'centre

                                        Dim zz As Double
                                        Dim colno As Integer

                                        If sect.section.FindLevelOnSection(t, zz, colno) Then

                                            ' The section level at the midpoint is above this
                                            ' gridline, so the gridline lies under the ground here
                                            ' and the segment is drawn.
                                            If zz > chainage Then 'its on section

                                                Dim startX As Double
                                                ' A segment that starts at the section's clamped
                                                ' left end is stretched to the frame edge. E.g.
                                                ' section from -10, frame from -15: the line starts
                                                ' at -15.
                                                If Abs(textList(idx) - r1) < 0.001 Then
                                                    startX = plotmm(world.lowerleftX, 0, xOffsetProfileUS, scalex)
                                                Else
                                                    startX = plotmm(textList(idx), 0, xOffsetProfileUS, scalex)
                                                End If
                                                Dim endX As Double
                                                If Abs(textList(idx + 1) - r2) < 0.001 Then
                                                    endX = plotmm(world.upperRightX, 0, xOffsetProfileUS, scalex)
                                                Else
                                                    endX = plotmm(textList(idx + 1), 0, xOffsetProfileUS, scalex)
                                                End If

                                                Dim newline As New clsAutocadLine(startX, y, endX, y, layer)
                                                plotobjects.linesADD(newline)
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        Next sect
                    End If
                Next i

            Case 2
                ' With nothing inside, first becomes 0 and last stays -1, so the loop below is
                ' skipped.
                If firstChainageOK < 0 Then
                    firstChainageOK = 0
                End If
                If lastChainageOK > locations.Count - 1 Then lastChainageOK = locations.Count - 1
                For k = firstChainageOK To lastChainageOK
                    Dim chainage As Double = locations(k)
                    Dim y As Double = plotmm(chainage, positionOfTopLine, datumlevelWorld, scaley)
                    Dim drawmajor As Boolean = False
                    If isMajor Then
                        If k = firstChainageOK OrElse k = lastChainageOK Then drawmajor = True
                    End If

                    If drawmajor Then

                        Dim newline As New clsAutocadLine(plotted.lowerleftX, y, plotted.upperRightX, y, layer)
                        plotobjects.linesADD(newline)

                    Else


                        ' One breakpoint list pools the ends and intersections of every section,
                        ' of any type, and sorting puts them in offset order before pairing.
                        Dim textList As New List(Of Double)

                        For Each sect As clssectionsAtChainage0 In sectionlist.sectionlist
                            Dim r1 As Double
                            r1 = Max(world.lowerleftX, sect.section.leftMostOffset)
                            textList.Add(r1)
                            sect.section.intersect(world.lowerleftX, world.upperRightX, chainage, textList)
                            Dim r2 As Double = Min(world.upperRightX, sect.section.rightMostOffset)
                            textList.Add(r2)
                        Next
                        textList.Sort()

                        Dim allOK As New List(Of clsAutocadLine)

                        For q = 0 To textList.Count - 2
                            If Abs(textList(q) - textList(q + 1)) > 0.001 Then
                                Dim zz As Double
                                Dim colno As Integer
                                Dim t As Double = (textList(q) + textList(q + 1)) * 0.5 'centre
                                ' A very low starting value; it only exceeds the gridline level
                                ' once some section returns a level at the midpoint.
                                Dim maxlevel As Double = -1.0E+30
                                For Each sect As clssectionsAtChainage0 In sectionlist.sectionlist
                                    If sect.section.FindLevelOnSection(t, zz, colno) Then maxlevel = Max(maxlevel, zz)
                                Next
                                If maxlevel > chainage Then 'visible on at least one section
                                    ' Unlike clipping 1, segment ends are not stretched to the
                                    ' frame edge.
                                    Dim startX As Double = plotmm(textList(q), 0, xOffsetProfileUS, scalex)
                                    Dim endX As Double = plotmm(textList(q + 1), 0, xOffsetProfileUS, scalex)
                                    Dim newline As New clsAutocadLine(startX, y, endX, y, layer)
                                    allOK.Add(newline)
                                End If
                            End If
                        Next

                        If allOK.Count > 0 Then
                            ' The segments go through compresslinelist and are appended straight
                            ' to plotobjects.lines rather than through linesADD.
                            plotobjects.lines.AddRange(compresslinelist(allOK))
                        End If

                    End If
                Next


            ' Every level whose plotted Y falls inside the frame gets a line across the full frame
            ' width.
            Case Else 'no clipping
                For Each chainage As Double In locations
                    Dim y As Double = plotmm(chainage, positionOfTopLine, datumlevelWorld, scaley)
                    If inBetweenWithTolerance(y, plotted.lowerleftY, plotted.upperRightY, 0.001) Then
                        Dim newline As New clsAutocadLine(plotted.lowerleftX, y, plotted.upperRightX, y, layer)
                        plotobjects.linesADD(newline)
                    End If
                Next
        End Select
    End Sub

    ''' <summary>
    ''' `locations` holds offsets, mapped to plot X like the frame. The clipping values mean the
    ''' same as in drawHorizontalLines, except that lines rise from the frame bottom to the ground
    ''' level instead of being split.
    ''' </summary>
    Public Sub drawVerticalLines(scalex As Double,
                              locations As List(Of Double), layer As String,
                              plotobjects As clsMyObjectCollection, clipping As Integer,
                              sectionlist As clsSectionsAtChainage, isMajor As Boolean)

        Dim firstChainageOK As Integer = -1
        Dim lastChainageOK As Integer = -1
        Dim num As Integer = -1
        If clipping > 0 Then
            For Each chain As Double In locations
                num += 1
                Dim x As Double = plotmm(chain, 0, xOffsetProfileUS, scalex)
                If inBetweenWithTolerance(x, plotted.lowerleftX, plotted.upperRightX, 0.001) Then
                    If firstChainageOK < 0 Then
                        firstChainageOK = num
                    End If
                    lastChainageOK = num
                End If
            Next
        End If
        ' When no offset lies inside the frame, the first index ends up 0 and the last -1, so no
        ' location is visited.
        If firstChainageOK < 0 Then firstChainageOK = 0
        If lastChainageOK > locations.Count - 1 Then lastChainageOK = locations.Count - 1

        ' The index clamping above applies to all modes, but only modes 1 and 2 use the index
        ' range.
        Select Case clipping

            Case 1
                For i As Integer = firstChainageOK To lastChainageOK
                    Dim chainage As Double = locations(i)
                    Dim x As Double = plotmm(chainage, 0, xOffsetProfileUS, scalex)
                    Dim drawmajor As Boolean = False
                    If isMajor Then
                        ' As with horizontal lines, the outermost visible offsets of a major grid
                        ' are drawn full height.
                        If i = firstChainageOK OrElse i = lastChainageOK Then drawmajor = True
                    End If

                    If drawmajor Then

                        Dim newline As New clsAutocadLine(x, plotted.lowerleftY, x, plotted.upperRightY, layer)
                        plotobjects.linesADD(newline)

                    Else

                        For Each sect As clssectionsAtChainage0 In sectionlist.sectionlist
                            ' Each "E" section with a level at this offset adds its own line from
                            ' the frame bottom up to that level, so several sections give
                            ' overlapping lines.
                            If sect.sectType = "E" Then
                                Dim zz As Double
                                Dim colno As Integer
                                If sect.section.FindLevelOnSection(chainage, zz, colno) Then
                                    ' The level is mapped with localsettings and globalSettings
                                    ' rather than parameters, so those fields must match the
                                    ' values used for the frame.
                                    Dim y As Double = plotmm(zz, localsettings.positionOfTopLine, localsettings.datumlevelWorld, globalSettings.scaley)

                                    Dim newline As New clsAutocadLine(x, plotted.lowerleftY, x, y, layer)
                                    plotobjects.linesADD(newline)
                                End If
                            End If
                        Next sect
                    End If
                Next i

            Case 2
                For i As Integer = firstChainageOK To lastChainageOK
                    Dim chainage As Double = locations(i)
                    Dim x As Double = plotmm(chainage, 0, xOffsetProfileUS, scalex)
                    Dim drawmajor As Boolean = False
                    If isMajor Then
                        If i = firstChainageOK OrElse i = lastChainageOK Then drawmajor = True
                    End If

                    If drawmajor Then

                        Dim newline As New clsAutocadLine(x, plotted.lowerleftY, x, plotted.upperRightY, layer)
                        plotobjects.linesADD(newline)

                    Else
                        ' Keeps the highest level any section reports at this offset.
                        Dim maxy As Double = -1.0E+30
                        Dim zz As Double
                        Dim colno As Integer
                        For Each sect As clssectionsAtChainage0 In sectionlist.sectionlist
                            If sect.section.FindLevelOnSection(chainage, zz, colno) Then
                                maxy = Max(maxy, zz)
                            End If
                        Next
                        ' The threshold sits just above the starting value, so the line is drawn
                        ' only when at least one section reported a level.
                        If maxy > -1.0E+29 Then
                            Dim y As Double = plotmm(maxy, localsettings.positionOfTopLine, localsettings.datumlevelWorld, globalSettings.scaley)
                            Dim newline As New clsAutocadLine(x, plotted.lowerleftY, x, y, layer)
                            plotobjects.linesADD(newline)
                        End If

                    End If
                Next i


            ' Every offset whose plotted X falls inside the frame gets a full-height line.
            Case Else

                For Each chainage As Double In locations

                    Dim x As Double = plotmm(chainage, 0, xOffsetProfileUS, scalex)

                    If inBetweenWithTolerance(x, plotted.lowerleftX, plotted.upperRightX, 0.001) Then
                        Dim newline As New clsAutocadLine(x, plotted.lowerleftY, x, plotted.upperRightY, layer)
                        plotobjects.linesADD(newline)
                    End If
                Next

        End Select


    End Sub

End Class

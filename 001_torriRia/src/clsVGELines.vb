' Draws an existing-surface profile band from a list of clsVGEPoint samples. drawText does the
' drawing: it draws segments and vertical leaders down to the band bottom. It then writes rotated
' label rows for chainages, existing level, the design level from drawStuff.levelSource, and the
' difference between the two levels. fullExtents and xrangeExtents widen caller-supplied bounds
' from the same points, and only when checkExtents is set. Throughout, a value below -1E29 counts
' as missing and is skipped.
Imports System.Collections.Generic
Imports System.Drawing
Imports Eyeshot = devDept.Eyeshot.Entities

Public Class clsVGELines
    Implements IVGEDisplay

    ''' <summary>
    ''' Expected in ascending plottedChainage order, because xrangeExtents stops scanning once a
    ''' point passes the right edge.
    ''' </summary>
    Public levelData As New List(Of clsVGEPoint)
    Private _canDrawLines As Boolean
    Private _canDrawText As Boolean
    Private _addToConstraintCombo As Boolean
    Private _checkExtents As Boolean

    Public Function canDraw(item As modEnums.VGEDrawItems) As Boolean Implements IVGEDisplay.canDraw

    End Function

    Public Sub drawlines(eyeshwr As clsEyeShotWrapper, drawStuff As clsVGEDrawingParam) Implements IVGEDisplay.drawlines

    End Sub

    Public Function getLevel(chainage As Double, ByRef level As Double) As Boolean Implements IVGEDisplay.getLevel
        MsgBox(GETTEXT(7303, "getlevel is not implemented"))
    End Function

    Public Sub drawText(item As modEnums.VGEDrawItems, eyeshwr As clsEyeShotWrapper, drawStuff As clsVGEDrawingParam) Implements IVGEDisplay.drawText
        If Not candrawText Then Exit Sub

        ' The level source is probed 10 units before its start chainage. If it reports a missing
        ' level there, nothing at all is drawn.
        Dim bottomLevel As Double = drawStuff.levelSource.getStart - 10

        Dim levelAtChainageL As Double
        drawStuff.levelSource.getLevel(bottomLevel, levelAtChainageL)

        If levelAtChainageL < -1.0# * 10 ^ 29 Then Exit Sub

        Dim textSize As Double = drawStuff.plotTextHeight
        ' Example: 5 or 40 becomes 12, while 20 is kept.
        If textSize < 7 Or textSize > 30 Then textSize = 12

        Dim chainageInWorld As Double = eyeshwr.worldTop
        Dim levelInWorld As Double = eyeshwr.worldBottom

        Dim vText As New clsVerticalText

        With vText
            ' A ten-digit sample string is measured, and calculateVerticalTextHeight fills in the
            ' widths, heights and scaled clearances used for every label below.
            .testText = "9999999999"
            .textHeightPixels = textSize
            .textClearanceBelow = 2.0#
            .textClearanceAbove = 2.0#
        End With

        eyeshwr.calculateVerticalTextHeight(vText)

        ' Rows are stacked downward from controlHeight, and each enabled row takes one text width.
        ' Index 0 is unused and a disabled row keeps 0. Example: with controlHeight 200, width 60,
        ' and only pegged chainage and existing level on, the rows sit at 200 and 140.
        Dim textPos(5) As Double

        Dim textY As Double = drawStuff.controlHeight - 0.0#

        If drawStuff.plotPeggedChain Then
            textPos(1) = textY
            textY = textY - vText.textWidthUnscaled
        End If
        If drawStuff.plotShiftChain Then
            textPos(2) = textY
            textY = textY - vText.textWidthUnscaled
        End If
        If drawStuff.plotNSLevel Then
            textPos(3) = textY
            textY = textY - vText.textWidthUnscaled
        End If
        If drawStuff.plotDesignLevel Then
            textPos(4) = textY
            textY = textY - vText.textWidthUnscaled
        End If
        If drawStuff.plotLevelDifference Then
            textPos(5) = textY
        End If

        Dim iLast As Integer = levelData.Count - 1
        ' Walks each segment from point i to i+1. A segment is drawn only when item is 0 and both
        ' ends have a chainage and a level. Each point with valid data gets a leader to the band
        ' bottom.
        For i As Integer = 0 To iLast - 1
            If levelData(i).plottedChainage < -1.0# * 10 ^ 29 Or _
                levelData(i + 1).plottedChainage < -1.0# * 10 ^ 29 Or _
                levelData(i).level < -1.0# * 10 ^ 29 Or _
                levelData(i + 1).level < -1.0# * 10 ^ 29 Then
                'don't attempt to draw anything
            ElseIf item = 0 Then
                eyeshwr.drawLine(levelData(i).plottedChainage, levelData(i).level, _
                                 levelData(i + 1).plottedChainage, levelData(i + 1).level, _
                                 0, drawStuff.cVgeExistingLine, 1)

            End If

            If levelData(i).plottedChainage < -1.0# * 10 ^ 29 Or _
                levelData(i).level < -1.0# * 10 ^ 29 Then
                'don't attempt to draw anything
            Else
                eyeshwr.drawVerticalLineToBottom(levelData(i).plottedChainage, _
                                                 levelData(i).level, 0, drawStuff.cVgeVerticalLeader, 1)
            End If
        Next
        ' The loop stops before the last point, so that point's leader is drawn here. OrElse keeps
        ' an empty list from being indexed.
        If iLast < 0 OrElse levelData(iLast).plottedChainage < -1.0# * 10 ^ 29 OrElse _
            levelData(iLast).level < -1.0# * 10 ^ 29 Then
            'don't attempt to draw anything
        Else
            eyeshwr.drawVerticalLineToBottom(levelData(iLast).plottedChainage, _
                                             levelData(iLast).level, 0, drawStuff.cVgeVerticalLeader, 1)
        End If
        Dim chainageNow As Double

        ' Because the start value is far below any real chainage, the first valid point always
        ' gets labels.
        Dim chainageLastText As Double = -1.0# * 10 ^ 30
        ' Starts at 0, so every point can get labels.
        For i As Integer = 0 To iLast
            chainageNow = levelData(i).plottedChainage

            If levelData(i).level > -1.0# * 10 ^ 29 Then

                ' Points too close to the last labelled one are skipped so the vertical labels do
                ' not overlap. Example: with textTotalHeight 3 and the last label at 10, a point
                ' at 12 is skipped (12-3 < 10) and one at 13.5 is labelled.
                If chainageNow - vText.textTotalHeight < chainageLastText Then Continue For

                Dim str1 As String
                If drawStuff.plotPeggedChain Then
                    If levelData(i).referenceChainage > -1.0# * 10 ^ 29 Then
                        str1 = myUtility.fPbFormat(levelData(i).referenceChainage, 10, 3)
                        ' Each label is drawn a quarter turn from horizontal, offset left of its
                        ' chainage by the scaled clearance, at its row's pixel height.
                        eyeshwr.drawTextYPixels(str1, chainageNow - vText.textClearanceBelowScaled, CInt(textPos(1)), vText.textHeightPixels, Math.PI / 2.0#, False, 0, drawStuff.cVgeChainageText)
                    End If
                End If

                If drawStuff.plotShiftChain Then
                    If levelData(i).plottedChainage > -1.0# * 10 ^ 29 Then
                        str1 = myUtility.fPbFormat(levelData(i).plottedChainage, 10, 3)
                        eyeshwr.drawTextYPixels(str1, chainageNow - vText.textClearanceBelowScaled, CInt(textPos(2)), vText.textHeightPixels, Math.PI / 2.0#, False, 0, drawStuff.cVgeShiftChainageText)
                    End If
                End If

                If drawStuff.plotNSLevel Then
                    If levelData(i).level > -1.0# * 10 ^ 29 Then
                        str1 = myUtility.fPbFormat(levelData(i).level, 10, 3)
                        eyeshwr.drawTextYPixels(str1, chainageNow - vText.textClearanceBelowScaled, CInt(textPos(3)), vText.textHeightPixels, Math.PI / 2.0#, False, 0, drawStuff.cVgeExistingText)
                    End If
                End If

                Dim designLevel As Double

                ' The design level is fetched once and shared by the design row and the difference
                ' row.
                If drawStuff.plotDesignLevel Or drawStuff.plotLevelDifference Then
                    drawStuff.levelSource.getLevel(chainageNow, designLevel)
                End If

                If drawStuff.plotDesignLevel Then
                    If designLevel > -1.0# * 10 ^ 29 Then
                        str1 = myUtility.fPbFormat(designLevel, 10, 3)
                        eyeshwr.drawTextYPixels(str1, chainageNow - vText.textClearanceBelowScaled, CInt(textPos(4)), vText.textHeightPixels, Math.PI / 2.0#, False, 0, drawStuff.cVgeDesignText)
                    End If
                End If

                If drawStuff.plotLevelDifference Then
                    If designLevel > -1.0# * 10 ^ 29 And levelData(i).level > -1.0# * 10 ^ 29 Then
                        ' The difference is design minus existing, so design 12.5 over existing
                        ' 12.2 gives 0.3. Trim removes any surrounding spaces in the formatted
                        ' text.
                        str1 = myUtility.fPbFormat(designLevel - levelData(i).level, 10, 3)
                        eyeshwr.drawTextYPixels(Trim(str1), chainageNow - vText.textClearanceBelowScaled, CInt(textPos(5)), vText.textHeightPixels, Math.PI / 2.0#, False, 0, drawStuff.cVgeLevelDifference)
                    End If
                End If
                ' Updated for every point with a valid level, even when no label rows are enabled.
                chainageLastText = chainageNow
            End If
        Next

        ' With a single point the segment loop never runs, so a warning is written at that point
        ' instead.
        If levelData.Count = 1 Then
            Dim strx As String = _
            GETTEXT(7304, "Check widths & slopes on ALL legs")
            eyeshwr.drawText(strx, levelData(0).plottedChainage, levelData(0).level, 12.0#, 0.0#, False, 7, Color.White)
        End If
    End Sub

    ''' <summary>
    ''' Only widens the bounds passed in, so the caller must seed them, for example with extreme
    ''' values or with bounds from other items. Points with missing data are ignored.
    ''' </summary>
    Public Sub fullExtents(ByRef xmin As Double, ByRef ymin As Double, ByRef xmax As Double, ByRef ymax As Double) Implements IVGEDisplay.fullExtents
        If Not checkExtents Then Exit Sub

        For Each vgePoint As clsVGEPoint In levelData
            If vgePoint.plottedChainage < -1.0# * 10 ^ 29 Or vgePoint.level < -1.0# * 10 ^ 29 Then Continue For
            xmin = Math.Min(xmin, vgePoint.plottedChainage)
            ymin = Math.Min(ymin, vgePoint.level)
            xmax = Math.Max(xmax, vgePoint.plottedChainage)
            ymax = Math.Max(ymax, vgePoint.level)
        Next
    End Sub

    ''' <summary>
    ''' Widens ymin and ymax with the levels of points inside the window. It also adds levels
    ''' interpolated where xleft and xright fall within a segment, so a window lying between two
    ''' samples still gets the line's height there.
    ''' </summary>
    Public Sub xrangeExtents(xleft As Double, xright As Double, ByRef ymin As Double, ByRef ymax As Double) Implements IVGEDisplay.xrangeExtents
        If Not checkExtents Then Exit Sub

        Dim yInterp As Double

        For i As Integer = 0 To levelData.Count - 1
            If inBetweenWithTolerance(levelData(i).plottedChainage, xleft, xright, 0.001) Then
                ymin = Math.Min(ymin, levelData(i).level)
                ymax = Math.Max(ymax, levelData(i).level)
            End If
            If Not i = levelData.Count - 1 Then
                If inBetweenWithTolerance(xleft, levelData(i).plottedChainage, levelData(i + 1).plottedChainage, 0.001) Then
                    myUtility.RoadPtsInterpolate(levelData(i).plottedChainage, levelData(i).level, levelData(i + 1).plottedChainage, levelData(i + 1).level, xleft, yInterp)
                    ymin = Math.Min(ymin, yInterp)
                    ymax = Math.Max(ymax, yInterp)
                End If
                If inBetweenWithTolerance(xright, levelData(i).plottedChainage, levelData(i + 1).plottedChainage, 0.001) Then
                    myUtility.RoadPtsInterpolate(levelData(i).plottedChainage, levelData(i).level, levelData(i + 1).plottedChainage, levelData(i + 1).level, xright, yInterp)
                    ymin = Math.Min(ymin, yInterp)
                    ymax = Math.Max(ymax, yInterp)
                End If
            End If
            If xright < levelData(i).plottedChainage Then Exit For
        Next
    End Sub

    Public Property canDrawLines As Boolean Implements IVGEDisplay.canDrawLines
        Get
            Return _canDrawLines
        End Get
        Set(value As Boolean)
            _canDrawLines = value
        End Set
    End Property

    Public Property candrawText As Boolean Implements IVGEDisplay.candrawText
        Get
            Return _canDrawText
        End Get
        Set(value As Boolean)
            _canDrawText = value
        End Set
    End Property

    Public Property addToConstraintCombo As Boolean Implements IVGEDisplay.addToConstraintCombo
        Get
            Return _addToConstraintCombo
        End Get
        Set(value As Boolean)
            _addToConstraintCombo = value
        End Set
    End Property

    Public Property checkExtents As Boolean Implements IVGEDisplay.checkExtents
        Get
            Return _checkExtents
        End Get
        Set(value As Boolean)
            _checkExtents = value
        End Set
    End Property

    Public ReadOnly Property getStart As Double Implements IVGEDisplay.getStart
        Get
            ' An empty levelData makes the indexer throw.
            Return levelData(0).plottedChainage
        End Get
    End Property
End Class

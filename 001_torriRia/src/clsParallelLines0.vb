' Holds one straight or circular segment of a chain being offset sideways: the old fields keep the
' original geometry and the new fields hold the offset result. A copy made by deepClone is moved
' with parallel, then intersect is called on consecutive pairs so that each segment's end and the
' next one's start meet at a shared point. The trimmed ends are held in newStartXInter through
' newEndYInter. OffSetLength or arcLength measures them, and directionReversed tells whether
' trimming flipped a line. newCentre rebuilds an arc's centre from its trimmed ends and radius
' through computeIP.
Imports System.Collections.Generic

Public Class clsParallelLines0
    ''' <summary>
    ''' The original geometry, set by clsParallelLines1.addSegment. olddelx and olddely are the
    ''' end-minus-start changes that directionReversed compares against. For arcs, iHand 1 makes
    ''' copySegs shrink the radius by the offset.
    ''' </summary>
    Public oldx1 As Double
    Public oldy1 As Double
    Public oldx2 As Double
    Public oldy2 As Double
    Public oldBearing As Double
    Public oldRadius As Double
    Public iHand As Integer
    Public isArc As Boolean
    Public oldCx As Double
    Public oldCy As Double
    Public olddelx As Double
    Public olddely As Double
    Public oldIPx As Double
    Public oldIPy As Double

    ''' <summary>
    ''' newx1..newy2 are the shifted ends before trimming; the Inter fields start as copies of them
    ''' and are moved by intersect.
    ''' </summary>
    Public newx1 As Double
    Public newy1 As Double
    Public newx2 As Double
    Public newy2 As Double
    Public newRadius As Double
    Public newCX As Double
    Public newCY As Double
    Public newBearing As Double
    Public newStartXInter As Double
    Public newStartYInter As Double
    Public newEndXInter As Double
    Public newEndYInter As Double
    Public newIPx As Double
    Public newIPy As Double
    Public newDelta As Double
    Public newLength As Double
    Public spiralSegment As Boolean

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Copies only the old geometry and the flags. Every new field stays at its default, and oldIPx
    ''' and oldIPy are not copied.
    ''' </summary>
    Public Sub deepClone(ByVal newLine As clsParallelLines0)
        With newLine
            .oldx1 = oldx1
            .oldy1 = oldy1
            .oldx2 = oldx2
            .oldy2 = oldy2
            .oldRadius = oldRadius
            .iHand = iHand
            .isArc = isArc
            .oldCx = oldCx
            .oldCy = oldCy
            .oldBearing = oldBearing
            .olddelx = olddelx
            .olddely = olddely
            .spiralSegment = spiralSegment
        End With
    End Sub


    ''' <summary>
    ''' No arc of newRadius can span a chord longer than its diameter. With newLength 10 and radius
    ''' 4, 25 &gt; 16, so the segment is marked as a line and False is returned.
    ''' </summary>
    Public Function newCentre() As Boolean
        Dim leftHand As Boolean
        If newLength * newLength * 0.25 > newRadius * newRadius Then
            isArc = False
            newCentre = False
            Return False
        End If
        ' iHand 1 maps to a right-hand call; every other value is treated as left-hand.
        If iHand = 1 Then
            leftHand = False
        Else
            leftHand = True
        End If

        computeIP(newStartXInter, newStartYInter, newEndXInter, newEndYInter, newRadius, leftHand, newIPx, newIPy, newCX, newCY)
        newCentre = True
    End Function

    ''' <summary>
    ''' Both original ends move by the offset at oldBearing plus a quarter turn, so a positive
    ''' offset goes to the same side along the whole chain. The call to OffSetLength stores
    ''' newLength as a side effect.
    ''' </summary>
    Public Sub parallel(ByVal offset As Double)
        myUtility.sPBBandD(oldx1, oldy1, oldBearing + Math.PI / 2, offset, newx1, newy1)
        myUtility.sPBBandD(oldx2, oldy2, oldBearing + Math.PI / 2, offset, newx2, newy2)
        newStartXInter = newx1
        newStartYInter = newy1
        newEndXInter = newx2
        newEndYInter = newy2
        newBearing = myUtility.calcbearing(newx1, newy1, newx2, newy2)
        ' An arc keeps its centre; its new radius comes from copySegs.
        newCX = oldCx
        newCY = oldCy
        Dim ll As Double = OffSetLength()
        If ll < 0.001 Then
        End If
    End Sub

    ''' <summary>
    ''' Must follow parallel on both segments, since it reads their shifted ends. It writes this
    ''' segment's end and the next segment's start, so calling it over pairs in order carries each
    ''' joint forward.
    ''' </summary>
    Public Sub intersect(ByVal nextSegment As clsParallelLines0)
        Dim intersectX, intersectY As Double
        Dim solved As Boolean


        If Not isArc And Not nextSegment.isArc Then
            With nextSegment
                ' If no intersection is solved, for example for parallel lines, both ends keep the
                ' positions that parallel gave them.
                solved = myUtility.LineIntersectPts(newx1, newy1, newx2, newy2, .newx1, .newy1, .newx2, .newy2, intersectX, intersectY, True, 0)
                If solved Then
                    newEndXInter = intersectX
                    newEndYInter = intersectY
                    .newStartXInter = intersectX
                    .newStartYInter = intersectY

                    Dim ll As Double = OffSetLength()
                    If ll < 0.001 Then
                    End If
                End If
            End With
        ElseIf isArc And nextSegment.isArc Then
            ' Ends already within the theSame tolerance are simply copied across, with no circle
            ' intersection.
            If theSame(newEndXInter, newEndYInter, nextSegment.newStartXInter, nextSegment.newStartYInter) Then
                nextSegment.newStartXInter = newEndXInter
                nextSegment.newStartYInter = newEndYInter
            Else

                Dim xy0 As New List(Of clsXYPoint)
                ' Of the candidate points, the one nearest this arc's current end becomes the
                ' shared joint.
                solved = myUtility.circleCircleIntersect(newCX, newCY, newRadius, nextSegment.newCX, nextSegment.newCY, nextSegment.newRadius, xy0)

                If solved Then
                    Dim nearX, nearY As Double
                    findClosest(newEndXInter, newEndYInter, xy0, nearX, nearY)

                    newEndXInter = nearX
                    newEndYInter = nearY

                    nextSegment.newStartXInter = nearX
                    nextSegment.newStartYInter = nearY
                End If
            End If
        ElseIf isArc And Not nextSegment.isArc Then
            Dim xy0 As New List(Of clsXYPoint)
            If theSame(newEndXInter, newEndYInter, nextSegment.newStartXInter, nextSegment.newStartYInter) Then
                nextSegment.newStartXInter = newEndXInter
                nextSegment.newStartYInter = newEndYInter
                Exit Sub
            End If
            ' The next line is intersected with this arc's circle using the line's current ends.
            solved = myUtility.lineCircleIntersect(nextSegment.newStartXInter, nextSegment.newStartYInter, nextSegment.newEndXInter, nextSegment.newEndYInter, newCX, newCY, newRadius, xy0)

            If solved Then
                Dim nearX, nearY As Double
                findClosest(newEndXInter, newEndYInter, xy0, nearX, nearY)

                newEndXInter = nearX
                newEndYInter = nearY

                nextSegment.newStartXInter = nearX
                nextSegment.newStartYInter = nearY
            End If

        ElseIf Not isArc And nextSegment.isArc Then
            Dim xy0 As New List(Of clsXYPoint)

            If theSame(newEndXInter, newEndYInter, nextSegment.newStartXInter, nextSegment.newStartYInter) Then
                nextSegment.newStartXInter = newEndXInter
                nextSegment.newStartYInter = newEndYInter
                Exit Sub
            End If
            solved = myUtility.lineCircleIntersect(newStartXInter, newStartYInter, newEndXInter, newEndYInter, nextSegment.newCX, nextSegment.newCY, nextSegment.newRadius, xy0)

            If solved Then
                Dim nearX, nearY As Double
                ' For a line followed by an arc, the candidate nearest the line's end is taken,
                ' not the one nearest the arc's far end.
                findClosest(newEndXInter, newEndYInter, xy0, nearX, nearY)

                newEndXInter = nearX
                newEndYInter = nearY

                nextSegment.newStartXInter = nearX
                nextSegment.newStartYInter = nearY
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the first point at the smallest distance; when the list is empty, closex and closey
    ''' are left as the caller passed them.
    ''' </summary>
    Private Sub findClosest(ByVal x As Double, ByVal y As Double, ByVal intersect As List(Of clsXYPoint), ByRef closex As Double, ByRef closey As Double)
        Dim dist As Double
        Dim minDist As Double = 1.0E+30
        For Each obP As clsXYPoint In intersect
            dist = myUtility.distance(x, y, obP.x, obP.y)
            If dist < minDist Then
                minDist = dist
                closex = obP.x
                closey = obP.y
            End If
        Next obP
    End Sub

    ''' <summary>
    ''' Each axis is tested separately against 0.005, so (0,0) and (0.004,0.004) count as the same
    ''' even though they lie about 0.0057 apart.
    ''' </summary>
    Public Function theSame(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Boolean
        If Math.Abs((x1 - x2)) < 0.005 Then
            If Math.Abs((y2 - y1)) < 0.005 Then Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The measured distance is the full chord, so 0.5 × chord / radius is the sine of half the
    ''' angle. For a chord of 10 and a radius of 10, delt = 2·asin(0.5) ≈ 1.047, giving a length of
    ''' about 10.47. A chord longer than the diameter makes Math.Asin return NaN.
    ''' </summary>
    Public Function arcLength() As Double
        Dim halfChord As Double = myUtility.distance(newStartXInter, newStartYInter, newEndXInter, newEndYInter)
        Dim delt As Double = 2 * Math.Asin(0.5 * halfChord / newRadius)
        newLength = newRadius * delt
        newDelta = delt
        Return newLength
    End Function

    ''' <summary>
    ''' For an arc this measures the chord between the trimmed ends, not the arc length.
    ''' </summary>
    Public Function OffSetLength() As Double
        newLength = myUtility.distance(newStartXInter, newStartYInter, newEndXInter, newEndYInter)
        Return newLength
    End Function

    ''' <summary>
    ''' Compares the sign of the x change before and after trimming; a new change of exactly zero
    ''' counts as reversed. Example: olddelx 5 and a trimmed change of -2 gives True.
    ''' </summary>
    Public Function directionReversed() As Boolean
        Dim postDelX As Double = newEndXInter - newStartXInter
        Dim postDelY As Double = newEndYInter - newStartYInter
        ' For a near-vertical original, where the x change is under 0.0001, the y changes are
        ' compared instead.
        If Math.Abs(olddelx) < 0.0001 Then
            If olddely > 0 And postDelY > 0 Then
                Return False
            ElseIf olddely < 0 And postDelY < 0 Then
                Return False
            Else
                Return True
            End If
        End If

        If olddelx > 0 And postDelX > 0 Then
            Return False
        ElseIf olddelx < 0 And postDelX < 0 Then
            Return False
        Else
            Return True
        End If
    End Function

End Class

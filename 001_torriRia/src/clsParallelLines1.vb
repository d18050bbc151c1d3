' Builds a sideways offset of a chain of straight and circular segments. addSegment collects the
' original segments in order into lineSegs. computeParallel then copies them into parallelSegments
' with offset radii, shifts each copy, joins neighbours through intersect, and rejects results
' with a collapsed or reversed segment, reporting a 1-based segment number and an error type.
' computeLengths, updateFrameCoords, drawParallel and returnParallelSegs read parallelSegments, so
' they depend on computeParallel having run; before that the list is Nothing.
Imports System.Collections.Generic
Imports System.Linq

Public Class clsParallelLines1
    Private lineSegs As New List(Of clsParallelLines0)
    Private parallelSegments As List(Of clsParallelLines0)

    Public Function returnParallelSegs() As List(Of clsParallelLines0)
        Return parallelSegments
    End Function

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Adds a straight segment; the delta fields can be set after Add because the list holds the
    ''' same object.
    ''' </summary>
    Public Sub addSegment(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
        Dim newLine As New clsParallelLines0

        newLine.oldx1 = x1
        newLine.oldy1 = y1
        newLine.oldx2 = x2
        newLine.oldy2 = y2

        newLine.oldBearing = myUtility.calcbearing(x1, y1, x2, y2)
        newLine.isArc = False
        lineSegs.Add(newLine)
        newLine.olddelx = x2 - x1
        newLine.olddely = y2 - y1
    End Sub

    Public Sub addSegment(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double,
                            ByVal spiral As Boolean)
        Dim newLine As New clsParallelLines0

        newLine.oldx1 = x1
        newLine.oldy1 = y1
        newLine.oldx2 = x2
        newLine.oldy2 = y2

        newLine.oldBearing = myUtility.calcbearing(x1, y1, x2, y2)
        newLine.isArc = False
        lineSegs.Add(newLine)
        newLine.olddelx = x2 - x1
        newLine.olddely = y2 - y1
        newLine.spiralSegment = spiral
    End Sub

    Public Sub listSegments()

        For Each obLine As clsParallelLines0 In lineSegs

        Next obLine
        If parallelSegments Is Nothing Then
            Exit Sub
        End If
        For Each obLine As clsParallelLines0 In parallelSegments

        Next obLine

    End Sub

    ''' <summary>
    ''' Adds an arc. hand 1 makes copySegs shrink the radius by the offset, and any other value
    ''' grows it.
    ''' </summary>
    Public Sub addSegment(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double,
                           ByVal radius As Double, ByVal hand As Integer, cx As Double, cy As Double)
        Dim newLine As New clsParallelLines0

        newLine.oldx1 = x1
        newLine.oldy1 = y1
        newLine.oldx2 = x2
        newLine.oldy2 = y2

        newLine.oldBearing = myUtility.calcbearing(x1, y1, x2, y2)
        newLine.isArc = True
        newLine.oldRadius = radius
        newLine.iHand = hand
        newLine.oldCx = cx
        newLine.oldCy = cy
        lineSegs.Add(newLine)
        newLine.olddelx = x2 - x1
        newLine.olddely = y2 - y1

    End Sub

    ''' <summary>
    ''' Each segment, arcs included, is drawn as a straight line between its trimmed ends.
    ''' </summary>
    Public Sub drawParallel()

        For Each nLine As clsParallelLines0 In parallelSegments
            drawAline(nLine.newStartXInter, nLine.newStartYInter, nLine.newEndXInter, nLine.newEndYInter, 4, "red")
        Next

    End Sub

    ''' <summary>
    ''' newFrame is read from index 1 to its upper bound U and needs U - 1 segments. Points 1..U-1
    ''' take the start of segments 0..U-2, and point U takes the end of segment U-2. Each inner
    ''' point with a radius keeps its ratio of transition length to diameter. Example: radius 100,
    ''' transition in 40, offset 5, hand 1 gives radius 95 and transition in 38. A radius falling
    ''' below 0.001 returns False, leaving earlier points already updated.
    ''' </summary>
    Public Function updateFrameCoords(ByVal newFrame() As clsParallelIP, ByVal offset As Double) As Boolean
        Dim j As Integer
        For j = 1 To UBound(newFrame) - 1
            newFrame(j).IntPtX = parallelSegments(j - 1).newStartXInter
            newFrame(j).IntPtY = parallelSegments(j - 1).newStartYInter
        Next
        j = UBound(newFrame)
        newFrame(j).IntPtX = parallelSegments(j - 2).newEndXInter
        newFrame(j).IntPtY = parallelSegments(j - 2).newEndYInter

        For j = 2 To UBound(newFrame) - 1
            If newFrame(j).radius > 0.001 Then
                Dim ratioIn As Double = newFrame(j).LengthTransIn / (2 * newFrame(j).radius)
                Dim ratioOut As Double = newFrame(j).LengthTransOut / (2 * newFrame(j).radius)
                If newFrame(j).hand = 1 Then
                    newFrame(j).radius = newFrame(j).radius - offset
                Else
                    newFrame(j).radius = newFrame(j).radius + offset
                End If
                If newFrame(j).radius < 0.001 Then
                    Return False
                End If
                newFrame(j).LengthTransIn = ratioIn * 2 * newFrame(j).radius
                newFrame(j).LengthTransOut = ratioOut * 2 * newFrame(j).radius
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Arcs get their arc length and angle, and lines get their straight length, replacing the
    ''' chord length stored during the checks in computeParallel.
    ''' </summary>
    Public Sub computeLengths()
        For Each nLine As clsParallelLines0 In parallelSegments
            If nLine.isArc Then
                nLine.arcLength()
            Else
                nLine.OffSetLength()
            End If

        Next

    End Sub

    ''' <summary>
    ''' errorType 1 means an offset radius fell below 0.001, and minRadius then holds that segment's
    ''' original radius. Type 2 means a joined segment is shorter than 0.001, with minRadius set to
    ''' 0. Type 3 means a straight segment's direction reversed. parallel must run on every copy
    ''' before any intersect call, because intersect reads the shifted ends of both neighbours.
    ''' </summary>
    Public Function computeParallel(ByVal offset As Double, ByRef minRadius As Double, ByRef errorSeg As Integer, ByRef errorType As Integer) As Boolean
        Dim thisSeg, nextSeg As clsParallelLines0
        Dim segCount As Integer

        If Not copySegs(offset, minRadius, errorSeg) Then
            errorType = 1
            Return False
        End If

        For Each nLine As clsParallelLines0 In parallelSegments
            nLine.parallel(offset)
        Next

        For i As Integer = 0 To parallelSegments.Count - 2
            thisSeg = parallelSegments(i)
            nextSeg = parallelSegments(i + 1)
            thisSeg.intersect(nextSeg)
        Next

        segCount = 0
        For Each nLine As clsParallelLines0 In parallelSegments
            segCount = segCount + 1
            If nLine.OffSetLength() < 0.001 Then
                minRadius = 0
                errorSeg = segCount
                errorType = 2
                Return False
            End If
        Next

        segCount = 0
        For Each nLine As clsParallelLines0 In parallelSegments
            segCount = segCount + 1
            If Not nLine.isArc Then
                If nLine.directionReversed() Then
                    errorSeg = segCount
                    errorType = 3
                    Return False
                End If
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' parallelSegments is rebuilt on each call, so repeated offsets always start from the original
    ''' segments. Example: radius 20, hand 1 and offset 25 give -5, so the call fails with minRadius
    ''' 20 and errorSeg set to that segment's 1-based position.
    ''' </summary>
    Private Function copySegs(ByVal offset As Double, ByRef minRadius As Double, ByRef errorSeg As Integer) As Boolean
        parallelSegments = New List(Of clsParallelLines0)
        Dim newLine As clsParallelLines0
        Dim segCount As Integer = 0

        For Each oldLine As clsParallelLines0 In lineSegs
            segCount = segCount + 1
            newLine = New clsParallelLines0
            oldLine.deepClone(newLine)
            If newLine.isArc Then
                If newLine.iHand = 1 Then
                    newLine.newRadius = oldLine.oldRadius - offset
                    If newLine.newRadius < 0.001 Then
                        minRadius = oldLine.oldRadius
                        errorSeg = segCount
                        Return False
                    End If
                Else
                    newLine.newRadius = oldLine.oldRadius + offset
                    If newLine.newRadius < 0.001 Then
                        minRadius = oldLine.oldRadius
                        errorSeg = segCount
                        Return False
                    End If
                End If
            End If
            parallelSegments.Add(newLine)
        Next

        Return True
    End Function

    Public Sub saveParallelAs2DPoly()

    End Sub
End Class

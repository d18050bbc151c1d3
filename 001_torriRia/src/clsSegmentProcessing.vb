''' <summary>
''' Merges a chain of segments into fewer pieces and writes them to a clsAutocadPolyLine.
''' simplifyLines expects bits in drawing order, each with status already set by addstatus. It folds
''' an in-line straight into the previous straight, extends the previous matching-radius arc when
''' arcLengthAngle gives consistent results for the longer arc, and turns mismatched-radius segments
''' into straights. createPoly then adds the kept end points in order and attaches an arc value to
''' each non-straight piece.
''' </summary>
Public Class clsSegmentProcessing
    Public bits As New List(Of clsJoinLinesSegment)
    Public Sub simplifyLines()
        ' An empty list is left alone. Otherwise the first segment is always kept as the first
        ' piece.
        If bits.Count = 0 Then Exit Sub
        Dim newbits As New List(Of clsJoinLinesSegment)
        newbits.Add(bits(0))
        Dim num As Integer = 0
        For i = 1 To bits.Count - 1
            num = newbits.Count - 1
            Select Case bits(i).status
                Case lineSegmentArcStatus.linesegment1
                    Dim x3 As Double = 0
                    Dim l1, l2 As Double
                    ' Tested against the last kept segment. When that segment is a straight line
                    ' and l2 is within 0.001 the new end point extends that segment instead of
                    ' starting a new piece.
                    qDistAlong(newbits(num).pt1.section.xQZ, newbits(num).pt1.section.yQZ, newbits(num).pt2.section.xQZ, newbits(num).pt2.section.yQZ, bits(i).pt2.section.xQZ, bits(i).pt2.section.yQZ, x3, l1, l2)
                    If newbits(num).status <> lineSegmentArcStatus.linesegment1 OrElse System.Math.Abs(l2) > 0.001 Then
                        newbits.Add(bits(i))
                    Else
                        newbits(num).pt2 = bits(i).pt2
                    End If
                Case lineSegmentArcStatus.RadiusMatches2
                    ' A matching-radius segment that follows any other kind of piece starts a new
                    ' piece.
                    If newbits(newbits.Count - 1).status <> lineSegmentArcStatus.RadiusMatches2 Then
                        newbits.Add(bits(i))
                        Continue For
                    End If
                    Dim rad1, rad2 As Double
                    Dim ang1, ang2 As Double

                    Dim not1, not2 As Double
                    Dim rad3, rad4 As Double
                    Dim ang3, ang4 As Double
                    ' Measures the last kept arc from its start to its end, using the new
                    ' segment's radius. Only rad2 and ang2 are compared below.
                    arcLengthAngle(newbits(num).pt1.section.xQZ, newbits(num).pt1.section.yQZ, newbits(num).pt2.section.xQZ, newbits(num).pt2.section.yQZ, bits(i).pt2.radius, rad1, ang1, rad2, ang2)

                    ' Measures the same start to the new segment's end. If the call returns False,
                    ' the segment is kept as a separate piece.
                    If arcLengthAngle(newbits(num).pt1.section.xQZ, newbits(num).pt1.section.yQZ, bits(i).pt2.section.xQZ, bits(i).pt2.section.yQZ, bits(i).pt2.radius, not1, not2, rad3, ang3) Then
                        Dim ok As Boolean = True
                        ' The arc is extended only if both outputs agree within 0.001 and not1
                        ' stays within the limit tested next.
                        If System.Math.Abs(rad2 - rad3) > 0.001 Or System.Math.Abs(ang2 - ang3) > 0.001 Then
                            ok = False
                        End If
                        If System.Math.Abs(not1) > 2.5132741228718323 Then
                            ok = False
                        End If
                        If ok Then
                            newbits(num).pt2 = bits(i).pt2
                        Else
                            newbits.Add(bits(i))
                        End If
                    Else
                        newbits.Add(bits(i))
                    End If
                Case lineSegmentArcStatus.radiusMismatch3
                    ' Changing the status means a following straight can extend this piece.
                    bits(i).status = lineSegmentArcStatus.linesegment1
                    newbits.Add(bits(i))
            End Select
        Next
        'reset to the new bits - simplified
        bits = newbits
    End Sub
    ''' <summary>
    ''' arcANgle is sized before any point is added. Only the first segment adds its start point,
    ''' and each segment then adds its end, so segments must join end to start.
    ''' </summary>
    Public Sub createPoly(CSDPoly As clsAutocadPolyLine)
        ReDim CSDPoly.arcANgle(bits.Count + 1)
        Dim num As Integer
        Dim rad, ang, rad2, ang2 As Double
        For i = 0 To bits.Count - 1
            If bits(i).status = lineSegmentArcStatus.linesegment1 Then
                If i = 0 Then
                    CSDPoly.addNextPoint(bits(i).pt1.section.xQZ, bits(i).pt1.section.yQZ)
                End If
                CSDPoly.addNextPoint(bits(i).pt2.section.xQZ, bits(i).pt2.section.yQZ)
            Else
                If i = 0 Then
                    CSDPoly.addNextPoint(bits(i).pt1.section.xQZ, bits(i).pt1.section.yQZ)
                End If
                CSDPoly.addNextPoint(bits(i).pt2.section.xQZ, bits(i).pt2.section.yQZ)
                ' num indexes the point just before the end that was added, which is where this
                ' arc starts. rad is computed with pt1's radius.
                num = CSDPoly.coords.Count - 2
                arcLengthAngle(bits(i).pt1.section.xQZ, bits(i).pt1.section.yQZ, bits(i).pt2.section.xQZ, bits(i).pt2.section.yQZ, bits(i).pt1.radius, rad, ang, rad2, ang2)
                CSDPoly.addArcAngle(num, rad)
            End If
        Next
    End Sub
End Class

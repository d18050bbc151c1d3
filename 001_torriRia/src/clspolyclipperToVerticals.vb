' Clips a connected run of line segments to the vertical band between leftlimit and rightlimit and
' writes what survives into the supplied polyline. Both clipper overloads turn 1-based point lists
' into consecutive segments and pass them to clipthelines. clipthelines keeps, trims or drops each
' segment, using totheleft and totheright, and then chains the pieces into polyline points. An
' input that starts and ends at the same point is closed again afterwards.
Imports Teigha.Geometry
Public Class clspolyclipperToVerticals

    Public Sub clipper(theSection As clsSection1, leftlimit As Double, rightlimit As Double, polyline As clsAutocadPolyLine)

        Dim cliplines As New List(Of clsAutocadLine)
        ' Points are read from index 1, so ptCount points give ptCount - 1 segments, each running
        ' from point i to point i + 1.
        For i As Integer = 1 To theSection.ptCount - 1
            Dim c As New clsAutocadLine
            cliplines.Add(c)
            With c
                .x1 = theSection.xsectCLS(i).offsetQZ
                .y1 = theSection.xsectCLS(i).levelQZ
                .x2 = theSection.xsectCLS(i + 1).offsetQZ
                .y2 = theSection.xsectCLS(i + 1).levelQZ
            End With
        Next i

        clipthelines(cliplines, leftlimit, rightlimit, polyline)

    End Sub


    Public Sub clipper(x() As Double, y() As Double, leftlimit As Double, rightlimit As Double, polyline As clsAutocadPolyLine)

        Dim cliplines As New List(Of clsAutocadLine)
        ' Index 0 of x and y is ignored, and segments run from i to i + 1 up to UBound.
        For i As Integer = 1 To UBound(x) - 1
            Dim c As New clsAutocadLine
            cliplines.Add(c)
            With c
                .x1 = x(i)
                .y1 = y(i)
                .x2 = x(i + 1)
                .y2 = y(i + 1)
            End With
        Next i

        clipthelines(cliplines, leftlimit, rightlimit, polyline)

    End Sub

    Public Sub clipthelines(cliplines As List(Of clsAutocadLine), leftlimit As Double, rightlimit As Double, polyline As clsAutocadPolyLine)

        Dim outputLines As New List(Of clsAutocadLine)

        Dim x1InRange As Boolean
        Dim x2InRange As Boolean
        Dim closedFlag As Boolean = False
        ' Closure is judged on the unclipped input, with start and end matching within 0.001 in
        ' both x and y. An empty list makes Item(0) throw.
        Dim lastPt As Integer = cliplines.Count - 1

        If Math.Abs(cliplines.Item(0).x1 - cliplines.Item(lastPt).x2) < 0.001 Then
            If Math.Abs(cliplines.Item(0).y1 - cliplines.Item(lastPt).y2) < 0.001 Then
                closedFlag = True
            End If
        End If

        For Each c As clsAutocadLine In cliplines

            If inBetweenWithTolerance(c.x1, leftlimit, rightlimit, 0.001) Then
                x1InRange = True
            Else
                x1InRange = False
            End If

            If inBetweenWithTolerance(c.x2, leftlimit, rightlimit, 0.001) Then
                x2InRange = True
            Else
                x2InRange = False
            End If

            If x1InRange And x2InRange Then
                outputLines.Add(c)

            Else
                ' A segment with both ends outside is dropped only when both lie on the same side.
                ' One that spans the whole band falls through and is trimmed at both ends.
                If Not x1InRange And Not x2InRange Then
                    If totheleft(leftlimit, c) Then
                        GoTo nextc
                    ElseIf totheright(rightlimit, c) Then
                        GoTo nextc
                    End If
                End If

                Dim c2 As New clsAutocadLine
                outputLines.Add(c2)
                If x1InRange Then
                    c2.x1 = c.x1
                    c2.y1 = c.y1
                Else
                    ' An end outside the band moves to the limit on its side. The limit x is set
                    ' first and then passed, with the segment ends, to RoadPtsInterpolate for the
                    ' matching level. For example, with limits 2 and 8, x1 = 0 takes the leftlimit
                    ' branch.
                    If c.x1 < leftlimit Then
                        c2.x1 = leftlimit
                        myUtility.RoadPtsInterpolate(c.x1, c.y1, c.x2, c.y2, c2.x1, c2.y1)
                    Else
                        c2.x1 = rightlimit
                        myUtility.RoadPtsInterpolate(c.x1, c.y1, c.x2, c.y2, c2.x1, c2.y1)
                    End If
                End If

                If x2InRange Then
                    c2.x2 = c.x2
                    c2.y2 = c.y2
                Else
                    ' An x2 that is outside the band but not beyond rightlimit must lie left of
                    ' leftlimit, as in a segment drawn from right to left.
                    If c.x2 > rightlimit Then
                        c2.x2 = rightlimit
                        myUtility.RoadPtsInterpolate(c.x1, c.y1, c.x2, c.y2, c2.x2, c2.y2)
                    Else
                        c2.x2 = leftlimit
                        myUtility.RoadPtsInterpolate(c.x1, c.y1, c.x2, c.y2, c2.x2, c2.y2)
                    End If
                End If
            End If
nextc:
        Next c


        If outputLines.Count = 0 Then
            ' The new object is assigned only to the ByVal parameter, so the caller's polyline
            ' gets no points when everything was clipped away.
            polyline = New clsAutocadPolyLine
        Else

            '** start adding the points to the poly 
            Dim p As New Point2d(outputLines.Item(0).x1, outputLines.Item(0).y1)
            polyline.addNextPoint(p)

            p = New Point2d(outputLines.Item(0).x2, outputLines.Item(0).y2)
            polyline.addNextPoint(p)

            For i As Integer = 1 To outputLines.Count - 1
                '** points may have to be inserted if the previous line ends on a limit and this line
                '   starts on a limit
                '** left hand limit
                If Math.Abs(outputLines.Item(i - 1).x2 - leftlimit) < 0.001 Then
                    If Math.Abs(outputLines.Item(i).x1 - leftlimit) < 0.001 Then
                        p = New Point2d(outputLines.Item(i - 1).x2, outputLines.Item(i - 1).y2)
                        polyline.addNextPoint(p)
                        p = New Point2d(outputLines.Item(i).x1, outputLines.Item(i).y1)
                        polyline.addNextPoint(p)
                        GoTo plinepts
                    End If
                End If

                '** right hand limit
                If Math.Abs(outputLines.Item(i - 1).x2 - rightlimit) < 0.001 Then
                    If Math.Abs(outputLines.Item(i).x1 - rightlimit) < 0.001 Then
                        p = New Point2d(outputLines.Item(i - 1).x2, outputLines.Item(i - 1).y2)
                        polyline.addNextPoint(p)
                        p = New Point2d(outputLines.Item(i).x1, outputLines.Item(i).y1)
                        polyline.addNextPoint(p)
                    End If
                End If
' Every piece adds both of its ends, so pieces that join repeat their shared point.
plinepts:
                p = New Point2d(outputLines.Item(i).x1, outputLines.Item(i).y1)
                polyline.addNextPoint(p)

                p = New Point2d(outputLines.Item(i).x2, outputLines.Item(i).y2)
                polyline.addNextPoint(p)
            Next i

            If closedFlag Then
                Call polyline.forceclose()
            End If
        End If

    End Sub

    ''' <summary>
    ''' The comparisons here and in totheleft are strict, so a segment with either end exactly on
    ''' the limit is not treated as wholly outside.
    ''' </summary>
    Public Function totheright(rightlimit As Double, aline As clsAutocadLine) As Boolean
        If aline.x1 > rightlimit And aline.x2 > rightlimit Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function totheleft(leftlimit As Double, aline As clsAutocadLine) As Boolean
        If aline.x1 < leftlimit And aline.x2 < leftlimit Then
            Return True
        Else
            Return False
        End If
    End Function

End Class

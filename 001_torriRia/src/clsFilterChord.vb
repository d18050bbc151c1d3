' Thins a cross-section's points with a chord test. separateLeftRight fills the leftSide and
' rightSide fields. Each list is then walked from its first point, stretching a chord over the
' following points while all of them lie within the vertical tolerance. The kept points go to
' combinelists. The fields carry the lists and the tolerance between these calls, so
' separateLeftRight has to run first.
Option Compare Text

Public Class clsfilterChord
    Dim leftSide As List(Of sectionTYPEQZ)
    Dim rightSide As List(Of sectionTYPEQZ)
    Dim minOffsetDist4 As Double

    Public Function filterByChord(ByRef section As clsSection1, filterset As String, chordOffset As Double) As clsSection1
        '...........................................................
        separateLeftRight(filterset, section)
        minOffsetDist4 = chordOffset
        ' Each list is passed ByRef, so the thinned list replaces the field. A list of two or
        ' fewer points stays unchanged.
        checkChordMaxHeightOffset4(leftSide)
        checkChordMaxHeightOffset4(rightSide)
        Return combinelists(leftSide, rightSide)
    End Function

    ''' <summary>
    ''' From the last kept point, endpt grows while findDist stays within the tolerance; then endpt
    ''' - 1 is kept and becomes the new start. Example with tolerance 0.2 and (offset, level) points
    ''' (0,0), (1,0.1), (2,0), (3,5): the chord 0–2 misses point 1 by 0.1, so the run extends. The
    ''' chord 0–3 misses point 1 by about 1.57, so point 2 is kept. The final point is then
    ''' appended, giving points 0, 2 and 3.
    ''' </summary>
    Private Sub checkChordMaxHeightOffset4(ByRef currentList As List(Of sectionTYPEQZ))
        '.....................................................................
        If currentList.Count <= 2 Then
            Exit Sub
        End If
        '
        Dim newList As New List(Of sectionTYPEQZ)
        Dim dist As Double
        '
        newList.Add(currentList(0))
        Dim startpt As Integer = 0
        Dim endpt As Integer
        Dim lastidx As Integer
        '
        Dim last As Boolean = False
        endpt = startpt + 2
        Do Until last
            dist = findDist(startpt, endpt, currentList)
            If dist <= minOffsetDist4 Then
                endpt += 1
            Else
                ' When endpt has run past the list, findDist gives 1.0E+30, so this branch keeps
                ' the final point and ends the walk.
                newList.Add(currentList(endpt - 1))
                lastidx = endpt - 1
                startpt = endpt - 1
                endpt = startpt + 2
                If startpt >= currentList.Count - 2 Then
                    last = True
                End If
            End If
        Loop
        If lastidx < currentList.Count - 1 Then
            newList.Add(currentList(currentList.Count - 1))
        End If
        currentList = newList
    End Sub

    ''' <summary>
    ''' Returns the largest vertical gap between the interior points and the line through startPt
    ''' and endPt, and returns early once that gap passes the tolerance. An endPt past the list
    ''' gives 1.0E+30, which makes the caller close the run.
    ''' </summary>
    Private Function findDist(startPt As Integer, endPt As Integer, currentlist As List(Of sectionTYPEQZ)) As Double
        '...........................................................
        Dim result As Double = 0
        If endPt > currentlist.Count - 1 Then
            Return 1.0E+30
        End If
        '
        Dim diff As Double
        Dim m As Double
        Dim c As Double
        myUtility.createLineEquation(currentlist(startPt).offsetQZ, currentlist(startPt).levelQZ, currentlist(endPt).offsetQZ, currentlist(endPt).levelQZ, m, c)
        For i As Integer = startPt + 1 To endPt - 1
            diff = Math.Abs(currentlist(i).levelQZ - (m * currentlist(i).offsetQZ + c))
            result = Math.Max(diff, result)
            If result > minOffsetDist4 Then
                Return result
            End If
        Next
        Return result
    End Function

    '...................................................................
    Public Sub separateLeftRight(cboProcess As String, section As clsSection1)
        '...........................................................
        '# We sort the points into the two lists
        '...........................................................
        leftSide = New List(Of sectionTYPEQZ)
        rightSide = New List(Of sectionTYPEQZ)
        ' Option Compare Text makes these names match in any case. LtoR and RtoL put every point,
        ' forward or reversed, into leftSide and leave rightSide empty. Any other value splits the
        ' points by offset sign, and points within 0.001 of zero go to both lists.
        Select Case cboProcess
            Case "LtoR"
                For i As Integer = 1 To section.ptCount
                    leftSide.Add(section.xsectCLS(i))
                Next
            Case "RtoL"
                For i As Integer = section.ptCount To 1 Step -1
                    leftSide.Add(section.xsectCLS(i))
                Next
            Case Else
                For i As Integer = 1 To section.ptCount
                    If section.xsectCLS(i).offsetQZ < -0.001 Then
                        leftSide.Add(section.xsectCLS(i))
                    ElseIf section.xsectCLS(i).offsetQZ > 0.001 Then
                        rightSide.Add(section.xsectCLS(i))
                    Else
                        leftSide.Add(section.xsectCLS(i))
                        rightSide.Add(section.xsectCLS(i))
                    End If
                Next
                ' Reversing one list changes which end its walk starts from, and the start is
                ' always kept.
                Select Case cboProcess
                    Case "fromCL"
                        leftSide.Reverse()
                    Case "fromOutside"
                        rightSide.Reverse()
                End Select
        End Select
    End Sub

End Class

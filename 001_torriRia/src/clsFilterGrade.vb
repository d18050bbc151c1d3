' Thins a cross-section's points by change of grade. A section of two or fewer points comes back
' as a copy. Otherwise separateLeftRight fills the leftSide and rightSide fields, and checkGrades1
' walks each list from its first point, growing a run while the slopes inside it stay within
' minGradeCh1. The kept points go to combinelists. minGradeCh1 is a public field that is reset
' from the percentage setting on each filtering call.
Option Compare Text

Public Class clsFilterGrade

    Dim leftSide As List(Of sectionTYPEQZ)
    Dim rightSide As List(Of sectionTYPEQZ)
    Public minGradeCh1 As Double

    Public Function filterByGrade(ByRef section As clsSection1, filterset As String, gradeChange As Double) As clsSection1
        '...........................................................
        If section.ptCount <= 2 Then
            ' A new section filled through copyData is returned, so the result is never the object
            ' the caller passed in.
            Dim copiedSection As New clsSection1
            section.copyData(copiedSection.xsectCLS, False)
            Return copiedSection
        End If
        '
        separateLeftRight(filterset, section)
        ' The setting is divided by 100, so a setting of 5 becomes 0.05 before it is compared with
        ' slope differences.
        minGradeCh1 = gradeChange / 100
        checkGrades1(leftSide)
        checkGrades1(rightSide)
        Return combinelists(leftSide, rightSide)
    End Function

    ''' <summary>
    ''' Reverses the list when its first offset is not below its last. Only the two end points are
    ''' compared, equal offsets also reverse the list, and lists of zero or one item are left alone.
    ''' </summary>
    Public Sub fixup(alist As List(Of sectionTYPEQZ))
        If alist.Count <= 1 Then
            Exit Sub
        End If
        If alist(0).offsetQZ < alist(alist.Count - 1).offsetQZ Then
            Exit Sub
        End If
        '
        alist.Reverse()
    End Sub

    ''' <summary>
    ''' Uses the same walk as the chord filter: endpt grows while findGradeCh stays within
    ''' minGradeCh1, then endpt - 1 is kept and becomes the next start. The first point and, after
    ''' the loop, the final point are always kept. ByRef lets the thinned list replace the caller's
    ''' field.
    ''' </summary>
    Private Sub checkGrades1(ByRef currentList As List(Of sectionTYPEQZ))
        '...........................................................
        If currentList.Count <= 2 Then
            Exit Sub
        End If
        '
        Dim newList As New List(Of sectionTYPEQZ)
        Dim gradechange As Double
        '
        newList.Add(currentList(0))
        Dim startpt As Integer = 0
        Dim endpt As Integer
        Dim lastidx As Integer
        Dim last As Boolean = False
        endpt = startpt + 2
        Do Until last
            gradechange = findGradeCh(startpt, endpt, currentList)
            If gradechange <= minGradeCh1 Then
                endpt += 1
            Else
                If endpt - 1 > currentList.Count - 1 Then
                    last = True
                Else
                    newList.Add(currentList(endpt - 1))
                    lastidx = endpt - 1
                    startpt = endpt - 1
                    endpt = startpt + 2
                    If startpt >= currentList.Count - 2 Then
                        last = True
                    End If
                End If
            End If
        Loop
        If lastidx < currentList.Count - 1 Then
            newList.Add(currentList(currentList.Count - 1))
        End If
        currentList = newList
    End Sub

    ''' <summary>
    ''' A run fails with 1.0E+30 in three cases: endPt is past the list, the bend at endPt - 1
    ''' exceeds the tolerance, or the slope from startPt to any point in the run differs from the
    ''' chord slope by more than the tolerance. Otherwise the largest difference is returned, and
    ''' that difference is 0 for i = endPt. Example: with startpt 0 and endpt 3, gradeCh first
    ''' compares the slope of points 2–3 with that of points 1–2.
    ''' </summary>
    Private Function findGradeCh(startPt As Integer, endPt As Integer, currentList As List(Of sectionTYPEQZ)) As Double
        '...........................................................
        If endPt > currentList.Count - 1 Then
            Return 1.0E+30
        End If
        '
        Dim theta_i As Double
        Dim theta_i1 As Double
        Dim result As Double = 0
        If gradeCh(currentList, endPt) > minGradeCh1 Then
            result = 1.0E+30
            Return result
        End If
        theta_i = myUtility.calcSlope(currentList(startPt).offsetQZ, currentList(startPt).levelQZ, currentList(endPt).offsetQZ, currentList(endPt).levelQZ)
        For i As Integer = startPt + 1 To endPt
            theta_i1 = myUtility.calcSlope(currentList(startPt).offsetQZ, currentList(startPt).levelQZ, currentList(i).offsetQZ, currentList(i).levelQZ)
            Dim grdche As Double = Math.Abs(theta_i - theta_i1)
            If grdche > minGradeCh1 Then
                result = 1.0E+30
                Return result
            End If
            result = Math.Max(grdche, result)
        Next
        Return result
    End Function

    ''' <summary>
    ''' Gives the absolute difference between the slopes of the two segments ending at endpt. It
    ''' reads endpt - 2, which is safe because the caller's endpt is always at least startpt + 2.
    ''' </summary>
    Private Function gradeCh(currentList As List(Of sectionTYPEQZ), endpt As Integer) As Double
        '...........................................................
        Dim result As Double = 0
        Dim slope1 = myUtility.calcSlope(currentList(endpt).offsetQZ, currentList(endpt).levelQZ, currentList(endpt - 1).offsetQZ, currentList(endpt - 1).levelQZ)
        Dim slope2 = myUtility.calcSlope(currentList(endpt - 1).offsetQZ, currentList(endpt - 1).levelQZ, currentList(endpt - 2).offsetQZ, currentList(endpt - 2).levelQZ)
        result = Math.Abs(slope1 - slope2)
        Return result
    End Function

    '...................................................................
    Public Sub separateLeftRight(cboProcess As String, section As clsSection1)
        '...........................................................
        '# We sort the points into the two lists
        '...........................................................
        leftSide = New List(Of sectionTYPEQZ)
        rightSide = New List(Of sectionTYPEQZ)
        ' The split matches the chord filter. LtoR and RtoL load all points into leftSide, forward
        ' or reversed. Other values split by offset sign, with near-zero points in both lists, and
        ' then fromCL or fromOutside reverses one side.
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
                Select Case cboProcess
                    Case "fromCL"
                        leftSide.Reverse()
                    Case "fromOutside"
                        rightSide.Reverse()
                End Select
        End Select
    End Sub

End Class

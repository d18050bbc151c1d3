' Thins a cross-section's points by height. separateLeftRight fills the leftSide and rightSide
' fields. In each list, checkHeights keeps the first point, every point whose level differs from
' the last kept point by more than the setting, and the final point. combinelists then builds the
' result.
Option Compare Text

Public Class clsFilterHt

    Dim leftSide As List(Of sectionTYPEQZ)
    Dim rightSide As List(Of sectionTYPEQZ)
    Dim minHeightDiff2 As Double

    Public Function filterByHt(ByRef section As clsSection1, filterset As String, htsetting As Double) As clsSection1
        '...........................................................
        separateLeftRight(filterset, section)
        minHeightDiff2 = htsetting
        checkHeights2(leftSide)
        checkHeights2(rightSide)
        Return combinelists(leftSide, rightSide)
    End Function

    Private Sub checkHeights2(ByRef currentside As List(Of sectionTYPEQZ))
        '...........................................................
        If currentside.Count > 2 Then
            checkHeights(currentside, minHeightDiff2)
        End If
    End Sub

    ''' <summary>
    ''' Each point is compared with the last kept point, not with its neighbour, so a slow steady
    ''' rise is still sampled each time it builds past the setting. Example with a setting of 0.1
    ''' and levels 0, 0.05, 0.2, 0.25, 0.3: 0 is kept first, and 0.2 differs from it by 0.2 and is
    ''' kept. 0.3 differs from 0.2 by exactly 0.1, so it is not kept in the scan and is appended at
    ''' the end, giving 0, 0.2, 0.3.
    ''' </summary>
    Private Sub checkHeights(ByRef currentlist As List(Of sectionTYPEQZ), heightdist As Double)
        '...........................................................
        If currentlist.Count <= 2 Then
            Exit Sub
        End If
        '
        Dim newlist As New List(Of sectionTYPEQZ)
        Dim diff As Double
        Dim found As Boolean = False
        Dim lastptAdded As Boolean = False
        '
        newlist.Add(currentlist(0))
        Dim currentpt As Integer = newlist.Count - 1
        '
        Dim startpt As Integer = 1
        Dim last As Boolean = False
        ' The inner For always reaches the final index, which sets last, so the list is scanned
        ' once.
        Do Until last
            If startpt > currentlist.Count - 1 Then
                Exit Do
            End If
            For i As Integer = startpt To currentlist.Count - 1
                If i = currentlist.Count - 1 Then
                    last = True
                End If
                diff = Math.Abs(currentlist(i).levelQZ - newlist(currentpt).levelQZ)
                If diff > heightdist Then
                    newlist.Add(currentlist(i))
                    currentpt = newlist.Count - 1
                    startpt = i
                    If i = currentlist.Count - 1 Then
                        lastptAdded = True
                    End If
                End If
            Next
        Loop
        '
        If Not lastptAdded Then
            ' The final point is appended only when the scan did not already keep it, so it never
            ' appears twice.
            newlist.Add(currentlist(currentlist.Count - 1))
        End If
        currentlist = newlist
    End Sub

    Public Sub separateLeftRight(cboProcess As String, section As clsSection1)
        '...........................................................
        '# We sort the points into the two lists
        '...........................................................
        leftSide = New List(Of sectionTYPEQZ)
        rightSide = New List(Of sectionTYPEQZ)
        ' The split matches the other filters. LtoR and RtoL put all points into leftSide. Other
        ' values split by offset sign, and near-zero points go to both sides.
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

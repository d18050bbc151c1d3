' Thins a cross-section's points by horizontal spacing. separateLeftRight fills the leftSide and
' rightSide fields, checkOffsets thins each list that holds more than two points, and combinelists
' builds the result. The setting is passed straight to checkOffsets rather than kept in a field.
Option Compare Text

Public Class clsFilterOffset

    Dim leftSide As List(Of sectionTYPEQZ)
    Dim rightSide As List(Of sectionTYPEQZ)
    '...................................................................

    Public Function filterByOffset(ByRef section As clsSection1, filterset As String, offsetSetting As Double) As clsSection1
        '...........................................................
        separateLeftRight(filterset, section)
        ' Each side is filtered on its own, so the order of these two calls does not change the
        ' result.
        If rightSide.Count > 2 Then
            checkOffsets(rightSide, offsetSetting)
        End If
        If leftSide.Count > 2 Then
            checkOffsets(leftSide, offsetSetting)
        End If
        Return combinelists(leftSide, rightSide)
    End Function

    ''' <summary>
    ''' Keeps the first point and each point whose offset lies more than offsetdist from the last
    ''' kept point. The absolute difference lets this work on lists running in either direction.
    ''' Example with a setting of 0.5 and offsets 0, 0.3, 0.6, 0.9, 1.4: 0.6 is kept, 0.9 is only
    ''' 0.3 from it and is dropped, and 1.4 is 0.8 away. Because 1.4 is also the final point,
    ''' lastptAdded is set, and the result is 0, 0.6, 1.4.
    ''' </summary>
    Public Sub checkOffsets(ByRef currentlist As List(Of sectionTYPEQZ), offsetdist As Double)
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
        For i As Integer = 1 To currentlist.Count - 1
            diff = Math.Abs(currentlist(i).offsetQZ - newlist(currentpt).offsetQZ)
            If diff > offsetdist Then
                newlist.Add(currentlist(i))
                currentpt = newlist.Count - 1
                If i = currentlist.Count - 1 Then
                    lastptAdded = True
                End If
            End If
        Next

        ' Unlike the height filter, the final point replaces the last kept point instead of being
        ' appended, unless only the first point was kept. Example with a setting of 1.0: offsets
        ' 0, 0.4, 1.2 and 1.5 keep 0 and 1.2, then 1.5 takes the place of 1.2.
        If Not lastptAdded Then
            If currentpt = 0 Then
                newlist.Add(currentlist(currentlist.Count - 1))
            Else
                newlist(currentpt) = currentlist(currentlist.Count - 1)
            End If
        End If
        ' ByRef lets this replace the caller's field with the thinned list.
        currentlist = newlist
    End Sub

    Public Sub separateLeftRight(cboProcess As String, section As clsSection1)
        '...........................................................
        '# We sort the points into the two lists
        '...........................................................
        leftSide = New List(Of sectionTYPEQZ)
        rightSide = New List(Of sectionTYPEQZ)
        ' As in the other filters, LtoR and RtoL load every point into leftSide and leave
        ' rightSide empty, so only that list is thinned.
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

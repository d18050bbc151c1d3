' Looks up superelevation cross slopes by chainage for a numbered alignment. Each
' clsSuperList2011_0 row holds four left and four right cross slopes at one chainage, with
' -1.0E+30 meaning unset. clsSuperList2011_AlignList_1 keeps the rows of one alignment and
' interpolates between neighbouring rows. clsSuperList2011_AlignCollection_2 maps alignment
' numbers to those lists and forwards queries to them. The slope comes back through a ByRef
' argument, and the Boolean result says whether a usable slope was found.
Option Compare Text
Public Class clsSuperList2011_0
    Implements IComparable
    ''' <summary>
    ''' Every field starts at -1.0E+30, which the lookups treat as no value.
    ''' </summary>
    Public chainage As Double = -1.0E+30
    Public LeftInLaneCrossSlope As Double = -1.0E+30
    Public LeftInShoulderCrossSlope As Double = -1.0E+30
    Public LeftOutLaneCrossSlope As Double = -1.0E+30
    Public LeftOutShoulderCrossSlope As Double = -1.0E+30
    Public RightInLaneCrossSlope As Double = -1.0E+30
    Public RightInShoulderCrossSlope As Double = -1.0E+30
    Public RightOutLaneCrossSlope As Double = -1.0E+30
    Public RightOutShoulderCrossSlope As Double = -1.0E+30
    ''' <summary>
    ''' Orders by ascending chainage. Equal chainages return 0. A Nothing argument is ordered after this row.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer _
           Implements IComparable.CompareTo

        If obj Is Nothing Then
            Return -1
        End If

        ' Any object that is not a clsSuperList2011_0 makes CType throw, so lists sorted through
        ' this method must hold only these rows.
        Dim otherTemperature As clsSuperList2011_0 = CType(obj, clsSuperList2011_0)

        If Me.chainage < otherTemperature.chainage Then
            Return -1
        ElseIf Me.chainage = otherTemperature.chainage Then
            Return 0
        Else
            Return 1
        End If

    End Function ' CompareTo
End Class
Public Class clsSuperList2011_AlignList_1
    ''' <summary>
    ''' Rows are read as consecutive pairs in list order, so they are expected to be sorted by
    ''' chainage, for example with List.Sort through CompareTo.
    ''' </summary>
    Public criticalList As New List(Of clsSuperList2011_0)
    ''' <summary>
    ''' Scans adjacent row pairs and uses the first pair whose chainage span holds the query, within
    ''' 0.001. side and superType pick which of the eight slope fields is interpolated between the
    ''' two rows' chainages. Fewer than two rows, no matching span, or a superType that matches no
    ''' case on every matching span all end the loop, returning the default False with getSlope
    ''' unchanged.
    ''' </summary>
    Public Function computeAlignSuper(ByVal chainage As Double, ByVal side As String, ByVal superType As String, ByRef getSlope As Double) As Boolean

        Dim p1 As clsSuperList2011_0
        Dim p2 As clsSuperList2011_0
        Dim newslope As Double

        For i As Integer = 0 To criticalList.Count - 1 - 1
            p1 = criticalList(i)
            p2 = criticalList(i + 1)

            If inBetweenWithTolerance(chainage, p1.chainage, p2.chainage, 0.001) Then
                ' Only the first letter decides the side: L or l (under Option Compare Text) takes
                ' the left fields, and any other text, including an empty string, takes the right
                ' ones.
                If Mid(side, 1, 1) = "L" Then

                    ' ts(119) to ts(122) select the inner shoulder, outer shoulder, inner lane and
                    ' outer lane fields. A type matching none of them moves on to the next pair.
                    Select Case UCase(superType)
                        Case ts(119).U
                            'Shoulder
                            myUtility.RoadPtsInterpolate(p1.chainage, p1.LeftInShoulderCrossSlope, p2.chainage, p2.LeftInShoulderCrossSlope, chainage, newslope)
                            ' A magnitude of 2.0 or more returns False at once without trying
                            ' later pairs, which keeps a value near the -1.0E+30 default from
                            ' being returned.
                            If System.Math.Abs(newslope) < 2.0 Then
                                getSlope = newslope
                                Return True
                            Else
                                Return False
                            End If
                        Case ts(120).U
                            'shoulder
                            myUtility.RoadPtsInterpolate(p1.chainage, p1.LeftOutShoulderCrossSlope, p2.chainage, p2.LeftOutShoulderCrossSlope, chainage, newslope)
                            If System.Math.Abs(newslope) < 2.0 Then
                                getSlope = newslope
                                Return True
                            Else
                                Return False
                            End If
                        Case ts(121).U
                            'inlane
                            myUtility.RoadPtsInterpolate(p1.chainage, p1.LeftInLaneCrossSlope, p2.chainage, p2.LeftInLaneCrossSlope, chainage, newslope)
                            If System.Math.Abs(newslope) < 2.0 Then
                                getSlope = newslope
                                Return True
                            Else
                                Return False
                            End If
                        Case ts(122).U
                            'outlane
                            myUtility.RoadPtsInterpolate(p1.chainage, p1.LeftOutLaneCrossSlope, p2.chainage, p2.LeftOutLaneCrossSlope, chainage, newslope)
                            If System.Math.Abs(newslope) < 2.0 Then
                                getSlope = newslope
                                Return True
                            Else
                                Return False
                            End If
                    End Select
                Else
                    ' The right-side branch mirrors the left one, using the Right fields for the
                    ' same four ts entries.
                    Select Case UCase(superType)
                        Case ts(119).U
                            ''inshoulder
                            myUtility.RoadPtsInterpolate(p1.chainage, p1.RightInShoulderCrossSlope, p2.chainage, p2.RightInShoulderCrossSlope, chainage, newslope)
                            If System.Math.Abs(newslope) < 2.0 Then
                                getSlope = newslope
                                Return True
                            Else
                                Return False
                            End If
                        Case ts(120).U
                            'outshoulder
                            myUtility.RoadPtsInterpolate(p1.chainage, p1.RightOutShoulderCrossSlope, p2.chainage, p2.RightOutShoulderCrossSlope, chainage, newslope)
                            If System.Math.Abs(newslope) < 2.0 Then
                                getSlope = newslope
                                Return True
                            Else
                                Return False
                            End If
                        Case ts(121).U
                            'inlane
                            myUtility.RoadPtsInterpolate(p1.chainage, p1.RightInLaneCrossSlope, p2.chainage, p2.RightInLaneCrossSlope, chainage, newslope)
                            If System.Math.Abs(newslope) < 2.0 Then
                                getSlope = newslope
                                Return True
                            Else
                                Return False
                            End If
                        Case ts(122).U
                            'outlane
                            myUtility.RoadPtsInterpolate(p1.chainage, p1.RightOutLaneCrossSlope, p2.chainage, p2.RightOutLaneCrossSlope, chainage, newslope)
                            If System.Math.Abs(newslope) < 2.0 Then
                                getSlope = newslope
                                Return True
                            Else
                                Return False
                            End If

                    End Select
                End If

                End If
        Next
    End Function

End Class
Public Class clsSuperList2011_AlignCollection_2
    ''' <summary>
    ''' Keyed by alignment number; an alignment with no entry has no slope data here.
    ''' </summary>
    Public criticalCollection As New Dictionary(Of Integer, clsSuperList2011_AlignList_1)

    Public Function returnSuper(ByVal alignNo As Integer, ByVal side As String, ByVal position As String, ByRef slope As Double) As Boolean
        Dim thelist As clsSuperList2011_AlignList_1

    End Function

    ''' <summary>
    ''' Returns False for an alignment number not in criticalCollection; otherwise the list's result
    ''' and slope are passed straight through.
    ''' </summary>
    Public Function computeAlignSuper(ByVal alignNo As Integer, ByVal chainage As Double, ByVal side As String, ByVal superType As String,
                                      ByRef getSlope As Double) As Boolean

        Dim thelist As clsSuperList2011_AlignList_1
        If criticalCollection.ContainsKey(alignNo) Then
            thelist = criticalCollection(alignNo)
            Return thelist.computeAlignSuper(chainage, side, superType, getSlope)
        Else
            Return False
        End If
    End Function


End Class

' Combines two offset-level profiles into one, keeping the higher or lower level where they
' overlap. mergePoly runs in both directions, so vertices of each profile get a level from the
' other. Every crossing of their segments is then added as an extra point. All points are appended
' to finalPoly, which nothing here clears between calls.
Option Compare Text
Public Class clsMerge0
    Implements IComparable

    Public offset As Double
    Public level As Double

    ''' <summary>
    ''' Orders by offset alone, so points with equal offsets and different levels compare as equal.
    ''' A Nothing argument makes this instance sort first.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo

        If obj Is Nothing Then
            Return -1
        End If

        Dim bo As clsMerge0 = CType(obj, clsMerge0)
        If offset < bo.offset Then
            Return -1
        End If
        If offset = bo.offset Then Return 0
        Return 1
    End Function

End Class
Public Class clsMergePoly

    Public finalPoly As List(Of clsMerge0)
    Public Sub New()
        finalPoly = New List(Of clsMerge0)
    End Sub

    Public Sub mergePoly(ListOne As List(Of clsMerge0), ListTwo As List(Of clsMerge0), usehighest As Boolean)
        Dim lev As Double
        For Each item In ListOne
            ' Points of ListOne for which interpolateLevel reports failure are left out of the
            ' result.
            If myUtility.interpolateLevel(ListTwo, item.offset, lev) Then
                Dim newitem As New clsMerge0
                newitem.offset = item.offset
                If usehighest Then
                    newitem.level = Math.Max(item.level, lev)
                Else
                    newitem.level = Math.Min(item.level, lev)
                End If
                finalPoly.Add(newitem)
            End If
        Next
    End Sub

    Public Sub mergePolyLineSurfacesByHiLo(L19 As List(Of clsMerge0), L599Exist As List(Of clsMerge0), levelSelect As String)
        Dim i As Integer, j As Integer
        Dim mergedList As New List(Of clsMerge0)
        Dim offset As Double, level As Double
        Dim anitem As clsMerge0
        Dim needsorting As Boolean, usehighest As Boolean

        ' Option Compare Text lets "high" or "High" match too. Any value other than HIGH leaves
        ' usehighest False and selects the lower level.
        Select Case levelSelect
            Case "HIGH"
                usehighest = True
            Case "LOW"
                usehighest = False
        End Select

        mergePoly(L19, L599Exist, usehighest)
        mergePoly(L599Exist, L19, usehighest)

        needsorting = False
        For i = 0 To L19.Count - 2
            For j = 0 To L599Exist.Count - 2
                If myUtility.LineIntersectPts(L19(i).offset, L19(i).level, L19(i + 1).offset, L19(i + 1).level,
                L599Exist(j).offset, L599Exist(j).level, L599Exist(j + 1).offset, L599Exist(j + 1).level,
                offset, level, False, 0.001) Then
                    anitem = New clsMerge0
                    anitem.offset = offset
                    anitem.level = level
                    finalPoly.Add(anitem)
                End If
            Next
        Next
        If needsorting Then finalPoly.Sort()
    End Sub
End Class

''' <summary>
''' Turns a set of mesh triangles into outline polygons made of vertex indices. addTriangle files
''' each side of a triangle under a key built from its two vertex numbers, lower first, so a side
''' shared by two triangles ends up under one key with two entries. removeCommonSidesCall1 then
''' drops every key with two or more entries, which leaves only the unshared sides. joinUpCall2
''' links those sides end to end into one or more vertex lists, so the three calls must run in that
''' order.
''' </summary>
Public Class clsPolygonFromTriangles0

    Public pt1 As Integer
    Public pt2 As Integer
    Public triangleNumber As Integer

    ''' <summary>
    ''' Hands back the two vertex numbers with the lower one first, whatever the stored order. Equal
    ''' numbers fall to the Else branch and give the same result.
    ''' </summary>
    Public Sub returnLoHi(ByRef p1 As Integer, ByRef p2 As Integer)
        If Me.pt1 < Me.pt2 Then
            p1 = Me.pt1
            p2 = Me.pt2
        Else
            p1 = Me.pt2
            p2 = Me.pt1
        End If
    End Sub
End Class

''' <summary>
''' Collects every recorded occurrence of one undirected side. p1 and p2 here serve only to build
''' the lookup key.
''' </summary>
Public Class clsPolygonFromTriangles1

    Public sideList1 As List(Of clsPolygonFromTriangles0)
    Public p1 As Integer
    Public p2 As Integer

    Public Sub New()
        sideList1 = New List(Of clsPolygonFromTriangles0)
    End Sub

    ''' <summary>
    ''' Pads each index to seven digits and puts the smaller one first, so both directions of a side
    ''' give the same key. For example, p1 = 12 and p2 = 5 give 00000050000012.
    ''' </summary>
    Public Function makeKey() As String
        Dim formatStr As String = "0000000"
        If Me.p1 < Me.p2 Then
            Return Format(p1, formatStr) & Format(p2, formatStr)
        Else
            Return Format(p2, formatStr) & Format(p1, formatStr)
        End If
    End Function

    Public Sub addSide(ByVal triNum As Integer, ByVal p1 As Integer, ByVal p2 As Integer)
        Dim c As New clsPolygonFromTriangles0
        c.pt1 = p1
        c.pt2 = p2
        c.triangleNumber = triNum
        sideList1.Add(c)
    End Sub
End Class

Public Class clsPolygonFromTriangles2
    Public sidelist2 As Dictionary(Of String, clsPolygonFromTriangles1)

    Public Sub New()
        sidelist2 = New Dictionary(Of String, clsPolygonFromTriangles1)
    End Sub

    Public Sub addTriangle(ByVal mesh As clsDelaunay, ByVal triNum As Integer)

        ' Slots 1 to 4 are read in consecutive pairs, so the sides are (1,2), (2,3) and (3,4).
        ' Slot 0 is not used.
        Dim poly(4) As Integer
        Dim sd As New clsPolygonFromTriangles1
        Dim key As String
        Dim sd2 As clsPolygonFromTriangles1

        For i As Integer = 1 To 3
            mesh.returnVertices(triNum, poly)

            sd.p1 = poly(i)
            sd.p2 = poly(i + 1)

            key = sd.makeKey

            ' A key that is already present means another triangle has this side. The entry is
            ' appended rather than replaced, so the count shows the sharing.
            If sidelist2.ContainsKey(key) Then
                sd2 = sidelist2.Item(key)
                sd2.addSide(triNum, sd.p1, sd.p2)
            Else
                sd2 = New clsPolygonFromTriangles1
                sd2.addSide(triNum, sd.p1, sd.p2)
                sidelist2.Add(key, sd2)
            End If
        Next

    End Sub

    Public Function sideExists(ByVal p1 As Integer, ByVal p2 As Integer) As Boolean
        Dim sd As New clsPolygonFromTriangles1
        sd.p1 = p1
        sd.p2 = p2
        Dim key As String = sd.makeKey
        If sidelist2.ContainsKey(key) Then
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Keys are gathered first and removed afterwards because a Dictionary cannot be changed while
    ''' it is being enumerated.
    ''' </summary>
    Public Sub removeCommonSidesCall1()
        Dim keysToRemove As New List(Of String)
        For Each kvp As KeyValuePair(Of String, clsPolygonFromTriangles1) In sidelist2
            If kvp.Value.sideList1.Count >= 2 Then
                keysToRemove.Add(kvp.Key)
            End If
        Next

        For Each s As String In keysToRemove
            sidelist2.Remove(s)
        Next

    End Sub

    ''' <summary>
    ''' Returns Nothing when no sides are left, and otherwise builds a neighbour map and walks it.
    ''' For a square 1-2-3-4 starting at 1, the list grows to 1,2,3,4,1, with each step consuming
    ''' the side just used from both ends. The loop stops when the last vertex has no entries and
    ''' the map is empty, so a closed ring repeats its first vertex.
    ''' </summary>
    Public Function joinUpCall2() As List(Of clsPolygonFromTriangles3)

        Dim p1 As Integer, p2 As Integer, nextPt As Integer
        Dim pointList As New Dictionary(Of Integer, List(Of Integer))
        Dim polygonList As List(Of clsPolygonFromTriangles3)
        Dim ppl As List(Of Integer)

        joinUpCall2 = Nothing

        If sidelist2.Count = 0 Then
            'we have an empty list so do nothing
        Else
            For Each kvp As KeyValuePair(Of String, clsPolygonFromTriangles1) In sidelist2
                For Each c As clsPolygonFromTriangles0 In kvp.Value.sideList1

                    c.returnLoHi(p1, p2)

                    If pointList.ContainsKey(p1) Then
                        ppl = pointList.Item(p1)
                        ppl.Add(p2)
                    Else
                        ppl = New List(Of Integer)
                        ppl.Add(p2)
                        pointList.Add(p1, ppl)
                    End If

                    If pointList.ContainsKey(p2) Then
                        ppl = pointList.Item(p2)
                        ppl.Add(p1)
                    Else
                        ppl = New List(Of Integer)
                        ppl.Add(p1)
                        pointList.Add(p2, ppl)
                    End If

                Next c
            Next kvp

            polygonList = New List(Of clsPolygonFromTriangles3)
            Dim pp As New clsPolygonFromTriangles3
            polygonList.Add(pp)

            ' The walk starts at p1 as the final pass of the loop above left it, which is the
            ' lower vertex of the last side enumerated.
            ppl = pointList.Item(p1)
            pp.polygon.Add(p1)
            nextPt = p1

            pp.polygon.Add(ppl.Item(0))
            ppl.RemoveAt(0)
            If ppl.Count = 0 Then
                pointList.Remove(p1)
            End If

            Dim exitFlag As Boolean = False
            Dim complete As Boolean = False
            While Not exitFlag
                Dim lastPt As Integer = pp.lastPt
                If pointList.ContainsKey(lastPt) Then
                    ppl = pointList.Item(lastPt)

                    ' Removes the side just walked from this end, so the walk does not step back
                    ' to nextPt. A list that becomes empty retires this vertex.
                    ppl.Remove(nextPt)
                    nextPt = lastPt

                    If ppl.Count = 0 Then
                        pointList.Remove(lastPt)
                    Else
                        pp.polygon.Add(ppl.Item(0))
                        ppl.RemoveAt(0)
                        If ppl.Count = 0 Then
                            pointList.Remove(lastPt)
                        End If
                    End If

                Else

                    If pointList.Count = 0 Then
                        exitFlag = True
                    Else
                        ' When the current chain has no neighbours left, a new polygon is seeded
                        ' from the first neighbour stored under the first remaining key.
                        Dim nextVertex As Integer
                        For Each kvp As KeyValuePair(Of Integer, List(Of Integer)) In pointList
                            nextVertex = kvp.Value.Item(0)
                            Exit For
                        Next
                        pp = New clsPolygonFromTriangles3
                        polygonList.Add(pp)
                        ppl = pointList.Item(nextVertex)
                        nextPt = nextVertex
                        pp.polygon.Add(nextVertex)
                        pp.polygon.Add(ppl.Item(0))
                        ppl.RemoveAt(0)
                        If ppl.Count = 0 Then
                            pointList.Remove(nextVertex)
                        End If
                    End If

                End If
            End While

            joinUpCall2 = polygonList

        End If

    End Function


End Class

''' <summary>
''' Holds one output chain. closed reports whether the first and last indices match, and both closed
''' and lastPt throw on an empty list.
''' </summary>
Public Class clsPolygonFromTriangles3
    Public polygon As List(Of Integer)
    Public area As Double

    Public Sub New()
        polygon = New List(Of Integer)
    End Sub

    Public Function lastPt() As Integer
        Return polygon.Item(polygon.Count - 1)
    End Function

    Public Sub reverseList()
        polygon.Reverse()
    End Sub

    Public Function closed() As Boolean
        If polygon.Item(0) = polygon.Item(polygon.Count - 1) Then
            Return True
        Else
            Return False
        End If
    End Function

End Class

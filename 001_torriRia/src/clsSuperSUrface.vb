''' <summary>
''' Builds a ground profile along a line from several surfaces in priority order, and gives point
''' heights and slopes from the first surface that has them. clsSuperSUrfaceMerge0 is a stretch of
''' the line, measured as offsets from its start, that carries the section cut for that stretch.
''' clsSuperSurfaceMerge1.computeProfile keeps a stack of still-uncovered stretches and cuts each
''' one against the next surface. It records what it finds and, through makeNewMissing, pushes the
''' remaining gaps on for later surfaces. The found stretches are then sorted by start offset and
''' their cut points joined into one section.
''' </summary>
Public Class clsSuperSUrfaceMerge0
    Implements IComparable
    Public startOffset As Double
    Public endOffset As Double
    Public data As New clsSectionPoint1
    ''' <summary>
    ''' Fills p1 and p2 with the points at startOffset and endOffset along the bearing from (x1,
    ''' y1), using sPBBandD.
    ''' </summary>
    Public Sub coords(ByVal x1 As Double, ByVal y1 As Double, ByVal bearing As Double, ByVal p1() As Double, ByVal p2() As Double)
        myUtility.sPBBandD(x1, y1, bearing, startOffset, p1(0), p1(1))
        myUtility.sPBBandD(x1, y1, bearing, endOffset, p2(0), p2(1))
    End Sub

    ''' <summary>
    ''' Orders by ascending startOffset; equal offsets return 0.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer _
           Implements IComparable.CompareTo

        If obj Is Nothing Then
            Return -1
        End If

        Dim otherTemperature As clsSuperSUrfaceMerge0 = CType(obj, clsSuperSUrfaceMerge0)

        If Me.startOffset < otherTemperature.startOffset Then
            Return -1
        ElseIf Me.startOffset = otherTemperature.startOffset Then
            Return 0
        Else
            Return 1
        End If

    End Function

End Class
Public Class clsSuperSurfaceMerge1
    ''' <summary>
    ''' These fields keep the bearing, length and end points of the last line passed to
    ''' computeProfile.
    ''' </summary>
    Public bearing As Double
    Public lineLen As Double
    Public tx1 As Double
    Public tx2 As Double
    Public ty1 As Double
    Public ty2 As Double

    Public Function computeProfile(ByVal surfaces As List(Of String), ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As clsSectionPoint1
        Dim sNum As Integer
        Dim sect As clsSectionPoint1


        Dim startMatrix(2) As Double
        Dim endMatrix(2) As Double
        Dim stack1 As Stack(Of clsSuperSUrfaceMerge0)
        Dim stack2 As Stack(Of clsSuperSUrfaceMerge0)

        Dim newfound As clsSuperSUrfaceMerge0
        Dim workinglist As New List(Of clsSuperSUrfaceMerge0)
        Dim stackelement As clsSuperSUrfaceMerge0
        bearing = myUtility.calcbearing(x1, y1, x2, y2)
        lineLen = myUtility.distance(x1, y1, x2, y2)
        tx1 = x1
        ty1 = y1
        tx2 = x2
        ty2 = y2

        startMatrix(0) = x1
        startMatrix(1) = y1

        endMatrix(0) = x2
        endMatrix(1) = y2

        stack1 = New Stack(Of clsSuperSUrfaceMerge0)

        stackelement = New clsSuperSUrfaceMerge0
        stackelement.startOffset = 0
        stackelement.endOffset = lineLen
        ' The first gap is the whole line, from offset 0 to lineLen.
        stack1.Push(stackelement)

        For Each ss In surfaces
            sNum = zdat.mysurface.findSurface(ss)
            ' findSurface results of 0 or less skip the surface, so a name that is not found
            ' leaves the gaps for the next surface.
            If sNum > 0 Then
                '--for each surface
                stack2 = New Stack(Of clsSuperSUrfaceMerge0)

                Do While stack1.Count <> 0
                    stackelement = stack1.Pop()
                    ' startMatrix and endMatrix are reused as buffers: coords overwrites them with
                    ' this gap's end points before each getSection call.
                    stackelement.coords(x1, y1, bearing, startMatrix, endMatrix)
                    sect = zdat.mysurface.getSection(sNum, startMatrix, endMatrix, startMatrix(0), startMatrix(1), "A")
                    'look at the points
                    If sect.cutPts.Count = 0 Then
                        stack2.Push(stackelement)
                    Else
                        newfound = New clsSuperSUrfaceMerge0
                        newfound.data = sect
                        newfound.startOffset = myUtility.distance(x1, y1, sect.cutPts(0).x, sect.cutPts(0).y)
                        Dim lastpoint As Integer = sect.cutPts.Count - 1
                        newfound.endOffset = myUtility.distance(x1, y1, sect.cutPts(lastpoint).x, sect.cutPts(lastpoint).y)
                        workinglist.Add(newfound)
                        makeNewMissing(stackelement, newfound, stack2)

                    End If
                Loop
                ' Only the gaps left after this surface reach the next one, so earlier surfaces in
                ' the list take priority wherever they return cut points.
                stack1 = stack2
            End If
        Next

        ' Sorting by startOffset through CompareTo puts the pieces from different surfaces in
        ' order along the line before their points are joined.
        workinglist.Sort()
        Dim returnSection As New clsSectionPoint1
        ' An exception while joining is swallowed, and the section returns with whatever points
        ' were added so far.
        Try

            For Each ss In workinglist
                returnSection.cutPts.AddRange(ss.data.cutPts)
            Next
        Catch ex As Exception

        End Try
        Return returnSection

    End Function
    ''' <summary>
    ''' Example: gap 0 to 100 and found piece 20 to 60 give the sorted list 0, 19.999, 60.001, 100.
    ''' Midpoints 9.9995 and 80.0005 lie outside the piece and become new gaps, while 40 lies inside
    ''' and is dropped. The 0.001 margin keeps new gaps from touching the found piece. A piece
    ''' covering the whole gap adds no points, and the single midpoint lies inside it, so no gap is
    ''' pushed.
    ''' </summary>
    Public Sub makeNewMissing(ByVal lastMissing As clsSuperSUrfaceMerge0, ByVal newFound As clsSuperSUrfaceMerge0, ByVal newMissing As Stack(Of clsSuperSUrfaceMerge0))
        Dim mylist As New List(Of Double)

        mylist.Add(lastMissing.startOffset)
        mylist.Add(lastMissing.endOffset)
        With newFound
            If inBetweenWithTolerance(.startOffset - 0.001, lastMissing.startOffset, lastMissing.endOffset, 0.0001) Then
                mylist.Add(.startOffset - 0.001)
            End If
            If inBetweenWithTolerance(.endOffset + 0.001, lastMissing.startOffset, lastMissing.endOffset, 0.0001) Then
                mylist.Add(.endOffset + 0.001)
            End If
            'if its not inside form new missing
        End With
        mylist.Sort()
        Dim mpoint As Double
        Dim newelement As clsSuperSUrfaceMerge0

        For i As Integer = 0 To mylist.Count - 2
            mpoint = (mylist(i) + mylist(i + 1)) / 2.0
            If Not insideFOund(mpoint, newFound) Then
                newelement = New clsSuperSUrfaceMerge0
                newelement.startOffset = mylist(i)
                newelement.endOffset = mylist(i + 1)
                newMissing.Push(newelement)
            End If
        Next
    End Sub
    Public Function insideFOund(ByVal offset As Double, ByVal newFound As clsSuperSUrfaceMerge0) As Boolean

        With newFound
            If inBetweenWithTolerance(offset, .startOffset, .endOffset, 0.0001) Then
                Return True
            End If
        End With
        Return False
    End Function
    ''' <summary>
    ''' Returns the first height above -1.0E+29 from the surfaces in list order; if none gives one,
    ''' -1.0E+30 marks no height.
    ''' </summary>
    Public Function computeHeight(ByVal surfaces As List(Of String), ByVal x As Double, ByVal y As Double) As Double
        Dim sNum As Integer
        Dim newHeight As Double

        For Each ss In surfaces
            sNum = zdat.mysurface.findSurface(ss)
            If sNum > 0 Then
                newHeight = zdat.mysurface.getHeight(sNum, x, y)
                If newHeight > -1.0E+29 Then
                    Return newHeight
                End If
            End If

        Next
        Return -1.0E+30
    End Function
    ''' <summary>
    ''' Follows the same priority rule as computeHeight: the first non-Nothing slope above -1.0E+29
    ''' wins, otherwise Nothing is returned.
    ''' </summary>
    Public Function computeSlope(ByVal surfaces As List(Of String), ByVal x As Double, ByVal y As Double) As clsSurfaceSlope
        Dim sNum As Integer
        Dim thisSlope As clsSurfaceSlope

        For Each ss In surfaces
            sNum = zdat.mysurface.findSurface(ss)
            If sNum > 0 Then
                thisSlope = zdat.mysurface.getSlope(sNum, x, y)
                If thisSlope IsNot Nothing AndAlso thisSlope.slope > -1.0E+29 Then
                    Return thisSlope
                End If
            End If

        Next
        Return Nothing
    End Function

End Class

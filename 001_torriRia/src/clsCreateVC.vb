''' <summary>
''' Fits straight segments to a chain/level profile by recursive splitting, using the call order
''' noted below. loadData copies the 1-based input arrays and records where the lowest and highest
''' levels occur. createVC seeds a stack with the intervals between the first point, the last point
''' and those two. It then pops intervals, splits any in which maxExceeded finds a point too far
''' above or below the chord between its ends, and collects the rest on IPList. After
''' IPList.sortStack, the start of each accepted interval plus the last end become the output chain
''' and levels.
''' </summary>
Public Class clsCreateVC
    ' to call: 1. setparameters. 2. loaddata. 3. createVC
    Private Structure NSPoint
        Public chain As Double, level As Double
        Public smoothedLevel As Double

    End Structure

    ''' <summary>
    ''' The first occurrence wins on ties, as the comparisons are strict.
    ''' </summary>
    Private hiPos As Integer, lowPos As Integer 'set in load data
    'dynamically allocated array of structure
    Private stack As clsStack, IPList As clsStack
    Private data() As NSPoint
    Private maxFill, maxCut, Priority As Double
    Private minVCLen As Double, smoothLen As Double
    Private Sub Class_Initialize_Renamed()

        ReDim data(0)
        stack = New clsStack()
        IPList = New clsStack()
    End Sub

    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    Public Sub setParameters(ByRef tmaxCut As Double, ByRef tmaxFill As Double, ByRef tPriority As Integer, ByRef tminVCLen As Double, ByRef tSmoothLen As Double)
        maxCut = tmaxCut
        maxFill = tmaxFill
        Priority = tPriority
        minVCLen = tminVCLen
        smoothLen = tSmoothLen
    End Sub
    ''' <summary>
    ''' Both arrays are 1-based and need the same upper bound above 0; an unallocated array raises
    ''' an error, which the resumed handling turns into False.
    ''' </summary>
    Public Function loadData(ByRef chain() As Double, ByRef level() As Double) As Boolean
        On Error Resume Next
        'already done via levels routine

        'new procedure should be get level (1can use the lsline to get the position of max and low points-)
        'main procedure second version - (2) - above v line
        'if volume cut critereon met use the existing point else search below v-line
        'recursive
        'does not search for min and max level
        Dim i As Integer
        Dim hiLevel As Double, lowLevel As Double
        Dim ub As Integer, ub1 As Integer

        ub = UBound(chain)
        ub1 = UBound(level)

        If Err.Number <> 0 Then
            Err.Clear()
            loadData = False
            Exit Function
        End If


        If ub = 0 Then
            loadData = False
            Exit Function
        End If
        ' could check that chain and level have same values

        If ub <> ub1 Then
            loadData = False
            Exit Function
        End If

        ReDim data(UBound(chain))
        hiPos = 0
        lowPos = 0
        lowLevel = 1.0E+30
        hiLevel = -1.0E+30

        For i = 1 To UBound(chain)
            data(i).chain = chain(i)
            data(i).level = level(i)

            If data(i).level < lowLevel Then
                lowLevel = data(i).level
                lowPos = i
            End If
            If data(i).level > hiLevel Then
                hiLevel = data(i).level
                hiPos = i
            End If

        Next i
        loadData = True
    End Function
    Private Sub smoothData()
        Dim i As Integer
        For i = 1 To UBound(data)
            smooth(i)
        Next i
    End Sub

    ''' <summary>
    ''' Averages the levels of every point whose chain is within smoothLen of this one, scanning
    ''' back and then forward and stopping at the first point beyond, so chains must ascend. E.g.
    ''' chains 0, 5 and 10 with smoothLen 6 average all three for the middle point. counter is 0
    ''' only when smoothLen is not positive, which leaves the raw level.
    ''' </summary>
    Private Sub smooth(ByRef point As Integer)
        Dim counter As Integer, totval As Double
        Dim i As Integer

        counter = 0
        totval = 0.0#
        For i = point To 1 Step -1
            'pt1.chain<pt2.chain
            'dist to conside = ptx.chain-data(point).chain
            If data(point).chain - data(i).chain < smoothLen Then
                totval = totval + data(i).level
                counter = counter + 1
            Else
                Exit For
            End If
        Next i
        For i = point + 1 To UBound(data)
            If data(i).chain - data(point).chain < smoothLen Then
                totval = totval + data(i).level
                counter = counter + 1
            Else
                Exit For
            End If
        Next
        If counter = 0 Then
            data(point).smoothedLevel = data(point).level
        Else
            data(point).smoothedLevel = totval / counter
        End If
    End Sub


    Public Function createVC(ByRef chain() As Double, ByRef levels() As Double, ByRef length() As Double) As Boolean
        Dim counter As Integer
        Dim i As Integer
        Dim SortArray(4) As Integer
        Dim pt1 As Integer, pt2 As Integer, newPt As Integer, maxFillPt As Integer
        Dim res As Double
        ReDim chain(0)
        ReDim levels(0)
        ReDim length(0)
        IPList = New clsStack()


        counter = 0
        ' After the ascending sort, adjacent distinct values form the seed intervals: with 81
        ' points, high at 14 and low at 34, they are 1–14, 14–34 and 34–81. A high or low at an
        ' end gives fewer.
        SortArray(1) = 1
        SortArray(2) = UBound(data)
        SortArray(3) = hiPos
        SortArray(4) = lowPos
        sortLong(SortArray, 4, 1)
        For i = 4 To 2 Step -1
            If SortArray(i) <> SortArray(i - 1) Then
                stack.pushStack(SortArray(i - 1), SortArray(i))
            End If
        Next i
        ' Each popped interval is either accepted or split at the offending point, which becomes
        ' the shared end of two new intervals.
        While stack.popStack(pt1, pt2)
            If maxExceeded(pt1, pt2, newPt) = True Then
                stack.pushStack(pt1, newPt)
                stack.pushStack(newPt, pt2)
            Else
                'will need something about direction here
                IPList.pushStack(pt1, pt2)
            End If
        End While

        IPList.sortStack()
        'load up ipList
        'add cg map point
        counter = IPList.returnStackCounter()
        ' One start per interval plus the final end, in indexes 1 to counter + 1.
        ReDim chain(counter + 1)
        ReDim levels(counter + 1)
        ReDim length(counter + 1)
        'load points and levels
        For i = 1 To counter
            IPList.returnStack(i, pt1, pt2)
            For j = pt1 To pt2
                res = data(j).level - RoadPtsInterpolate(data(pt1).chain, data(pt1).level, data(pt2).chain, data(pt2).level, data(j).chain)
            Next j
            chain(i) = data(pt1).chain
            levels(i) = data(pt1).level
            If i = counter Then
                chain(i + 1) = data(pt2).chain
                levels(i + 1) = data(pt2).level
            End If
        Next
        'sort on ypoint
        'on length calculate volumes
        createVC = True
    End Function

    Private Sub swap(ByRef t1 As Integer, ByRef t2 As Integer)
        'for sorts
        Dim temp As Integer
        temp = t1
        t1 = t2
        t2 = temp
    End Sub

    ''' <summary>
    ''' Shell sort with halving gaps, ascending over minRow to maxRow. Within a gap, each repeat
    ''' pass stops at the last swap position less the gap, until a pass swaps nothing.
    ''' </summary>
    Private Sub sortLong(ByRef SortArray() As Integer, ByVal maxRow As Integer, Optional ByVal minRow As Integer = 1)
        Dim Offset As Integer, toswap As Integer, Limit As Integer, J As Integer, I As Integer


        Offset = (maxRow - minRow + 1) \ 2

        Do While Offset > 0
            Limit = maxRow - Offset

Nextpass:
            toswap = 0
            For I = minRow To Limit
                If SortArray(I) > SortArray((I + Offset)) Then
                    J = SortArray(I)
                    SortArray(I) = SortArray((I + Offset))
                    SortArray((I + Offset)) = J
                    toswap = I
                End If
            Next I
            Limit = toswap - Offset
            If toswap <> 0 Then GoTo Nextpass
            Offset = Offset \ 2
        Loop

    End Sub
    ''' <summary>
    ''' Offsets are the level minus the line through the interval's end points. The largest positive
    ''' offset is tested against maxFill first, then the largest negative one against maxCut, and
    ''' the chosen index goes to newPt. Example: ends (0, 100) and (10, 110) put the line at 105 for
    ''' chain 5, so a level of 108 is 3 above and splits only if maxFill is below 3.
    ''' </summary>
    Private Function maxExceeded(ByRef pt1 As Integer, ByRef pt2 As Integer, ByRef newPt As Integer) As Boolean
        Dim maxFillPt As Integer
        Dim counter As Integer
        Dim maxCutLevel As Double

        Dim maxFillLevel As Double

        Dim res As Double
        Dim i As Integer

        maxFillPt = 0
        counter = 0
        maxCutLevel = 0
        maxFillLevel = 0

        For i = pt1 To pt2
            res = data(i).level - RoadPtsInterpolate(data(pt1).chain, data(pt1).level, data(pt2).chain, data(pt2).level, data(i).chain)
            If res < 0 Then
                If Math.Abs(res) > maxCutLevel Then
                    maxCutLevel = Math.Abs(res)
                    maxFillPt = i
                End If
            Else
                If res > maxFillLevel Then
                    maxFillLevel = res
                    counter = i
                End If
            End If
        Next i
        If counter > 0 Then
            If maxFillLevel > maxFill Then
                newPt = counter
                Return True
            End If
        End If
        If maxFillPt > 0 Then
            If maxCutLevel > maxCut Then
                newPt = maxFillPt
                Return True
            End If
        End If

        Return False
    End Function
    ''' <summary>
    ''' P1X and P2X must differ, as the slope divides by their difference.
    ''' </summary>
    Private Function RoadPtsInterpolate(ByRef P1X As Double, ByRef p1y As Double, ByRef P2X As Double, ByRef P2Y As Double, ByRef Px As Double) As Double
        ' Linear interpolate.
        ' For now assume that nothing passed with P1x=P2x

        Dim m As Double, n As Double

        m = (P2X - P1X)
        n = (P2Y - p1y)
        RoadPtsInterpolate = p1y + (Px - P1X) * n / m
    End Function
End Class

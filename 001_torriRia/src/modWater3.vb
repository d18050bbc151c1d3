' Supports finding clashes between water-network pipes. clsWaterClashBasicPipe keeps a pipe's plan
' line between its two nodes and a bounding box widened by a radius for a quick crossing test.
' clsWaterClashPairs pairs two such pipes at their intersection point and looks up each pipe's
' actual type in the pipe tables. Through clsPipeInterData it works out centreline, wall and
' clearance levels there and names the higher pipe. clsWaterClashCollection files pairs into one
' list per clash type and drops any pair that shares a pipe with one already in that list.
Option Compare Text
Public Class clsWaterClashBasicPipe
    'just the minimum data necessary to see whether a pair of pipes are 
    'clashing or not
    Public aline As clsAutocadLine
    Public pipe As clsWaterNetworkPipe
    Public rect As myBoundingBox.Rectangle
    Public boxMaxMin As clsMaxMinVals

    Public Sub addPipe(ByVal dpipe As clsWaterNetworkPipe, ByVal maxRadius As Double)
        'temporarily assign a bounding box for each interseting pipe.
        'the bounding box is just for determining whether one pipe
        'crosses another - not for accurate sizing of the interaction area
        pipe = dpipe
        ' The line runs from the ds1Node location to the us2Node location, and the box below is
        ' built from these same ends.
        aline = New clsAutocadLine
        aline.x1 = pipe.ds1Node.location.x
        aline.y1 = pipe.ds1Node.location.y
        aline.x2 = pipe.us2Node.location.x
        aline.y2 = pipe.us2Node.location.y
        'calculate maxmn values for this pipe - offset by maxRadius
        boxMaxMin = New clsMaxMinVals(aline.x1, aline.y1, 0)
        boxMaxMin.maxMin(aline.x2, aline.y2, 0)
        boxMaxMin.adjustOffset(maxRadius)
    End Sub
End Class

Public Class clsPipeInterData
    Public pipeClass As String
    Public pipeSize As String
    Public actualPipe As IPipeType
    Public distFromDS As Double
    Public thePipe As clsWaterNetworkPipe
    'these need to be calculated only for pipes which cross
    Public highLevel As Double
    Public lowLevel As Double
    Public clLevel As Double
    Public bottomCLear As Double
    Public topCLear As Double

    Public Sub getLevels(ByVal x As Double, ByVal y As Double)
        ' The level is taken at the distance getDist returns for the point, so x,y should be the
        ' intersection on this pipe's plan line.
        distFromDS = thePipe.getDist(x, y)
        clLevel = thePipe.getLevel(distFromDS)
        ' Without a matched pipe type, fixed defaults apply: a centreline of 12.0 gives low 11.9
        ' and high 12.4.
        If actualPipe Is Nothing Then
            lowLevel = clLevel - 0.1
            highLevel = clLevel + 0.4
            topCLear = 0.367
            bottomCLear = 0.456
        Else
            ' With a type, a centreline of 10 with bottom wall 0.01, internal diameter 0.2 and top
            ' wall 0.01 gives low 9.99 and high 10.21.
            lowLevel = clLevel - actualPipe.bottomwallthicknessD
            highLevel = clLevel + actualPipe.internalDiameter3 + actualPipe.topwallthicknessD
            topCLear = actualPipe.topclearance6
            bottomCLear = actualPipe.bottomclearance7
        End If
    End Sub
End Class
Public Class clsWaterClashPairs
    'superceeds clsWaterClashes
    Public firstPipe As clsWaterClashBasicPipe
    Public secondPipe As clsWaterClashBasicPipe
    Public firstPipeData As New clsPipeInterData
    Public secondPipeData As New clsPipeInterData
    Public intersection As New clsXYPoint
    Public clashType As pipeClash
    Public highPipe As clsWaterClashBasicPipe
    Public lowPipe As clsWaterClashBasicPipe
    Public highPipeData As clsPipeInterData
    Public lowPipeData As clsPipeInterData
    Public Status As pipeClash

    ''' <summary>
    ''' firstPipe, secondPipe and intersection must be set before this call. The pipe type lookup
    ''' must run before getLevels, which branches on actualPipe.
    ''' </summary>
    Public Sub setHighLow()
        firstPipeData.pipeClass = firstPipe.pipe.pipeFamily
        firstPipeData.pipeSize = firstPipe.pipe.pipeType
        firstPipeData.thePipe = firstPipe.pipe
        secondPipeData.pipeClass = secondPipe.pipe.pipeFamily
        secondPipeData.pipeSize = secondPipe.pipe.pipeType
        secondPipeData.thePipe = secondPipe.pipe
        firstPipeData.actualPipe = drawingData.pipeTables.returnactualPipe(firstPipeData.pipeClass, firstPipeData.pipeSize)
        secondPipeData.actualPipe = drawingData.pipeTables.returnactualPipe(secondPipeData.pipeClass, secondPipeData.pipeSize)
        firstPipeData.getLevels(intersection.x, intersection.y)
        secondPipeData.getLevels(intersection.x, intersection.y)
        'the pipe with the higher centreline level at the intersection becomes the high pipe
        If firstPipeData.clLevel > secondPipeData.clLevel Then
            highPipe = firstPipe
            lowPipe = secondPipe
            highPipeData = firstPipeData
            lowPipeData = secondPipeData
        Else
            lowPipe = firstPipe
            highPipe = secondPipe
            lowPipeData = firstPipeData
            highPipeData = secondPipeData
        End If
    End Sub
End Class

Public Class clsWaterClashCollection
    Public intersect As List(Of clsWaterClashPairs)
    Public planOverlap As List(Of clsWaterClashPairs)
    Public _3DClash As List(Of clsWaterClashPairs)

    Public Sub print()
        print(intersect)
        print(planOverlap)
        print(_3DClash)
    End Sub
    Public Sub print(ByVal alist As List(Of clsWaterClashPairs))
        For Each aPair In alist
        Next

    End Sub


    Public Sub clear()
        intersect.Clear()
        planOverlap.Clear()
        _3DClash.Clear()
    End Sub
    Sub New()
        intersect = New List(Of clsWaterClashPairs)
        planOverlap = New List(Of clsWaterClashPairs)
        _3DClash = New List(Of clsWaterClashPairs)
    End Sub
    ''' <summary>
    ''' Each pair goes into the list for its clashType, and any other type is ignored.
    ''' </summary>
    Public Sub addList(ByVal clashes As List(Of clsWaterClashPairs))
        For Each aclash In clashes
            If aclash.clashType = pipeClash.intersect Then
                If Not isDuplicate(aclash, intersect) Then intersect.Add(aclash)
            End If
            If aclash.clashType = pipeClash.clearanceOverlapPlan Then
                If Not isDuplicate(aclash, planOverlap) Then planOverlap.Add(aclash)
            End If

            If aclash.clashType = pipeClash.clearanceOverLap3D Then
                If Not isDuplicate(aclash, _3DClash) Then _3DClash.Add(aclash)
            End If
        Next
    End Sub
    ''' <summary>
    ''' A pair counts as a duplicate when either of its pipes, matched by entityHandle, appears in
    ''' any pair already in the list. A pipe therefore joins at most one pair per list, even with a
    ''' different partner.
    ''' </summary>
    Public Function isDuplicate(ByVal newPair As clsWaterClashPairs, ByVal currentList As List(Of clsWaterClashPairs)) As Boolean
        For Each aPair In currentList
            If aPair.firstPipe.pipe.entityHandle = newPair.firstPipe.pipe.entityHandle Then Return True
            If aPair.firstPipe.pipe.entityHandle = newPair.secondPipe.pipe.entityHandle Then Return True
            If aPair.secondPipe.pipe.entityHandle = newPair.firstPipe.pipe.entityHandle Then Return True
            If aPair.secondPipe.pipe.entityHandle = newPair.secondPipe.pipe.entityHandle Then Return True
        Next
        Return False
    End Function
End Class

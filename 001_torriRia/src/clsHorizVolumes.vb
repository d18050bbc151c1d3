''' <summary>
''' Cuts the triangle p1, p2, p3, which the caller sets first, into horizontal segments at levels
''' between lowval and highval. computeVolumes sorts the vertices and builds a second chain along
''' the long edge from the lowest to the highest vertex. For each level it interpolates one end on
''' the short edges and the other on the long edge, using deltas differences. addsegment drops
''' repeats of the previous segment, and computeslice numbers the first slice.
''' </summary>
Public Class clsHorizVolumes

    Public p1 As New clsXyzPoint
    Public p2 As New clsXyzPoint
    Public p3 As New clsXyzPoint


    Public Function computeVolumes(lowval As Double,
                                   highval As Double,
                                   interval As Double,
                                   totallist As List(Of Double)) As List(Of clsVolLineSeg)

        Dim horizontallist As New List(Of clsVolLineSeg)

        Dim x, y As Double
        Dim delz As Double
        Dim diff As Double
        Dim ipoint As clsXyzPoint
        Dim pt2 As clsXyzPoint
        Dim zvallist As New List(Of Double)
        Dim zval As Double
        Dim ubnd As Integer
        Dim d1, chd1, d2, pp2, pp3, pnew As clsXyzPoint
        Dim ptlist As New List(Of clsXyzPoint)
        Dim newlist As New List(Of clsXyzPoint)
        Dim delPlist As deltas
        Dim delPChlist As deltas
        Dim delPnewlist As deltas
        Dim delPCh2list As deltas

        Dim line As clsVolLineSeg
        Dim j, ctr As Integer

        ptlist.Add(p1)
        ptlist.Add(p2)
        ptlist.Add(p3)
        ' After sorting, index 0 is used as the lowest vertex and index 2 as the highest;
        ' everything below depends on that order.
        ptlist.Sort()


        delz = ptlist(2).z - ptlist(0).z

        Dim curZval As Double

        ' A height spread under 0.000001 is treated as flat, so two segments along the edges, in
        ' the caller's vertex order, are returned instead of level cuts.
        If Math.Abs(delz) < 0.000001 Then
            line = New clsVolLineSeg
            line.r1 = p1
            line.r2 = p2
            horizontallist.Add(line)
            horizontallist(0).midHt = p1.z
            line = New clsVolLineSeg
            line.r1 = p2
            line.r2 = p3

            horizontallist.Add(line)

            horizontallist(0).sliceNum = computeslice(totallist,
                                                      horizontallist(0).midHt)
            For j = 1 To horizontallist.Count - 1
                horizontallist(j).sliceNum = horizontallist(j - 1).sliceNum + 1
            Next            'compute number

            Return horizontallist
        End If

        '13-09-2018
        If lowval < ptlist(0).z Then lowval = ptlist(0).z
        ' Clamping keeps every level inside the triangle's height range, e.g. lowval 0 and highval
        ' 20 on a triangle spanning 2.5 to 5.2 become 2.5 and 5.2.
        If highval > ptlist(2).z Then highval = ptlist(2).z
        'it was possible to have zero area triangles which resulted in these errors


        'define a temporary point (ipoinst) which is a point in the 
        'triangle on the low to high side near to p1
        newlist.Add(ptlist(0))
        'on the line p1 to p3
        ipoint = New clsXyzPoint   'need to reset it in VB.net otherwise it retains the values as computed ln line below
        ' ipoint lies on the long edge at the middle vertex's height: with low (0,0,0), middle z 4
        ' and high (10,0,10), diff is 0.4 and ipoint is (4,0,4), so newlist becomes low, ipoint,
        ' high.
        ipoint.z = ptlist(1).z
        x = ptlist(2).x - ptlist(0).x
        y = ptlist(2).y - ptlist(0).y
        diff = (ipoint.z - ptlist(0).z) / delz
        ipoint.x = ptlist(0).x + x * diff
        ipoint.y = ptlist(0).y + y * diff
        newlist.Add(ipoint)
        newlist.Add(ptlist(2))

        zval = lowval
        zvallist.Add(zval)
        'compute tht starting level zval
        curZval = Fix(zval / interval) * interval
        ' Fix truncates toward zero, so the rounded level sits above lowval only when lowval is
        ' negative: -2.5 with interval 1 adds -2, while 2.5 gives 2 and adds nothing.
        If curZval - zval > 0.0001 Then zvallist.Add(curZval)

        '13-09-2018

        Do While True
            ' interval must be positive or curZval never passes highval. With lowval 2.5, highval
            ' 5.2 and interval 1, this adds 3, 4 and 5, and highval is appended below to finish
            ' the list as 2.5, 3, 4, 5, 5.2.
            curZval += interval
            If curZval > highval Then
                Exit Do
                '31-07-2019
            End If
            zvallist.Add(curZval)
        Loop

        ubnd = zvallist.Count - 1

        zval = zvallist(ubnd)
        If Math.Abs(zval - highval) > 0.0001 Then zvallist.Add(highval)
        '13-09-2018

        Dim k As Integer
        Dim newPt As clsXyzPoint
        Dim t1, t2 As deltas
        Dim t1ch, t2ch As deltas

        line = New clsVolLineSeg
        line.r1 = ptlist(0)
        line.r2 = newlist(0)

        delPlist = New deltas
        delPChlist = New deltas
        delPnewlist = New deltas
        delPCh2list = New deltas

        ' Each deltas is the upper minus the lower point of one edge: low to middle, middle to
        ' high, low to ipoint, and ipoint to high; interpolate divides by its delz.
        delPlist.COMPUTE(ptlist(1), ptlist(0))
        delPnewlist.COMPUTE(ptlist(2), ptlist(1))

        delPChlist.COMPUTE(newlist(1), newlist(0))
        delPCh2list.COMPUTE(newlist(2), newlist(1))

        For Each zval In zvallist

            ' A level at the middle vertex's height, within 0.00001, is cut on the lower part
            ' unless that part is flat.
            If delPlist.delz <> 0 AndAlso inBetweenWithTolerance(zval, ptlist(0).z, ptlist(1).z, 0.00001) Then

                line = New clsVolLineSeg
                line.r1.z = zval
                line.r2.z = zval

                interpolate(ptlist(1),
                            ptlist(0),
                            line.r1,
                            delPlist,
                            zval)

                interpolate(newlist(1),
                            newlist(0),
                            line.r2,
                            delPChlist,
                            zval)

                addsegment(horizontallist, line)

            Else

                line = New clsVolLineSeg
                line.r1.z = zval
                line.r2.z = zval

                interpolate(ptlist(2),
                            ptlist(1),
                            line.r1,
                            delPnewlist,
                            zval)

                interpolate(newlist(2),
                            newlist(1),
                            line.r2,
                            delPCh2list,
                            zval)

                addsegment(horizontallist, line)

            End If
        Next

        'interpolateVolumeLines
        line = New clsVolLineSeg
        ' The closing segment has both ends on the highest vertex, since ptlist(2) and newlist(2)
        ' are the same point, and it bypasses addsegment.
        horizontallist.Add(line)

        line.r1 = ptlist(2)
        line.r2 = newlist(2)
        'I counted no drastic change on line to last point

        horizontallist(0).sliceNum = computeslice(totallist,
                                                      horizontallist(0).midHt)

        For k = 1 To horizontallist.Count - 1
            horizontallist(k).sliceNum = horizontallist(k - 1).sliceNum + 1
        Next            'compute number

        Return horizontallist

    End Function


    ''' <summary>
    ''' Only the last stored segment is compared, so a segment equal at both ends to its
    ''' predecessor, as pointTheSame judges it, is skipped, while repeats that are not adjacent
    ''' remain.
    ''' </summary>
    Public Sub addsegment(linesegs As List(Of clsVolLineSeg), segment As clsVolLineSeg)

        Dim ptr As Integer

        If linesegs.Count = 0 Then
            linesegs.Add(segment)
            Exit Sub
        End If

        ptr = linesegs.Count - 1
        If pointTheSame(segment.r1, linesegs(ptr).r1) Then
            If pointTheSame(segment.r2, linesegs(ptr).r2) Then
                Exit Sub
            End If
        End If

        linesegs.Add(segment)

    End Sub

    ''' <summary>
    ''' Maps zval through RoadPtsInterpolate against totallist's first value at 0 and its last value
    ''' at its last index; an empty totallist throws when indexed.
    ''' </summary>
    Public Function computeslice(totallist As List(Of Double),
                                 zval As Double) As Integer

        Dim interval As Double
        Dim numOfCh As Integer = totallist.Count - 1

        With modPublics.myUtility
            computeslice = .RoadPtsInterpolate(totallist(0),
                                               0,
                                               totallist(numOfCh),
                                               numOfCh,
                                               zval)


        End With

    End Function

    ''' <summary>
    ''' Sets only newpt's x and y, moving from p1 by the fraction of delta.delz that zval lies above
    ''' p1.z; e.g. p1 (0,0,0), delta (10,0,10) and zval 3 give x 3 and y 0.
    ''' </summary>
    Public Function interpolate(p2 As clsXyzPoint,
                                p1 As clsXyzPoint,
                                newpt As clsXyzPoint,
                                delta As deltas,
                                zval As Double)

        Dim diff As Double

        diff = (zval - p1.z) / delta.delz

        newpt.x = p1.x + delta.delx * diff
        newpt.y = p1.y + delta.dely * diff

    End Function

End Class

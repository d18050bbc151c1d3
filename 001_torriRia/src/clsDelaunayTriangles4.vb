Option Compare Text
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic.Interaction
Imports BricscadDb
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports System.Drawing
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics

Partial Public Class clsDelaunay
    Inherits System.Object

    ''' <summary>
    ''' Starts at the vertex equal to point1 and tests only the opposite side, which is returned in
    ''' side. For example, point1 at vertex 2 gives side 3, running from vertex 3 to vertex 1. Only
    ''' the first vertex matching point1 is tried.
    ''' </summary>
    Public Function testIntersectionBreaklineWithTri(ByRef triNum As Integer, ByRef point1 As Integer, ByRef point2 As Integer, ByRef side As Integer) As Boolean
        'called form AddBreaklineToTriangulation
        'this needs to check if a breakline passes through a triangle, and does not intersect the side
        'or if is close to a vertex.
        'This is only called when a breakline has to go from it start point to the end point
        'and no internal end is found in CreateBreakList()


        Dim x5, y5 As Double '         point of intersection 1
        Dim t1 As Double = 0
        Dim distAlongLine, DIstFromLine As Double
        Dim i As Integer
        Dim v1, v2 As Integer
        Dim s1, s2 As Integer
        Dim ptI As Boolean

        For i = 1 To 3
            If v(i, triNum) = point1 Then
                '    'line passes through the triangle starting from this vertex

                v1 = Switch(i = 1, 2, i = 2, 3, i = 3, 1)
                v2 = Switch(i = 1, 3, i = 2, 1, i = 3, 2)
                s1 = v(v1, triNum)
                s2 = v(v2, triNum)

                ' s1 and s2 are the vertices after and before point1 in the triangle's order.
                If s1 <> point1 Then
                    'this is the side this goes through.
                    qDistAlong(x(point1), y(point1), x(point2), y(point2), x(s1), y(s1), t1, distAlongLine, DIstFromLine)
                    If distAlongLine > 0.0006 And distAlongLine < t1 Then
                        If Math.Abs(DIstFromLine) < 0.0005 Then
                            'the point is on the line
                            ptI = True
                            side = Switch(i = 1, 2, i = 2, 3, i = 3, 1)
                            Return True
                        End If
                    End If
                ElseIf s2 <> point1 Then
                    'this is the side this goes through.
                    qDistAlong(x(point1), y(point1), x(point2), y(point2), x(s2), y(s2), t1, distAlongLine, DIstFromLine)
                    If distAlongLine > 0.0006 And distAlongLine < t1 Then
                        If Math.Abs(DIstFromLine) < 0.0005 Then
                            'the point is on the line
                            ptI = True
                            side = Switch(i = 1, 2, i = 2, 3, i = 3, 1)
                            Return True
                        End If
                    End If
                End If
                ptI = myUtility.LineIntersectPts(x(point1), y(point1), x(point2), y(point2), x(s1), y(s1), x(s2), y(s2), x5, y5, False, 0)
                If ptI Then
                    'TRIANGLE SIDES INTERSECT THE LINEs
                    side = Switch(i = 1, 2, i = 2, 3, i = 3, 1)
                    Return True
                Else
                    Exit For
                End If
            End If
        Next

        Return False
    End Function
    ''' <summary>
    ''' Looks for a side of triNum, other than lastP1-lastP2, crossed by the break line from point1
    ''' to point2, and returns its side number in side.
    ''' </summary>
    Public Function findNextIntersectionBreaklineWithTri(ByRef triNum As Integer, ByRef point1 As Integer, ByRef point2 As Integer, ByRef lastP1 As Integer, ByRef lastP2 As Integer, ByRef side As Integer) As Boolean
        'called from createBreaklist
        'same as findNextIntersectionWithTri, except when an intersection is found don't need the actual (x,y) point

        'this should not return true if the point is on the segment of the intersecting triangles side
        ' ' that should have been checked before calling this function 

        Dim x5, y5 As Double '         point of intersection 1

        Dim v1, v2 As Integer
        Dim s1, s2 As Integer
        Dim i As Integer
        Dim ignore As Boolean
        Dim ptI As Boolean


        For i = 1 To 3
            'check each side of the triangle for intersection
            ' 
            v1 = i
            v2 = Switch(i = 1, 2, i = 2, 3, i = 3, 1)
            s1 = v(v1, triNum)
            s2 = v(v2, triNum)
            ignore = False
            ' Skip the side the line entered through, in either point order, so the walk does not
            ' step back.
            If lastP1 = s1 And lastP2 = s2 Or lastP1 = s2 And lastP2 = s1 Then
                ignore = True
            End If
            If Not ignore Then
                ptI = myUtility.LineIntersectPts(x(point1), y(point1), x(point2), y(point2), x(s1), y(s1), x(s2), y(s2), x5, y5, False, 0)
                If ptI Then
                    'TRIANGLE SIDES INTERSECT THE LINE
                    side = i

                    ' A crossing at a shared endpoint is a vertex touch rather than a true
                    ' crossing, so the walk stops here. side is still set before the False return.
                    If point1 = s1 Or point2 = s2 Or point1 = s2 Or point2 = s1 Then
                        'don't return a colinear side this is hadled by 
                        'return value = 1 in find next point in the data type structure insertBreakline()
                        'on the next frew times through the loop.
                        Return False
                    End If
                    Return True
                End If
            End If

        Next i
        '    'line does not intersect the triangle

        Return False

    End Function
    ''' <summary>
    ''' Finds where the line leaves triNum through any side other than lastP1-lastP2. On success
    ''' lastP1 and lastP2 become the crossed side, so the next call skips it. On failure they and
    ''' side are reset to 0.
    ''' </summary>
    Public Function findNextIntersectionWithTri(ByRef triNum As Integer, ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef lastP1 As Integer, ByRef lastP2 As Integer, ByRef side As Integer, ByRef x5 As Double, ByRef y5 As Double) As Boolean
        'called from find tri and end side and point
        'called from createBreaklist

        'inputs are the line x1,y1 to x2,y2 with 
        'outputs x5, y5 the end/break point of the line 
        '        lastP1, lastP2 the points defining the intersecting triangles side ie last side intersection was on
        '        side the side of the referenced triangle the breaklines is breaking

        Dim xi, yi As Double '         point of intersection
        Dim i As Integer
        Dim j, distAlongLine, DIstFromLine As Double
        Dim v1, v2 As Integer
        Dim s1, s2 As Integer
        Dim ignore As Boolean


        For i = 1 To 3
            'first check if this line intersects ANY of the triangles sides


            v1 = i
            v2 = Switch(i = 1, 2, i = 2, 3, i = 3, 1)
            s1 = v(v1, triNum)
            s2 = v(v2, triNum)
            ignore = False
            If lastP1 = s1 And lastP2 = s2 Or lastP1 = s2 And lastP2 = s1 Then
                ignore = True
            End If

            If Not ignore Then

                j = 0
                ' Vertices are tested before the general intersection, so a line through a corner
                ' returns the exact vertex coordinates. A vertex counts as on the line only when
                ' it lies past 0.0006 along it, below the bound returned in j, and within 0.0005
                ' of it.
                qDistAlong(x1, y1, x2, y2, x(s1), y(s1), j, distAlongLine, DIstFromLine)

                If distAlongLine > 0.0006 And distAlongLine < j Then
                    If Math.Abs(DIstFromLine) < 0.0005 Then

                        'the point is on the line
                        side = i
                        x5 = x(s1)
                        y5 = y(s1)
                        lastP1 = s1
                        lastP2 = s2
                        Return True

                    End If
                End If
                '                    
                qDistAlong(x1, y1, x2, y2, x(s2), y(s2), j, distAlongLine, DIstFromLine)
                If distAlongLine > 0.0006 And distAlongLine < j Then
                    If Math.Abs(DIstFromLine) < 0.0005 Then

                        'the point is on the line
                        side = i
                        x5 = x(s2)
                        y5 = y(s2)
                        lastP1 = s1
                        lastP2 = s2
                        Return True

                    End If
                End If

                Dim ptI As Boolean
                ptI = myUtility.LineIntersectPts(x1, y1, x2, y2, x(s1), y(s1), x(s2), y(s2), xi, yi, False, 0)

                If ptI Then


                    'TRIANGLE SIDES INTERSECT THE LINE
                    side = i
                    x5 = xi
                    y5 = yi
                    lastP1 = s1
                    lastP2 = s2
                    Return True
                End If
                'end intersect points check
            End If
        Next i

        '    'line does not intersect the triangle
        lastP1 = 0
        lastP2 = 0
        side = 0
        Return False

    End Function
    Public Function listTrianglesForAPoint(ByVal startTriangle As Integer, ByVal pointNumber As Integer) As List(Of Integer)
        'creates a list of triangles attachded to the point pointNumber

        Dim tnum1, tnum3, tnum2 As Integer
        Dim L As New List(Of Integer)
        L.Add(startTriangle)
        tnum3 = startTriangle
        Dim dir As Integer
        ' Walk one way around the point. Coming back to the start triangle means the fan is closed
        ' and complete. Deleted or hidden triangles are still walked through but not added, while
        ' the start triangle is always added.
        Do
            'walk up
            dir = 1
            tnum1 = findAdjacentTriangleforonepoint(startTriangle, pointNumber, dir)
            If tnum1 = tnum3 Then
                Return L
            ElseIf tnum1 <= 0 Then
                Exit Do
            Else
                'return the list

                If deletedINT(tnum1) = 0 Then
                    If triangleIsVisible(tnum1) Then
                        L.Add(tnum1)
                    End If
                End If
                startTriangle = tnum1
            End If
        Loop

        ' Hitting the mesh edge leaves the fan open, so walk the other way from the start triangle
        ' to pick up the rest.
        startTriangle = tnum3
        Do
            'walk down
            dir = -1
            tnum2 = findAdjacentTriangleforonepoint(startTriangle, pointNumber, dir)
            If tnum2 = tnum3 Then
                Return L
            ElseIf tnum2 <= 0 Then
                Exit Do
            Else
                'return the list
                If deletedINT(tnum2) = 0 Then
                    If triangleIsVisible(tnum2) Then
                        L.Add(tnum2)
                    End If
                End If
                startTriangle = tnum2
            End If
        Loop
        Return L
    End Function
    ''' <summary>
    ''' Returns True as soon as any non-deleted, visible triangle around the point is found,
    ''' starting with startTriangle itself. Returns False when none is.
    ''' </summary>
    Public Function checkVisibleTriangleAtPoint(ByVal startTriangle As Integer, ByVal pointNumber As Integer) As Boolean
        'looks for more than 1 visible triangle attached to a point
        If deletedINT(startTriangle) = 0 Then
            If triangleIsVisible(startTriangle) Then
                Return True
            End If
        End If

        Dim tnum1, tnum3, tnum2 As Integer
        Dim L As New List(Of Integer)
        L.Add(startTriangle)
        tnum3 = startTriangle
        Dim dir As Integer
        Do
            'walk up
            dir = 1
            tnum1 = findAdjacentTriangleforonepoint(startTriangle, pointNumber, dir)
            If tnum1 = tnum3 Then
                'circled back
                Return False
            ElseIf tnum1 <= 0 Then
                'hit edge of mesh, or a deleted triangle
                Exit Do
            Else
                If deletedINT(tnum1) = 0 Then
                    If triangleIsVisible(tnum1) Then
                        'found a second visible triangle
                        Return True
                    End If
                End If
                startTriangle = tnum1
            End If
        Loop

        startTriangle = tnum3
        Do
            'walk down
            dir = -1
            tnum2 = findAdjacentTriangleforonepoint(startTriangle, pointNumber, dir)
            If tnum2 = tnum3 Then
                Return False
            ElseIf tnum2 <= 0 Then
                Exit Do
            Else
                If deletedINT(tnum2) = 0 Then
                    If triangleIsVisible(tnum2) Then
                        'found a second visible triangle
                        Return True
                    End If
                End If
                startTriangle = tnum2
            End If
        Loop
        Return False

    End Function
    ''' <summary>
    ''' Locates a starting triangle from the point's own coordinates, and returns an empty list when
    ''' none is found.
    ''' </summary>
    Public Function listTrianglesForAPoint(ByVal pointNumber As Integer, ByVal nodeletecheck As Boolean) As List(Of Integer)
        'creates a list of triangles attachded to the point pointNumber

        Dim px, py As Double

        Dim startTri As Integer
        Dim L As New List(Of Integer)
        px = x(pointNumber)
        py = y(pointNumber)
        startTri = findStartingTriangle(px, py)
        If startTri <= 0 Then
            Return L
        End If
        Return listTrianglesForAPoint(startTri, pointNumber, nodeletecheck)


    End Function
    ''' <summary>
    ''' Every triangle in the fan is added, deleted or hidden ones included.
    ''' </summary>
    Public Function listTrianglesForAPoint(ByVal startTriangle As Integer, ByVal pointNumber As Integer, ByVal nodeletecheck As Boolean) As List(Of Integer)
        'creates a list of triangles attachded to the point pointNumber

        Dim tnum1, tnum3, tnum2 As Integer
        Dim L As New List(Of Integer)
        L.Add(startTriangle)
        tnum3 = startTriangle
        Dim dir As Integer
        Do
            'walk up
            dir = 1
            tnum1 = findAdjacentTriangleforonepoint(startTriangle, pointNumber, dir)
            If tnum1 = tnum3 Then
                Return L
            ElseIf tnum1 <= 0 Then
                Exit Do
            Else
                L.Add(tnum1)
                startTriangle = tnum1
            End If
        Loop

        startTriangle = tnum3
        Do
            'walk down
            dir = -1
            tnum2 = findAdjacentTriangleforonepoint(startTriangle, pointNumber, dir)
            If tnum2 = tnum3 Then
                Return L
            ElseIf tnum2 <= 0 Then
                Exit Do
            Else
                L.Add(tnum2)
                startTriangle = tnum2
            End If
        Loop


        Return L
    End Function
    ''' <summary>
    ''' A positive searchDir uses the side starting at point1, and a negative one uses the side
    ''' ending at it, so the two directions turn around the point opposite ways. Returns -1 if
    ''' point1 is not a vertex of triNum. Callers treat a neighbour of 0 or less as the mesh edge.
    ''' </summary>
    Public Function findAdjacentTriangleforonepoint(ByRef triNum As Integer, ByRef point1 As Integer, ByRef searchDir As Integer) As Integer
        Dim i As Integer
        If searchDir > 0 Then
            For i = 1 To 3
                If v(i, triNum) = point1 Then
                    Return E(i, triNum)
                End If
            Next i
        Else
            For i = 3 To 1 Step -1
                If v(i, triNum) = point1 Then
                    Dim j As Integer
                    If i > 1 Then
                        j = i - 1
                    Else
                        j = 3
                    End If
                    Return E(j, triNum)
                End If
            Next i
        End If
        Return -1
    End Function
    ''' <summary>
    ''' Tries each pair of the three points as a side of triNum and returns the first match. Returns
    ''' 0 when none matches or triNum is 0.
    ''' </summary>
    Public Function findSideForPoints(ByRef triNum As Integer, ByRef point1 As Integer, ByRef point2 As Integer, ByVal point3 As Integer) As Integer
        Dim s As Integer
        If triNum = 0 Then Return 0

        s = findSideForPoints(triNum, point1, point2)
        If s > 0 Then
            Return s
        End If

        s = findSideForPoints(triNum, point2, point3)
        If s > 0 Then
            Return s
        End If

        s = findSideForPoints(triNum, point3, point1)
        If s > 0 Then
            Return s
        End If
    End Function
    ''' <summary>
    ''' Point order does not matter. Returns 0 when the two points are not a side of triNum.
    ''' </summary>
    Public Function findSideForPoints(ByRef triNum As Integer, ByRef point1 As Integer, ByRef point2 As Integer) As Integer
        Dim i As Integer
        Dim s1, s2 As Integer

        For i = 1 To 3
            s1 = v(i, triNum)

            If i = 3 Then
                s2 = v(1, triNum)
            Else
                s2 = v(i + 1, triNum)
            End If

            If s1 = point1 And s2 = point2 Then
                Return i
            End If
            If s2 = point1 And s1 = point2 Then
                Return i
            End If
        Next i
        Return 0
    End Function
    ''' <summary>
    ''' Finds the nearest of the three vertices and returns its point number only if it is within
    ''' tolerance, otherwise 0.
    ''' </summary>
    Public Function PointIsAVertex(ByRef triNum As Integer, ByRef xv As Double, ByRef yv As Double, ByVal tolerance As Double) As Integer
        'does this point match a vertex ?

        Dim d As Double
        Dim x1, y1, z1 As Double
        Dim distance1 As Double = 1.0E+30
        Dim closestVertex As Integer = 0

        Dim i As Integer

        For i = 1 To 3
            returnCoords(v(i, triNum), x1, y1, z1)
            d = distance(xv, yv, x1, y1)
            If d < distance1 Then
                distance1 = d
                closestVertex = v(i, triNum)
            End If
        Next

        returnCoords(closestVertex, x1, y1, z1)
        If pointsTheSame(x1, y1, xv, yv, tolerance) Then
            Return closestVertex
        End If
        Return 0

    End Function
    Public Function flipSide(ByVal oneTriangle As Integer,
                   ByVal triSide As Integer) As Boolean

        Dim p, p1, p2, p3 As Integer

        returnPointNosFromTriangleAndSide(oneTriangle, triSide, p1, p2)
        p = triSide
        '    'returns triangle number
        p3 = E(p, oneTriangle)
        ' A hidden or deleted neighbour must not be changed, so the side is left as it is.
        If Not visible(p3) Or deletedINT(p3) > 0 Then
            Return False
        End If
        Dim s2 As Integer
        s2 = findSideForPoints(p3, p1, p2)
        makeQuadrilateral(oneTriangle, p, p3, s2, p1, p2)
        ' Returns True only when the swap was made.
        If checkCOnvex() Then
            swapTriangles(oneTriangle, p3)
        Else
            Return False
        End If

        Return True
    End Function
    Public Function findTriangleAndSideFromXYPoint(ByVal x1 As Double, ByVal y1 As Double, ByRef triNum As Integer, ByRef triSide As Integer,
    ByRef xx1 As Double, ByRef yy1 As Double, ByRef xx2 As Double, ByRef yy2 As Double) As Boolean
        'uses the line from vertex, is used by sideLength
        'returns the triNum containing the point (x1, y1) the triangle on its side triSide we have also returned the xx1,yy1 ,xx2,yy2 the points 
        'defining the triSide of triNum
        Dim d, dist As Double
        Dim p1, p2 As Integer


        ' startingTriangle is only where triLoc begins its search. Returns False for a point
        ' outside the mesh or inside a deleted or hidden triangle.
        triNum = triLoc(x1, y1, x, y, v, E, startingTriangle)
        If triNum = 0 Then Return False
        If deletedINT(triNum) > 0 Then Return False
        If Not visible(triNum) Then Return False

        d = 1.0E+30
        triSide = 0
        dist = distFromTriangleSide(x1, y1, v(1, triNum), v(2, triNum))
        ' The strict comparison keeps the lower side number when two sides are equally near.
        If dist < d Then
            triSide = 1
            d = dist
            p1 = v(1, triNum)
            p2 = v(2, triNum)
        End If
        dist = distFromTriangleSide(x1, y1, v(2, triNum), v(3, triNum))
        If dist < d Then
            triSide = 2
            p1 = v(2, triNum)
            p2 = v(3, triNum)
            d = dist
        End If
        dist = distFromTriangleSide(x1, y1, v(3, triNum), v(1, triNum))
        If dist < d Then
            triSide = 3
            p1 = v(3, triNum)
            p2 = v(1, triNum)
            d = dist
        End If

        xx1 = x(p1)
        yy1 = y(p1)
        xx2 = x(p2)
        yy2 = y(p2)

        Return True
    End Function
    ''' <summary>
    ''' Makes the same nearest-side choice without locating the triangle, and returns the distance
    ''' to that side.
    ''' </summary>
    Public Function findsidefrompoint(ByVal x1 As Double, ByVal y1 As Double, ByRef triNum As Integer, ByRef triSide As Integer) As Double
        'returns the side of the triangle to go towards the point x1, y1

        Dim p1, p2 As Integer
        Dim dist As Double = 1.0E+30
        triSide = 0

        Dim d As Double = distFromTriangleSide(x1, y1, v(1, triNum), v(2, triNum))
        If d < dist Then
            triSide = 1
            dist = d
            p1 = v(1, triNum)
            p2 = v(2, triNum)
        End If
        d = distFromTriangleSide(x1, y1, v(2, triNum), v(3, triNum))
        If d < dist Then
            triSide = 2
            p1 = v(2, triNum)
            p2 = v(3, triNum)
            dist = d
        End If
        d = distFromTriangleSide(x1, y1, v(3, triNum), v(1, triNum))
        If d < dist Then
            triSide = 3
            p1 = v(3, triNum)
            p2 = v(1, triNum)
            dist = d
        End If

        Return dist

    End Function
    Public Function findVertexNumber(ByRef triNum As Integer, ByRef point1 As Integer) As Integer
        Dim i As Integer
        Dim p As Integer

        For i = 1 To 3
            p = v(i, triNum)
            If p = point1 Then
                Return i
            End If
        Next

        Return 0

    End Function
    ''' <summary>
    ''' Side i runs from vertex i to vertex i+1, so the leftover vertex is i+2, wrapping. Any other
    ''' side value leaves p3 unchanged.
    ''' </summary>
    Public Sub findPointNotOnSide(ByRef triNum As Integer, ByRef side As Integer, ByRef p3 As Integer)
        'returns the vertex number of the third point not on the side 'side' of the triangle triNum
        Select Case side
            Case 1
                p3 = v(3, triNum)
            Case 2
                p3 = v(1, triNum)
            Case 3
                p3 = v(2, triNum)
        End Select
    End Sub
    ''' <summary>
    ''' Returns 0 when the two triangles are not neighbours.
    ''' </summary>
    Public Function findSideForPreviousTriangle(ByVal thisTriangle As Integer, ByVal previousTriangle As Integer) As Integer
        'given that the previous triangle is adjacent to the current triangle
        'find the side number of thisTriangle that connects to the previous Triangle
        Dim i As Integer
        For i = 1 To 3
            If E(i, thisTriangle) = previousTriangle Then
                Return i
            End If
        Next i
        Return 0
    End Function
    Public Sub findPointsForSide(ByRef triNum As Integer, ByRef side As Integer, ByRef p1 As Integer, ByRef p2 As Integer)
        'given a triangle number and one of it's sides find the two point numbers
        Select Case side
            Case 1
                p1 = v(1, triNum)
                p2 = v(2, triNum)
            Case 2
                p1 = v(2, triNum)
                p2 = v(3, triNum)

            Case 3
                p1 = v(3, triNum)
                p2 = v(1, triNum)
        End Select
    End Sub
    ''' <summary>
    ''' Returns 6 when point1 lies in no triangle; other codes come from ScootTriangle.
    ''' </summary>
    Public Function BreakLine(ByVal point1 As Integer, ByVal point2 As Integer, ByRef triNum As Integer, ByRef sideNum As Integer) As Integer
        'give two point numbers find the side of a triangle that the line from p1 to p2 is going through

        'return codes 
        '6 break line call failed

        'triNum  gets set to the triangle number that the line is entering  or 
        'sideNum the side number that the line is entering through

        Dim tnum As Integer
        Dim x1, y1, z1 As Double

        triNum = 0
        sideNum = 0

        returnCoords(point1, x1, y1, z1)
        '    'find out which triangle it is coming from
        tnum = triLoc(x1, y1, x, y, v, E, startingTriangle)
        If tnum = 0 Then
            sideNum = 0
            Return 6
        Else

            'save the triangle that the point should be found in to start the search in.
            startingTriangle = tnum
            Return ScootTriangle(point1, point2, tnum, triNum, sideNum)
        End If

    End Function
    ''' <summary>
    ''' Guard corners sit three spans out from the limits, and a span below 100 is replaced by 34.
    ''' For example, limits 0..50 in x and 0..200 in y give x from -102 to 152 and y from -600 to
    ''' 800. The limits passed in are replaced by the larger box, and number by the new point count.
    ''' </summary>
    Public Sub addGuardPoints(ByRef number As Integer, ByRef Xmin As Double, ByRef YMin As Double, ByRef XMax As Double, ByRef YMax As Double)
        'This adds 4 points way outside the range of the limits and records there point numbers in guardPts
        'we return the slightly larger area defined by the limit box
        Dim xMinN, xMaxN, yMinN, yMaxN As Double
        Dim d, dd As Double
        d = XMax - Xmin
        dd = YMax - YMin
        If d < 100 Then d = 34
        If dd < 100 Then dd = 34

        xMinN = Xmin - 3 * d
        xMaxN = XMax + 3 * d
        yMinN = YMin - 3 * dd
        yMaxN = YMax + 3 * dd
        ' addOnePoint takes z and label by reference, so they are reset before each call.
        Dim zz As Double = 0
        Dim label As String = "*"
        addOnePoint(xMinN, yMinN, zz, label)
        ' guardPts(1) to (4) hold the corners (xmin, ymin), (xmin, ymax), (xmax, ymin), (xmax,
        ' ymax).
        guardPts(1) = nPoints
        zz = 0
        label = "*"
        addOnePoint(xMinN, yMaxN, zz, label)
        guardPts(2) = nPoints
        zz = 0
        label = "*"
        addOnePoint(xMaxN, yMinN, zz, label)
        guardPts(3) = nPoints
        zz = 0
        label = "*"
        addOnePoint(xMaxN, yMaxN, zz, label)
        guardPts(4) = nPoints
        number = nPoints

        Xmin = xMinN
        XMax = xMaxN
        YMin = yMinN
        YMax = yMaxN

    End Sub
    Public Sub addXMLTriangle(ByVal pointlist As String, ByVal faceEdgeList As String, ByVal faceVisible As Boolean, ByVal lookup As Dictionary(Of String, Integer))
        'adds a triangle to the list given the point list, the edge list and the current visibility
        'a proglem will arise if point numbers are arbitary
        NumTri = NumTri + 1

        Dim list2() As String
        list2 = Split(pointlist, " ")
        ' A point label missing from lookup throws KeyNotFoundException.
        Dim p1 As Integer = lookup(Trim(list2(0)))
        Dim p2 As Integer = lookup(Trim(list2(1)))
        Dim p3 As Integer = lookup(Trim(list2(2)))
        v(1, NumTri) = p1
        v(2, NumTri) = p2
        v(3, NumTri) = p3

        list2 = Split(faceEdgeList, " ")
        ' Val gives 0 for text that does not start with a number, so a malformed neighbour entry
        ' reads as 0.
        E(1, NumTri) = CInt(Val(list2(0)))
        E(2, NumTri) = CInt(Val(list2(1)))
        E(3, NumTri) = CInt(Val(list2(2)))

        ' A hidden face is also marked deleted, so walks that check deletedINT skip it.
        If faceVisible = False Then
            Me.deletedINT(NumTri) = 1
            Me.visible(NumTri) = False
        Else
            Me.visible(NumTri) = True
        End If
        ' Faces with a negative leftPoint value have vertices 2 and 3 exchanged, so every stored
        ' triangle has the same winding whatever the order in the file.
        If leftPoint(v(1, NumTri), v(2, NumTri), v(3, NumTri)) < 0.0 Then
            'this triangle needs to be changed around 
            Dim t1 As Integer = v(2, NumTri)
            v(2, NumTri) = v(3, NumTri)
            v(3, NumTri) = t1
            t1 = E(1, NumTri)
            E(1, NumTri) = E(3, NumTri)
            E(3, NumTri) = t1
        End If

    End Sub
    Public Sub addOnePoint(ByVal pn As Integer, ByRef xv As Double, ByRef yv As Double, ByRef zv As Double, ByRef label As String)
        'adds one point with point number pn, not in sequence

        If pn > nPoints Then
            nPoints = pn
        End If
        If UBound(x) < nPoints Then
            redimArrays()
        End If

        list(pn) = nPoints
        x(pn) = xv
        y(pn) = yv
        z(pn) = zv
        code(pn) = label
    End Sub

    Public Sub addOnePoint(ByRef xv As Double, ByRef yv As Double, ByRef zv As Double, ByRef label As String)
        'adds one point to the list of points, its point number is nPoints
        nPoints = nPoints + 1
        ' The arrays must grow before the new index is written.
        If UBound(x) < nPoints Then
            redimArrays()
        End If
        list(nPoints) = nPoints
        x(nPoints) = xv
        y(nPoints) = yv
        z(nPoints) = zv
        checkz(zv)   'calls for sZmin initialisation
        code(nPoints) = label
    End Sub
    Public Sub clearBreakLines()
        ' Leaves one unused element 0 with its own LineList, so ReDim Preserve and UBound have an
        ' array to work on.
        ReDim breakTri(0)
        ReDim breakTri(0).LineList(0)
        numbreak = 0
    End Sub
    ''' <summary>
    ''' Records, in order, the sides crossed by the break line from p1 to p2, starting with side
    ''' startSide of startTri. normalTermination means the walk ended or the line is already a side.
    ''' coLinearPointFound means a mesh vertex lies on the line: the entry's p2 is cut back to a
    ''' vertex on the line, and p1 is moved to one so the caller can build the next entry from
    ''' there.
    ''' </summary>
    Friend Function CreateBreakList(ByRef p1 As Integer, ByRef p2 As Integer, ByRef startTri As Integer, ByRef startSide As Integer, ByRef newPoint As Integer) As BreakListExitCondition
        'inputs startTri startSide they are an output from on from function BreakLine
        'so startTri connected to startSide contains the point 1 end of the breakline
        'input p1 and p2 the point numbers of the breakline to break the line down 
        'so that the first segment of the line is the part that crosses the triangle on side startSide

        'p1 is passed ByRef and is changed if an internal point is found in triangle startTri
        'used to determine that that point should go from p1 to the internal point
        'and be deleted
        'this function only called if an interior point is NOT found in the triangle startTri
        'p2 does not change

        'an output breakTri() which is an array of breakLineTYPE each of which contains lists of
        'connected sides that the break line crosses over in order
        'also an output numbreak that is the last item in the breakTri() array
        Dim n As Integer
        Dim tnum As Integer
        Dim Tside As Integer
        Dim tnum2 As Integer
        Dim Tside2 As Integer
        Dim sideP1, sideP2 As Integer
        Dim p1x, p2x As Double
        Dim iPointsColinear, jPointsColinear As Boolean
        Dim loopCount As Integer

        newPoint = 0
        tnum = startTri
        Tside = startSide

        ' Each call appends one entry. breakTri is used from index 1 up to numbreak, and LineList
        ' from 1 up to numLines.
        numbreak = numbreak + 1
        ReDim Preserve breakTri(numbreak)
        ReDim breakTri(numbreak).LineList(1)
        breakTri(numbreak).numLines = 1
        n = 1
        breakTri(numbreak).p1 = p1
        breakTri(numbreak).p2 = p2
        breakTri(numbreak).LineList(1).tri1 = startTri
        breakTri(numbreak).LineList(1).deleted = False
        findPointsForSide(startTri, startSide, sideP1, sideP2)
        breakTri(numbreak).LineList(1).point1 = sideP1
        breakTri(numbreak).LineList(1).point2 = sideP2

        '    'figure out the next side
        If isSide(p1, p2, sideP1, sideP2) Then
            'if this is true we already have a side to go down in delaunay
            breakTri(numbreak).ignoreOnLine = True
            Return BreakListExitCondition.normalTermination
        End If
        'to the above line check, also the points of the side are not on the breakline

        iPointsColinear = colinear(p1, p2, sideP1, p1x)
        jPointsColinear = colinear(p1, p2, sideP2, p2x)
        If iPointsColinear And jPointsColinear Then
            breakTri(numbreak).ignoreOnLine = True
            ' Both side vertices lie on the break line, so the side itself is part of it. The
            ' segment stops at the nearer vertex and p1 moves to the farther one for the caller to
            ' continue.
            If p2x > p1x Then
                breakTri(numbreak).p2 = sideP1
                p1 = sideP2
                'we need to break the line at point p2
                Return BreakListExitCondition.coLinearPointFound
            Else
                breakTri(numbreak).p2 = sideP2
                p1 = sideP1
                'we need to break the line at point p2
                Return BreakListExitCondition.coLinearPointFound
            End If
        ElseIf iPointsColinear And p1x > 0.001 Then
            breakTri(numbreak).ignoreOnLine = True
            p1 = sideP1
            breakTri(numbreak).p2 = sideP1
            Return BreakListExitCondition.coLinearPointFound
        ElseIf jPointsColinear And p2x > 0.001 Then
            breakTri(numbreak).ignoreOnLine = True
            p1 = sideP2
            breakTri(numbreak).p2 = sideP2
            Return BreakListExitCondition.coLinearPointFound
        End If

        Do
            ' Step across the side just crossed into the neighbouring triangle. sideP1 and sideP2
            ' still hold that side, so the next search skips it.
            tnum2 = E(Tside, tnum)
            loopCount = loopCount + 1
            '        'check the triangle on side 1 of the original side of tnum2
            If findNextIntersectionBreaklineWithTri(tnum2, p1, p2, sideP1, sideP2, Tside2) Then


                n = n + 1
                ReDim Preserve breakTri(numbreak).LineList(n)
                breakTri(numbreak).numLines = n
                breakTri(numbreak).LineList(n).tri1 = tnum2
                breakTri(numbreak).LineList(n).deleted = False
                findPointsForSide(tnum2, Tside2, sideP1, sideP2)
                breakTri(numbreak).LineList(n).point1 = sideP1
                breakTri(numbreak).LineList(n).point2 = sideP2


                If isSide(p1, p2, sideP1, sideP2) Then
                    'the second point is on a triangle side, the entire line has been done
                    breakTri(numbreak).ignoreOnLine = True
                    Return BreakListExitCondition.normalTermination
                End If

                iPointsColinear = colinear(p1, p2, sideP1, p1x)
                jPointsColinear = colinear(p1, p2, sideP2, p2x)
                If iPointsColinear And jPointsColinear Then
                    If p2x > p1x Then
                        breakTri(numbreak).p2 = sideP1
                        p1 = sideP2
                        ' The side just appended has a vertex on the break line, so it is dropped
                        ' from the list and the segment now ends at that vertex.
                        n = n - 1
                        breakTri(numbreak).numLines = n
                        'we need to break the line at point p2
                        Return BreakListExitCondition.coLinearPointFound
                    Else
                        breakTri(numbreak).p2 = sideP2
                        p1 = sideP1
                        n = n - 1
                        breakTri(numbreak).numLines = n
                        'we need to break the line at point p2
                        Return BreakListExitCondition.coLinearPointFound
                    End If
                ElseIf iPointsColinear And p1x > 0.001 Then
                    p1 = sideP1
                    breakTri(numbreak).p2 = sideP1
                    n = n - 1
                    breakTri(numbreak).numLines = n
                    Return BreakListExitCondition.coLinearPointFound
                ElseIf jPointsColinear And p2x > 0.001 Then
                    p1 = sideP2
                    breakTri(numbreak).p2 = sideP2
                    n = n - 1
                    breakTri(numbreak).numLines = n
                    Return BreakListExitCondition.coLinearPointFound
                End If
                Tside = Tside2
                tnum = tnum2
            Else
                Exit Do
            End If
        Loop
        Return BreakListExitCondition.normalTermination

    End Function
    ''' <summary>
    ''' Locates the triangle holding the midpoint of p1-p2, searching from startTri.
    ''' </summary>
    Public Sub findTriFromLine(ByRef p1 As Integer, ByRef p2 As Integer, ByRef startTri As Integer, ByRef triNumber As Integer)
        'given the 2 points and a triangle which contains one of them, we find the triangle near the other
        Dim x1, y1, x2, y2, z As Double
        Dim xm, ym As Double

        triNumber = 0
        returnCoords(p1, x1, y1, z)
        returnCoords(p2, x2, y2, z)
        xm = (x1 + x2) / 2
        ym = (y1 + y2) / 2
        triNumber = triLoc(xm, ym, x, y, v, E, startTri)

        Return
    End Sub
    Public Sub insertBreaklines()
        Dim i As Integer
        Dim bOK As Boolean
        Dim count As Integer
        Dim maxCount As Integer
        Dim r, b As BricscadDb.AcadSolid
        Dim outlist As List(Of BricscadDb.AcadSolid)
        ' Draws the triangles crossed by the first break line on alternating layers and lists them
        ' to a file, pauses on a message box, then deletes the solids. This needs at least one
        ' break line.
        If drawswaps Then
            outlist = New List(Of BricscadDb.AcadSolid)
            'make some triangles at each point in the list as they are broken
            Dim ll As New List(Of String)
            ll.Add(breakTri(1).p1 & "  " & breakTri(1).p2)
            ll.Add(" ")
            Dim j As Boolean = False
            For i = 1 To UBound(breakTri(1).LineList)
                r = drawSolidTriangle(breakTri(1).LineList(i).tri1)
                If j Then
                    r.Layer = "Red"
                Else
                    r.Layer = "Yellow"
                End If
                j = Not j
                outlist.Add(r)

                Dim tnum7 As Integer = breakTri(1).LineList(i).tri1
                ll.Add(tnum7 & "   " & breakTri(1).LineList(i).point1 & "  " & breakTri(1).LineList(i).point2 & "       " & v(1, tnum7) & "  " & v(2, tnum7) & "  " & v(3, tnum7))
            Next
            System.IO.File.WriteAllLines("d:\temp\checktri.txt", ll.ToArray())

            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
            MsgBox("OK")

            For Each b In outlist
                b.Delete()
            Next
            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
        End If
        For i = 1 To numbreak
            ' Lines flagged ignoreOnLine already lie on a mesh side, so no swaps are needed.
            If breakTri(i).ignoreOnLine = False Then
                bOK = True
                ' Passes repeat until one flips nothing, capped at four passes per crossed side. A
                ' break line crossing 5 sides sets maxCount to 20, and the loop stops after the
                ' 21st call.
                maxCount = breakTri(i).numLines * 4
                count = 0
                Do
                    bOK = CheckAndInsertBreak(i)
                    count = count + 1
                    If count > maxCount Then
                        bOK = False
                    End If
                Loop While bOK
            End If
        Next

        Return
    End Sub
    Public Function CheckAndInsertBreak(ByRef BreakLineSegment As Integer) As Boolean
        '    'check whether any of the sides of the breakLineSegment has been
        '    'broken and the extensions crossed by the side of the triangle

        Dim i, n1, n2, rr As Integer
        Dim p1, p2, c1, c2 As Integer
        Dim t1 As Integer


        p1 = breakTri(BreakLineSegment).p1
        p2 = breakTri(BreakLineSegment).p2
        ' newLines is rebuilt on each pass, so it holds only the diagonals removed in this pass.
        numNewLines = 0
        ReDim newLines(10)
        Dim TW As Integer


        'delete each point in turn
        Dim flipped As Boolean = False


        For i = 1 To breakTri(BreakLineSegment).numLines
            If Not breakTri(BreakLineSegment).LineList(i).deleted Then

                c1 = breakTri(BreakLineSegment).LineList(i).point1
                c2 = breakTri(BreakLineSegment).LineList(i).point2
                t1 = breakTri(BreakLineSegment).LineList(i).tri1

                ' Swaps in earlier passes change which triangles hold an edge, so the stored tri1
                ' is only a search hint. The triangle is found again from the midpoint of c1-c2.
                ' That midpoint lies on the edge, so either triangle sharing it may come back, and
                ' both carry the edge for findSideForPoints.
                findTriFromLine(c1, c2, t1, TW)

                'find the side of tw that contains c1, and c2
                n1 = findSideForPoints(TW, c1, c2)
                'find the triangle n2 that connects to TW on the side n1
                n2 = E(n1, TW)

                rr = findSideForPoints(n2, c1, c2)
                'this function sets up the data in the quadTYPE() array
                makeQuadrilateral(TW, n1, n2, rr, c1, c2)

                ' Only a convex quadrilateral can have its diagonal swapped, since swapping a
                ' non-convex one would give overlapping triangles. A skipped entry stays undeleted
                ' and is tried again on the next pass, after neighbouring swaps may have made it
                ' convex.
                If checkCOnvex() Then

                    '    'flip the triangles unless we can't because of the limiting lines
                    swapTriangles(TW, n2)
                    flipped = True
                    'draw the break line in future only point1 to point 3 of the quad


                    If newSideIntersects(p1, p2) Then
                        breakTri(BreakLineSegment).LineList(i).point1 = quad(1).point
                        breakTri(BreakLineSegment).LineList(i).point2 = quad(3).point
                    Else
                        breakTri(BreakLineSegment).LineList(i).deleted = True

                        'this is an internal break line something is being deleted
                        numNewLines = numNewLines + 1


                        'flip the data back so the old quad data is on newlines
                        If UBound(newLines) < numNewLines Then
                            ReDim Preserve newLines(numNewLines + 10)
                        End If
                        newLines(numNewLines).deleted = False


                        newLines(numNewLines).point1 = quad(1).point
                        newLines(numNewLines).point2 = quad(3).point

                        'newLines() contains the new quad points

                        newLines(numNewLines).tri1 = TW
                    End If
                End If

            End If
        Next i

        ' True when at least one swap happened in this pass, which makes insertBreaklines call
        ' again.
        Return flipped

    End Function


End Class

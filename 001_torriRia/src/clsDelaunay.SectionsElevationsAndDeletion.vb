Option Compare Text

Imports System.Collections.Generic
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports torriRia.modPublics

Partial Public Class clsDelaunay

    'MaximumSideLength allows us to delete any triangle which is less than 0.5cm diag from a corner in a triangle
    'MaxSideLength value is specified int pipeNetwork as machine minimum width /2.  This means  that the long side must be less than the machine width
    'This creates a polygon representing the convex hull of the triangles on the network.  If you look at a group of spoil heaps this polygon jumps
    'to the top of each spoil heap.

    ''' <summary>
    ''' The file is plain text with one value per line. It holds the point count, the triangle
    ''' count, then x, y, z and code for each point. Each triangle follows with its neighbour and
    ''' vertex for sides 1 to 3 interleaved, then come four guard points. Arrays are 1-based and
    ''' index 0 stays unused. If the file is absent, the model already loaded is left as it was.
    ''' </summary>
    Public Sub readData()

        Dim pointCounter As Integer = -1
        Dim individualData As New List(Of String)
        Dim TINfileName As String = dataPath & "model.mshASC"
        If Not PBFileExists(TINfileName) Then Exit Sub

        Dim option1() As String
        ' Retries until the lock is acquired, with no limit on retries. Continue Do leaves the
        ' Using block, so the lock helper is disposed before each retry.
        Do
            Using f As New clsLockFileHelper(lookupLockFile(TINfileName, ""))
                If f.LockAcquire(16) Then
                    option1 = System.IO.File.ReadAllLines(TINfileName)
                Else
                    Continue Do
                End If
            End Using
            Exit Do
        Loop
        pointCounter += 1
        nPoints = Val(option1(pointCounter))
        pointCounter += 1
        NumTri = Val(option1(pointCounter))

        ReDim x(nPoints)
        ReDim y(nPoints)
        ReDim z(nPoints)
        ReDim code(nPoints)
        ReDim v(3, NumTri)
        ReDim E(3, NumTri)
        ReDim tridata(NumTri)
        ReDim deletedINT(NumTri)
        ReDim visible(NumTri)
        Dim line As Integer
        For pointNo = 1 To nPoints
            pointCounter += 1
            x(pointNo) = Val(option1(pointCounter)) 'x Co-ordinate
            pointCounter += 1
            y(pointNo) = Val(option1(pointCounter)) ' y Co-ordinate
            pointCounter += 1
            z(pointNo) = Val(option1(pointCounter)) ' z Co-ordinate

            pointCounter += 1
            code(pointNo) = option1(pointCounter)
        Next pointNo
        For triangleNo = 1 To NumTri
            For line = 1 To 3
                pointCounter += 1
                E(line, triangleNo) = Val(option1(pointCounter))
                pointCounter += 1
                v(line, triangleNo) = Val(option1(pointCounter))
            Next line
        Next triangleNo
        For line = 1 To 4
            pointCounter += 1
            guardPts(line) = Val(option1(pointCounter))
        Next line

        ' The deletion codes and visibility flags are optional trailing blocks. If the file ends
        ' first or a value fails to convert, the exception is swallowed and the remaining
        ' triangles keep 0 and False.
        Try
            For triangleNo = 1 To NumTri
                pointCounter += 1
                deletedINT(triangleNo) = Val(option1(pointCounter))
            Next
            For triangleNo = 1 To NumTri
                pointCounter += 1
                visible(triangleNo) = option1(pointCounter)
            Next
        Catch ex As Exception

        End Try


        lastPtInBreakline = New List(Of Integer)
        pointCounter += 1
        ' The breakline block is optional as well: a count followed by that many point numbers.
        If pointCounter <= UBound(option1) Then
            Dim np As Integer = Val(option1(pointCounter))
            For pr As Integer = 1 To np
                pointCounter += 1
                lastPtInBreakline.Add(Val(option1(pointCounter)))
            Next
        End If


    End Sub
    ''' <summary>
    ''' Returns in z the level at (x, y) of the plane through the three vertices. For vertices
    ''' (0,0,0), (1,0,0) and (0,1,1) the plane is z = y, so at (0.5, 0.25) z is 0.25.
    ''' </summary>
    Public Sub getHeightFromTriangle(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal z3 As Double, ByVal x As Double, ByVal y As Double, ByRef z As Double)
        ' Shifting the vertices so that (x, y) becomes the origin keeps the differences small when
        ' grid coordinates are large. It also reduces the plane equation at the query point to C*z
        ' = D.
        x1 = x1 - x : x2 = x2 - x : x3 = x3 - x
        y1 = y1 - y : y2 = y2 - y : y3 = y3 - y
        ' A triangle is constructed in 3D space defined by the verticies (x1,y1,z1), (x2,y2,z2), (x3,y3,z3)
        'The point on a plane is defined by z=ax+by+d so we need a b and d.
        ' The equation of the planes can be derived by taking a generic point on the plane and construct the three possible vectors
        ' between this generic point and the verticies. Where these vectors are coplanar their cross product will be zero so:
        ' Generic point P0 =        x0, y0 and z0
        ' The corner points are.=   x1, y1 and z1, x2, y2 z2, x3, y3 z3
        x = 0 : y = 0
        Dim A, B, C, D As Double
        Dim E, F, G, H, I As Double
        ' where the generic point x0,y0,0 lies in the plane the cross product is zero so
        D = x1 - x2 : E = x3 - x2 : F = y1 - y2
        G = y3 - y2 : H = z1 - z2
        I = z3 - z2

        A = F * I - G * H
        B = H * E - I * D
        C = D * G - E * F
        'The equation of the plane is Ax+By+Cz-D0=f, substituting for D ( C from X3 V1, Y3 Y1 and Z3, Z1 to get:
        ' Normalisation to find the perpendicular distance from the plane to (0,0,0) results in us needing to find sqrt(A^2+B^2+C^2)
        Dim norm As Double
        norm = Math.Sqrt(Math.Pow(A, 2) + Math.Pow(B, 2) + Math.Pow(C, 2))
        ' Normalising the plane means that we need to divide The coeffieients A, B, C and D by the norm
        A = A / norm : B = B / norm : C = C / norm
        ' ZO = z0
        Dim Zzero As Double = A * x1 + B * y1 + C * z1
        ' With the query point at the origin, Ax and By vanish, so z = D / C and the normalisation
        ' cancels. Vertices that are collinear in plan give C = 0 and no finite level.
        z = Zzero / C
    End Sub
    ''' <summary>
    ''' Traces one step of a section from (x1, y1) towards (x2, y2) through triangle newtri and adds
    ''' the segment to tempSect. newX, newY and newtri return where the next step starts. done is
    ''' set when the end is reached, the trace leaves the mesh or an intercept is found.
    ''' </summary>
    Public Sub findNextSectionTriangle(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal bearing As Double, ByRef tempSect As clsDelaunaySection1, ByRef newX As Double, ByRef newY As Double, ByRef done As Boolean, ByRef newtri As Integer, ByRef lastP1 As Integer, ByRef lastP2 As Integer)
        done = False
        'Distance test. Exit if done.
        Dim dist As Double = distance(x1, y1, x2, y2)
        ' Steps that start closer than 0.0004 to the end are dropped, so the trace emits no
        ' near-zero tail.
        If dist < 0.0004 Then
            done = True : Exit Sub
        End If

        'First check if x1,y1 had an exact match and was moved.  This creates  circular loop
        'This also returns the triangle for the x1,y1,  On the new point the triangle will be recorded as the last triangle searched

        If checkVertex(bearing, x1, y1, x2, y2, newtri) = False Then
            done = True : Exit Sub
        End If

        If newtri = 0 Then
            done = True : Exit Sub
        End If

        Dim z1 As Double = FindElevationinTriangle(newtri, x1, y1)
        If Math.Abs(z1) > 1000 Then
        End If
        Dim sideNumber As Integer, x3 As Double, y3 As Double
        If findNextIntersectionWithTri(newtri, x1, y1, x2, y2, lastP1, lastP2, sideNumber, x3, y3) Then
            Dim s0 As New clsDelaunaySection0
            With s0
                .x1 = x1
                .y1 = y1
                z1 = FindElevationinTriangle(newtri, x1, y1)
                .z1 = z1
                If Math.Abs(z1) > 1000 Then

                End If
                .x2 = x3
                .y2 = y3
                .z2 = FindElevationinTriangle(newtri, x3, y3)
                If Math.Abs(.z2) > 1000 Then
                End If
                .triNum = newtri
                .sideNum = sideNumber
                ' A segment keeps a feature code only when both points of the crossed side share
                ' it, so it follows a breakline; otherwise its code is empty.
                If code(lastP1) = code(lastP2) Then
                    .code = code(lastP1)
                Else
                    .code = ""
                End If
            End With

            ' The intercept is tested before the segment is added, so the intercepting segment is
            ' not stored in tempSect. On a hit, x3 and y3 are read as the offset and level of the
            ' intercept, not as a position.
            If checkIntercept Then
                If s0.intercept(interceptStart.x, interceptStart.y, interceptStartOffset.x, interceptStartOffset.y, interceptEndOffset.x, interceptEndOffset.y, x3, y3) Then
                    interceptOffset = x3
                    interceptLevel = y3
                    interceptFound = True
                    done = True
                    Exit Sub
                End If
            End If
            tempSect.addSect(s0)

            dist = distance(x3, y3, x2, y2)
            If dist < 0.0005 Then 'MOD001 changed from .005 to 0.0005 so that two sections do not occur.  One from p1 to p2 and the second from p2 to end finishing with p2
                done = True
            Else
                newX = x3
                newY = y3
            End If
            ' E holds the neighbour across each side, so this moves into the next triangle along
            ' the line. A value of 0 means the crossed side lies on the outside of the mesh.
            newtri = E(sideNumber, newtri)  'work to outside
            If newtri = 0 Then
                done = True
            End If

        Else
            'Section end meets a boundary
            Dim s0 As New clsDelaunaySection0
            ' No side was crossed, so the end point lies in or on the current triangle. The last
            ' segment runs straight to (x2, y2), and its triangle is looked up afresh.
            With s0

                .x1 = x1
                .y1 = y1
                .z1 = z1
                If Math.Abs(z1) > 1000 Then

                End If

                .x2 = x2
                .y2 = y2

                .triNum = findStartingTriangle(x2, y2)
                newtri = .triNum
                If newtri = 0 Then   'This is an indication that the point is outside of the triangulated area so the section will end at the boundary defined by the last triangle
                    done = True
                    Exit Sub
                Else
                    .z2 = FindElevationinTriangle(newtri, x2, y2)
                    If Math.Abs(.z2) > 1000 Then

                    End If
                    tempSect.addSect(s0)
                    newtri = 0
                    done = True
                    'triNum=0 indicates that preferedtriangle is invalid so that lookfortriangle will recompute from the start continval (for skipped triangles)
                    .code = "" ' end of line so clear code
                    If checkIntercept Then
                        If s0.intercept(interceptStart.x, interceptStart.y, interceptStartOffset.x, interceptStartOffset.y, interceptEndOffset.x, interceptEndOffset.y, x3, y3) Then
                            interceptOffset = x3
                            interceptLevel = y3
                            interceptFound = True
                            done = True
                            Exit Sub
                        End If
                    End If
                End If
            End With
        End If
    End Sub
    Public Function intercept(ByRef tx1 As Double, ByRef ty1 As Double, ByRef tx2 As Double, ByRef ty2 As Double)
        'Line Between x1,y1 and x2,y2 must havebe modified so that the line only contains the section between (tx1,ty1 and (tx2,ty2). (tx1,ty1) mst be betweem x1,y1 and x2,y2
        Dim testx, testy, x, y, bearing, distance As Double
        Dim done As Boolean = False 'Flag to indicate that processing is complete

        Dim TriNum As Integer
        Dim restartCalculations As Boolean = True 'Control flag to indicate that the search for tringle containing x1,y1 needs to be performed again
        Dim lastP1 As Integer = 0
        Dim lastP2 As Integer = 0
        Dim sideNo As Integer = 0

        x = tx1 : y = ty1 : testx = tx2 : testy = ty2
        Dim tempSect As New clsDelaunaySection1
        done = False
        bearing = calcbearing(x, y, testx, testy)
        TriNum = findStartingTriangle(x, y)
        While Not done
            findNextSectionTriangle(x, y, testx, testy, bearing, tempSect, x, y, done, TriNum, lastP1, lastP2)
        End While

    End Function
    ''' <summary>
    ''' Traces the section from (tx1, ty1) to (tx2, ty2) into tempSect. Returns False and sets
    ''' tempSect to Nothing when no segment was produced. With exitOnFirstIntercept, it returns True
    ''' as soon as a first segment of non-zero length exists; a zero-length first segment is
    ''' discarded and the trace carries on.
    ''' </summary>
    Public Function sampleElevations(ByRef tx1 As Double, ByRef ty1 As Double, ByRef tx2 As Double, ByRef ty2 As Double, ByRef tempSect As clsDelaunaySection1, exitOnFirstIntercept As Boolean) As Boolean
        'Processing performed where first point is not the same as the second point
        sampleElevations = False

        Dim testx, testy, x, y, bearing, distance As Double
        Dim done As Boolean = False 'Flag to indicate that processing is complete
        Dim counter As Integer = 0   'Counter used to check how many times a loop has been performed to prevent infine and continous loops
        Dim TriNum As Integer
        Dim restartCalculations As Boolean = True 'Control flag to indicate that the search for tringle containing x1,y1 needs to be performed again
        Dim lastP1 As Integer = 0
        Dim lastP2 As Integer = 0
        Dim sideNo As Integer = 0

        x = tx1 : y = ty1 : testx = tx2 : testy = ty2
        bearing = calcbearing(x, y, testx, testy)
        TriNum = findStartingTriangle(x, y)
        tempSect = New clsDelaunaySection1
        While Not done
            findNextSectionTriangle(x, y, testx, testy, bearing, tempSect, x, y, done, TriNum, lastP1, lastP2)

            counter += 1
            If counter > 200 Then
                Exit While
            End If
            If exitOnFirstIntercept And tempSect.sects.Count > 0 Then
                Dim dist As Double = myUtility.distance(tempSect.sects(0).x1, tempSect.sects(0).y1, tempSect.sects(0).x2, tempSect.sects(0).y2)
                If dist = 0 Then
                    tempSect.sects = New List(Of clsDelaunaySection0) ' we are not loooking for short creeks so ignore this intercept and continue
                Else
                    Return True
                End If
            End If
        End While
        If tempSect.sects.Count = 0 Then

            tempSect = Nothing
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Nudges (x1, y1) by 0.0005 along bearing when it sits on a vertex, so that triLoc returns the
    ''' triangle ahead. x1, y1 and triangle are changed for the caller. Returns False when the end
    ''' is within 0.001, leaving no room to move, or when the moved point falls outside the mesh.
    ''' </summary>
    Public Function checkVertex(ByRef bearing As Double, ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef triangle As Integer) As Boolean
        'The aim of this subroutine is to shift x1 and y1 when x1y1 is exactly the same as a triangle vertex
        'The search process for the next triangle along the line from x1y1 to x2y2 starts by triangulator to find the triangle containing x1,y1 then find which side of triangle
        'x1y1 crosses and move to the next triangle based on the E(side,tri) then repeat this search for the next side untill we get to the final triangle containing x2,y2
        'If xy1 is exactly the same as a triangle vertex TrianguatorLib.triLoc will return the triangle to the left of x1,y2 or will return a zero if we are coming off the edge of an outside verticie
        'x1,y2 is shifted in the direction of travel by a small vertical distance ( < minimumTriangleSize) so that triLoc returns the correct vertex
        'As trilocHint may have extensially searched some triangles before finding a valid triangle we must return the last valid triangle to the calling process so that it is not left blank
        Dim distance As Double, triTest As Integer
        Dim moveDistance As Double = 0.0005
        If PointIsAVertex(triangle, x1, y1, moveDistance) > 0 Then

            distance = Me.distance(x1, y1, x2, y2)
            If distance < 0.001 Then Return False

            sPBBandD(x1, y1, bearing, moveDistance, x1, y1)
            triTest = triLoc(x1, y1, x, y, v, E, triangle)
            If triTest = 0 Then Return False
            triangle = triTest
        End If
        Return True
    End Function
    Public Function findSlopeAtXY(ByRef xv As Double, ByRef yv As Double, ByRef deleted As Boolean) As clsSurfaceSlope

    End Function
    ''' <summary>
    ''' Returns the level at (xv, yv), or -1.0E+30 with deleted set True when the point is outside
    ''' the mesh. The level always comes from the located triangle; deleted only reports whether the
    ''' point counts as live ground.
    ''' </summary>
    Public Function FindElevationAtXY(ByRef xv As Double, ByRef yv As Double, ByRef deleted As Boolean) As Double
        Dim y2 As Double, y3 As Double, y4 As Double, x2 As Double, x3 As Double, x4 As Double, z2 As Double, z3 As Double, z4 As Double
        Dim triangle As Integer
        Dim z As Double
        Dim itm As Integer
        Dim sideNo As Integer
        Dim checkLoop As New clsCheckTriangleLooping
        Dim diff As Double
        Dim sideTolerance As Double = 0.001
        triangle = triLoc(xv, yv, x, y, v, E, startingTriangle)
        If triangle = 0 Then
            findStartingTriangle(xv, yv)
            triangle = startingTriangle
            If triangle = 0 Then
                FindElevationAtXY = -1.0E+30
                deleted = True
                checkLoop.resetLoopSetting()
                Exit Function
            End If
        End If
        returnCoords(v(1, triangle), x2, y2, z2)
        returnCoords(v(2, triangle), x3, y3, z3)
        returnCoords(v(3, triangle), x4, y4, z4)


        ' Sets the  flag as (Deleted = A change detected without a survey)
        getHeightFromTriangle(x2, y2, z2, x3, y3, z3, x4, y4, z4, xv, yv, z) 'important function to return z from triangle
        If deletedINT(triangle) = 0 And triangleIsVisible(triangle) Then
            deleted = False

        Else
            deleted = True
        End If
        If deleted Then 'found that some xy points close to the edge had this point transferred into a corner >>> so we look to  see if this point is actually inside the triangle
            ' A point within 0.001 of a vertex counts as live when listTrianglesForAPoint returns
            ' any triangle for that vertex.
            itm = findNearestPoint(xv, yv, triangle, diff)
            If diff < 0.001 Then 'Found that this fix was not getting the correct depth
                Dim list As List(Of Integer)
                list = listTrianglesForAPoint(triangle, itm)
                If list.Count > 0 Then
                    deleted = False
                End If
            Else
                ' Otherwise, a point within sideTolerance of a side counts as live when the
                ' neighbour across that side is neither deleted nor hidden.
                diff = findsidefrompoint(xv, yv, triangle, sideNo)
                If diff < sideTolerance Then
                    Dim newtri As Integer = E(sideNo, triangle)
                    If deletedINT(newtri) = 0 And triangleIsVisible(newtri) Then
                        deleted = False
                    End If
                End If
            End If
        End If
        FindElevationAtXY = z
        checkLoop.resetLoopSetting()
    End Function
    Public Function FindElevationinTriangle(ByRef triNo As Integer, ByRef xv As Double, ByRef yv As Double) As Double
        Dim y2 As Double, y3 As Double, y4 As Double, x2 As Double, x3 As Double, x4 As Double, z2 As Double, z3 As Double, z4 As Double, z As Double
        If triNo = 0 Then Return -1.0E+30
        returnCoords(v(1, triNo), x2, y2, z2)
        returnCoords(v(2, triNo), x3, y3, z3)
        returnCoords(v(3, triNo), x4, y4, z4)
        getHeightFromTriangle(x2, y2, z2, x3, y3, z3, x4, y4, z4, xv, yv, z) 'important function to return z from triangle
        Return z
    End Function
    ''' <summary>
    ''' Solves Ax + By + Cz = D for z, using coefficients from computeABCDForPlane. Triangle 0 gives
    ''' all-zero coefficients there, and passing them here divides zero by zero.
    ''' </summary>
    Public Function computeZfromABCD(x As Double, y As Double, a As Double, b As Double, c As Double, d As Double) As Double
        '       d - Ax - By
        '   Z = -----------
        '            C
        'Where we have already derived A B C and D for the currect triangle using computeABCDForPlane

        Dim z As Double = (d - a * x - b * y) / c
        Return z
    End Function
    Public Sub computeABCDForPlane(triNo As Integer, ByRef A As Double, ByRef B As Double, ByRef C As Double, ByRef D As Double)

        Dim Y1 As Double, Y2 As Double, Y3 As Double, X1 As Double, X2 As Double, X3 As Double, z1 As Double, z2 As Double, z3 As Double, norm As Double
        If triNo = 0 Then
            A = 0 : B = 0 : C = 0 : D = 0
            Exit Sub
        End If
        returnCoords(v(1, triNo), X1, Y1, z1)
        returnCoords(v(2, triNo), X2, Y2, z2)
        returnCoords(v(3, triNo), X3, Y3, z3)
        Dim D1 As Double = X1 - X2
        Dim E1 As Double = X3 - X2
        Dim F1 As Double = Y1 - Y2
        Dim G1 As Double = Y3 - Y2
        Dim H1 As Double = z1 - z2
        Dim I1 As Double = z3 - z2
        Dim A1 As Double, B1 As Double, C1 As Double
        A1 = F1 * I1 - G1 * H1
        B1 = H1 * E1 - I1 * D1
        C1 = D1 * G1 - E1 * F1
        'The equation of the plane is Ax+By+Cz-D0=f, substituting for D ( C from X3 V1, Y3 Y1 and Z3, Z1 to get:
        ' Normalisation to find the perpendicular distance from the plane to (0,0,0) results in us needing to find sqrt(A^2+B^2+C^2)
        norm = Math.Sqrt(Math.Pow(A1, 2) + Math.Pow(B1, 2) + Math.Pow(C1, 2))
        ' Normalising the plane means that we need to divide The coeffieients A, B, C and D by the norm
        A = A1 / norm : B = B1 / norm : C = C1 / norm
        ' Unlike in getHeightFromTriangle, the vertices are not shifted, so D carries the full
        ' grid coordinates.
        D = A * X1 + B * Y1 + C * z1 ' ZO = z0
    End Sub
    ''' <summary>
    ''' Flattens section into x, y, z triples in sectionxyz, dropping the first and last points when
    ''' they are deleted. For example, three sections with the first deleted give six values at
    ''' indices 0 to 5. If no point is written, a single-element array is left.
    ''' </summary>
    Public Sub processSectionsToXYZ()   'Processes the sections into sectionxyz so if it can be plotted graphically
        Dim pointer As Integer
        Dim counter As Integer
        If sectionCounter = 0 Then
            ReDim sectionxyz(0)
        Else
            ReDim sectionxyz(sectionCounter * 3 - 1)
            pointer = -1
            Dim sectionStart As Integer
            If section(1).deleted Then
                sectionStart = 2
            Else
                sectionStart = 1
            End If
            Dim sectionEnd As Integer
            If section(sectionCounter).deleted Then
                sectionEnd = sectionCounter - 1
            Else
                sectionEnd = sectionCounter
            End If

            For counter = sectionStart To sectionEnd
                pointer = pointer + 1
                sectionxyz(pointer) = section(counter).x
                pointer = pointer + 1
                sectionxyz(pointer) = section(counter).y
                pointer = pointer + 1
                sectionxyz(pointer) = section(counter).z
            Next counter
            If pointer < 1 Then ReDim sectionxyz(0) : Exit Sub
            ReDim Preserve sectionxyz(pointer)
        End If
    End Sub
    ''' <summary>
    ''' Returns a whole-circle bearing in radians, clockwise from the +y axis, in the range 0 to 2π.
    ''' This matches sPBBandD, which steps x by sin and y by cos. Examples: (dx, dy) = (1, 1) gives
    ''' π/4, (1, -1) gives 3π/4 and (-1, 1) gives 7π/4.
    ''' </summary>
    Function calcbearing(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double) As Double
        Dim calcbearing1 As Double
        Dim X3 As Double, y3 As Double
        X3 = x2 - x1
        y3 = y2 - y1
        ' Because dy is nudged off zero, due east comes out just under π/2 and due west just over
        ' 3π/2, with no division by zero.
        If y3 = 0 Then y3 = 0.000001 'workto keep away from zero in tangent calculation
        calcbearing1 = Math.Atan(X3 / y3)
        If X3 < 0 And y3 >= 0 Then calcbearing1 = calcbearing1 + g2PI
        If y3 < 0 Then calcbearing1 = calcbearing1 + gPI
        Return calcbearing1
    End Function
    ''' <summary>
    ''' Returns the squared distance whatever noRoot holds, so compare the result against a squared
    ''' tolerance.
    ''' </summary>
    Public Function distance(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, noRoot As Boolean) As Double
        Dim tx As Double, ty As Double, t As Double
        tx = x2 - x1
        ty = y2 - y1
        t = tx * tx + ty * ty
        distance = t
    End Function
    Public Function distance(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double) As Double
        Dim tx As Double, ty As Double, t As Double
        tx = x2 - x1
        ty = y2 - y1
        t = tx * tx + ty * ty
        If t > 0 Then
            distance = Math.Sqrt(t)
        Else
            Return 0
        End If
    End Function
    Public Sub sPBBandD(ByRef x1 As Double, ByRef y1 As Double, ByRef bearing As Double, ByRef distance As Double, ByRef x2 As Double, ByRef y2 As Double)
        x2 = x1 + distance * Math.Sin(bearing)
        y2 = y1 + distance * Math.Cos(bearing)
    End Sub
    ''' <summary>
    ''' Values below 0.001 switch side-length deletion off, because 1000000 is above the 999999
    ''' cut-off tested in deleteTrianglesbylength.
    ''' </summary>
    Public Sub setMaxSideLength(ByRef value As Double)
        If value < 0.001 Then
            maximumSideLength = 1000000.0#
        Else
            maximumSideLength = value
        End If
    End Sub
    ''' <summary>
    ''' Marks with code 4 every live triangle that has any side longer than maximumSideLength.
    ''' Triangles that already carry a deletion code keep it.
    ''' </summary>
    Public Sub deleteTrianglesbylength()
        If maximumSideLength > 999999 Then Exit Sub
        If maximumSideLength < 0.01 Then Exit Sub
        For tri As Integer = 1 To NumTri
            If deletedINT(tri) = 0 Then
                For side As Integer = 1 To 3
                    If sideLength(tri, side) > maximumSideLength Then 'If Not section then It will contain the maximum of the side criteria and the current side.  If a section then maxSideLength will be zero so only side criteria checked
                        deletedINT(tri) = 4
                        Exit For   'Exit out of the side loop
                    End If
                Next side
            End If 'if not deleted
        Next tri    'Triangle
    End Sub
    ''' <summary>
    ''' Side n joins vertex n to the next vertex, with side 3 wrapping back to vertex 1. side must
    ''' be 1 to 3; any other value leaves both point numbers at 0.
    ''' </summary>
    Public Function sideLength(ByVal triangle As Integer, ByVal side As Integer) As Double
        Dim point1, point2 As Integer
        Select Case side
            Case 1
                point1 = v(1, triangle)
                point2 = v(2, triangle)
            Case 2
                point1 = v(2, triangle)
                point2 = v(3, triangle)
            Case 3
                point1 = v(3, triangle)
                point2 = v(1, triangle)
        End Select
        Return distance(x(point1), y(point1), x(point2), y(point2))
    End Function
    Public Sub dumpData()
        Dim option1 As List(Of String)
        Dim fileName As String
        Dim counter As Integer
        Dim nop As Integer
        Dim number As Integer
        Dim nob As Integer
        Dim point As Integer
        Dim ptInBreak As Boolean

    End Sub
    ''' <summary>
    ''' Marks a live triangle as AllCornersOutside when all three of its vertices are edge points.
    ''' </summary>
    Public Sub deleteBatterTriangles()
        Dim line As Integer, vertex As Integer, tri As Integer, edgePointCount As Integer
        Dim varname As String
        Dim deletedCounter As Integer = 0

        For tri = 1 To NumTri
            If deletedINT(tri) = 0 Then
                If tri = 2609 Or tri = 2695 Or tri = 3315 Then
                End If
                edgePointCount = 0
                For line = 1 To 3
                    vertex = v(line, tri)

                    If vertex = 3218 Or vertex = 1498 Or vertex = 1497 Then
                    End If

                    If edgePoint(vertex) Then
                        edgePointCount = edgePointCount + 1
                    End If
                Next line
                If edgePointCount = 3 Then

                    deletedINT(tri) = eDeletionCode.AllCornersOutside
                    deletedCounter = deletedCounter + 1
                End If
            End If
        Next tri

    End Sub
    Public Sub deleteTriangleByLine(tx1 As Double, ty1 As Double, tx2 As Double, ty2 As Double)
        'Marks as deleted every triangle crossed by the line from (tx1,ty1) to (tx2,ty2)

        Dim tridata As New List(Of Integer)
        Dim startOfSection As Boolean = False
        Dim firstTime As Boolean = True

        Dim lastP1, lastP2, sideNo As Integer
        Dim x3, y3, xCross, yCross As Double
        Dim x, y, bearing As Double

        Dim point, triangle As Integer
        ReDim section(0)


        sectionCounter = 0
        'This is going to look for all triangles fromthe starting triangle of this section to the ending triangle and put them into the deleted list
        triangle = startingTriangle
        x = tx1 : y = ty1 : x3 = tx2 : y3 = ty2
        bearing = calcbearing(x, y, x3, y3)

        ' If the start is outside the mesh, the ends are swapped so that the trace begins inside.
        ' If both ends are outside, nothing is marked.
        point = triLoc(x, y, Me.x, Me.y, v, E, triangle)
        If point = 0 Then
            swapDouble(x, x3)
            swapDouble(y, y3)
            bearing = calcbearing(x, y, x3, y3)
            point = triLoc(x, y, Me.x, Me.y, v, E, triangle)
            If point = 0 Then Exit Sub
        End If
        If firstTime = True Then
            firstTime = False
            ' The located start triangle becomes the search hint for later triLoc calls.
            startingTriangle = point
        End If
        triangle = point
        tridata.Add(point)

        If Not checkVertex(bearing, x, y, x3, y3, point) Then
            deleteTrianglesInList(tridata)
            Exit Sub
        End If
        tridata.Add(point)

        Dim endTriangle As Integer = triLoc(x3, y3, Me.x, Me.y, v, E, triangle)
        Dim alreadyFoundTri As New Dictionary(Of Integer, Integer)
        While findNextIntersectionWithTri(point, x, y, x3, y3, lastP1, lastP2, sideNo, xCross, yCross) = True
            'xCross, yCross are the coordinates of the intercect with triangle, sideNo is the side number 1, 2 or 3
            'This routine requires the side not the two points that make up the  side we need to convert to side form
            sideNo = findSideForPoints(point, lastP1, lastP2)
            triangle = E(sideNo, point)
            point = triangle
            x = xCross : y = yCross
            ' A triangle can be added both before and after checkVertex; deleteTrianglesInList
            ' ignores the repeats.
            tridata.Add(point)
            If Not checkVertex(bearing, x, y, x3, y3, point) Then
                deleteTrianglesInList(tridata)
                Exit Sub
            End If
            tridata.Add(point)

            ' The trace stops when a triangle comes round a second time, so a trace that cycles
            ' between triangles cannot loop forever.
            If Not alreadyFoundTri.ContainsKey(point) Then
                alreadyFoundTri.Add(point, point)
            Else
                Exit While
            End If

            If point = endTriangle Then Exit While
        End While
        deleteTrianglesInList(tridata)
    End Sub
    ''' <summary>
    ''' Only triangles still NotDeleted are changed, so an existing deletion reason is kept and
    ''' repeated numbers in list are harmless.
    ''' </summary>
    Public Sub deleteTrianglesInList(list As List(Of Integer))
        For Each i As Integer In list
            If deletedINT(i) = eDeletionCode.NotDeleted Then
                deletedINT(i) = eDeletionCode.ManuallyTestDeleted
            End If

        Next
    End Sub


    Private Sub stripcode(ByRef pCode As String)
        Dim i As Integer
        Dim l As Integer
        l = Len(pCode)
        i = l
        While i >= 1
            If Mid(pCode, i, 1) = "-" Then
                pCode = Mid(pCode, i + 1)
                If Mid(pCode, 1, 1) = "R" Then
                    pCode = Mid(pCode, 2)
                ElseIf Mid(pCode, 1, 1) = "L" Then
                    pCode = Mid(pCode, 2)
                End If
                Exit While
            ElseIf Mid(pCode, 1, 1) = "R" Then
                pCode = Mid(pCode, 2)
                Exit While
            ElseIf Mid(pCode, 1, 1) = "L" Then
                pCode = Mid(pCode, 2)
                Exit While
            End If
            i = i - 1

        End While
    End Sub
    ''' <summary>
    ''' codes is read from index 1, and each entry is comma separated with code1 and code2 in the
    ''' first two fields. code3 is taken only when the entry has exactly seven fields. An entry with
    ''' fewer than two fields raises an index error.
    ''' </summary>
    Public Sub passInLayerSelection(ByRef codes() As String)
        'codes is a array containing the codes selected by the user
        ReDim codeToLayer(UBound(codes))    'The array of codes which need to be seperated into LH and RH
        Dim counter As Integer
        Dim stringt() As String

        For counter = 1 To UBound(codes)
            stringt = Split(codes(counter), ",")
            codeToLayer(counter).code1 = UCase(Trim(stringt(0)))
            codeToLayer(counter).code2 = UCase(Trim(stringt(1)))
            If UBound(stringt) = 6 Then
                codeToLayer(counter).code3 = UCase(Trim(stringt(2)))
            Else
                codeToLayer(counter).code3 = ""
            End If
        Next counter
    End Sub
    ''' <summary>
    ''' Compares code(1) to code(3) with each layer. On a match, counter is set to the layer number.
    ''' Otherwise the combination is stored and counter is set to minus its position in
    ''' unMatchedCodes, so the sign tells the two cases apart. Under Option Compare Text these
    ''' comparisons ignore case.
    ''' </summary>
    Public Sub matchAndAdd(ByRef code() As String, ByRef counter As Integer)
        'This procedure tests the codes
        'counter must be zeroed before calling this procedure
        Dim layer As Integer
        Dim cMatched As Integer
        Dim codeNumber As Integer
        Dim result As Integer
        For layer = 1 To UBound(codeToLayer)
            cMatched = 0
            codeNumber = 1
            Do
                ' A code equal to code1 counts once even if it also equals code2 or code3. All
                ' three codes must count for a match.
                If code(codeNumber) = codeToLayer(layer).code1 Then
                    cMatched = cMatched + 1
                Else
                    If code(codeNumber) = codeToLayer(layer).code2 Then
                        cMatched = cMatched + 1
                    End If
                    If code(codeNumber) = codeToLayer(layer).code3 Then
                        cMatched = cMatched + 1
                    End If
                End If
                codeNumber = codeNumber + 1
            Loop While codeNumber <= 3
            If cMatched = 3 Then
                counter = layer
                Exit Sub
            End If
        Next layer

        'Match unsuccessful so add this code combination
        PBSortStringArray(code, UBound(code))
        result = addCodes(code)
        counter = -result
    End Sub
    ''' <summary>
    ''' Shell sort, ascending, between minRow and MaxRow inclusive. Under Option Compare Text the
    ''' order ignores case.
    ''' </summary>
    Private Sub PBSortStringArray(ByRef SortArray() As String, ByVal MaxRow As Integer, Optional minRow As Integer = 1)
        'This Routine sorts SortArray between minRow and MaxRow
        Dim Temp As String
        Dim Inner As Integer
        Dim Limit As Integer
        Dim Handicap As Integer
        Dim Switch As Integer
        Handicap = (MaxRow - minRow + 1) \ 2

        Do While Handicap > 0
            Limit = MaxRow - Handicap
            Do
                Switch = 0
                For Inner = minRow To Limit
                    If SortArray(Inner) > SortArray(Inner + Handicap) Then
                        Temp = SortArray(Inner)
                        SortArray(Inner) = SortArray(Inner + Handicap)
                        SortArray(Inner + Handicap) = Temp
                        Switch = Inner
                    End If
                Next Inner
                ' Only the range up to the last swap is rescanned. Loop While Switch ends once a
                ' pass makes no swap, because 0 is False.
                Limit = Switch - Handicap
            Loop While Switch
            Handicap = Handicap \ 2
        Loop
    End Sub 'This is the end of the Shell sort

    ''' <summary>
    ''' Joins the sorted codes with "-", leaving out any code equal to the one before, so ("DR",
    ''' "DR", "KB") becomes "DR-KB". Returns the 1-based position in unMatchedCodes, adding the
    ''' combination when it is new. unMatchedCodes must already be allocated, and its index 0 is
    ''' never used.
    ''' </summary>
    Private Function addCodes(ByRef code() As String) As Integer
        Dim codecombination As String
        Dim counter As Integer
        codecombination = code(1)
        If UCase(code(2)) <> UCase(code(1)) Then
            codecombination = codecombination & "-" & code(2)
        End If
        If UCase(code(3)) <> UCase(code(2)) Then
            codecombination = codecombination & "-" & code(3)
        End If
        codecombination = UCase(codecombination)
        'MOD005 Do a match on a added pairs, add if the pair is not matched
        For counter = 1 To UBound(unMatchedCodes)
            If codecombination = unMatchedCodes(counter) Then
                Return counter
            End If
        Next counter
        Dim pointer As Integer = UBound(unMatchedCodes) + 1 'Next position available in the matched  combinations
        ReDim Preserve unMatchedCodes(pointer)
        unMatchedCodes(pointer) = codecombination
        Return pointer
    End Function
    Public Sub returnUnMatchedCodes(ByRef unmatched() As String)
        unmatched = Support.CopyArray(unMatchedCodes)
    End Sub
End Class

' Cuts boundary polygons into a Delaunay surface, then sets triangle visibility inside them or
' collects those triangles for volume work; a short contour-label wrapper sits at the end. For
' each "Exact" boundary, testBoundary first puts the boundary vertices into the triangulation. It
' then inserts the points where each boundary segment crosses triangle edges, and flood-fills from
' the triangles around the boundary to collect the ones inside. returnBoundaryPoints is run
' repeatedly until every crossing already sits on a surface vertex, and only then does the fill
' start. Non-exact boundaries skip the insertion and block the fill using a record of which
' triangle sides each boundary crosses. The surface's finished flags are shared state marking
' triangles that are visited or blocking, so they are cleared before each boundary and each retry.
' Option Compare Text makes the "Exact", "Outer", "Hide" and "Show" tests ignore case.
Option Compare Text
Imports BricscadDb
Imports BricscadGeCm
Imports Teigha.LayerManager
Imports Teigha.Core
Imports Teigha.Colors
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.BoundaryRepresentation
Imports Teigha.Runtime
Imports Bricscad.EditorInput
Imports sdGlobals.clsSiteDesignGlobals
Imports sdProjectSpecifics.clsProjectSpecifics
Imports sdCommandFilter.clsBaseCommandFilter
Imports ardAssemblyOne.sdNTSAssembly.clsNTSUtils
Imports grasRoutines.clsGrasshopperAPI
Imports ardAssemblyOne.sdNTSAssembly.clsTriNodeNTS
Imports ardAssemblyOne.frmAssemblyEditorTriangleControl_2
Imports ardAssemblyOne.clsCorridorAnalysis
Imports ardAssemblyOne.modAssembly
Imports ardAssemblyOne.modAssemblyEditorRoutines
Imports System.Math
Imports sdDBPostings.clsDBPostings
Imports polygonRoutines.TriangleNet

Partial Public Class clsMySurfaces
#Region "boundaries"




    ''' <summary>
    ''' Runs three phases in order: vertex insertion, segment-crossing insertion, then per-boundary
    ''' flood fill and visibility. trianglesInBoundary is rebuilt for every boundary, so on return
    ''' it holds the list for the last boundary that returnBdy yielded. With volumesCalc set, no
    ''' visibility is changed and that list is the only result.
    ''' </summary>
    Public Sub testBoundary(ByVal surface As clsDelaunay, ByVal dtmlab As clsDTMLabelling, ByVal showmessages As Boolean, ByVal volumesCalc As Boolean, _
                            ByRef trianglesInBoundary As List(Of Integer), ByVal boundarySupplied As Boolean, ByVal testingMerge As Boolean)
        Dim bdyFuzz As Double = 0.003
        Dim testing As Boolean
        Dim testResult As DialogResult
        ' Diagnostic switch. When True, the user can draw every triangle and leave before any
        ' boundary work, and the later area check and drawing prompts also run. A MsgBox result of
        ' 6 is Yes.
        testing = False
        If testing Then
            testResult = MsgBox("Draw all triangles to check", MsgBoxStyle.YesNo, "Civil Site Design")
            If testResult = 6 Then
                surface.drawAllTriangles("Testing", dtmlab)
                Exit Sub
            End If

        End If

        Dim i As Integer
        Dim bdy As clsDTMBDYPoly0
        Dim bdyPoly As clsPoly
        Dim newZ As Double
        Dim kk As Integer
        Dim fuzz As Double
        Dim areaOfBdyPolyForCheck As Double
        Dim areaOfTrianglesForCheck As Double
        Dim potriNumFalse As Integer
        Dim pointNum As Integer
        Dim sidePointNum As Integer
        Dim j As Integer
        Dim ptarray() As clsTrianglePoint
        Dim x8 As Double, y8 As Double
        Dim p As Integer
        Dim tnum As Integer, jj As Integer
        Dim k1 As Integer
        Dim x As Double, y As Double
        Dim t As Integer
        Dim newSurface As clsDelaunay
        Dim pc As Integer, pn As Integer
        Dim pt As Integer
        Dim startingTriangle As Integer, xipt As Double, yipt As Double, bxadj As Double
        Dim chcl As Integer
        Dim nn As Integer, cn As Integer
        Dim mapped As clsBdyMesh1
        Dim nup1 As Integer
        Dim insertPointReturn As modEnums.InsertPointInTrainglesExistCOndition
        Dim t9 As Integer, ab As Double
        Dim pdist As Double
        Dim originalTriangle As Integer
        Dim sPoint As Integer
        Dim boundaryTriangles As List(Of Integer)
        Dim stack As Stack(Of Integer)

        ' With no boundaries the surface is left untouched; the message appears only when
        ' showmessages is set.
        If dtmlab.INPUTbdyPoly.bdyList.Count = 0 Then
            If showmessages Then
                MsgBox("No boundaries specified", MsgBoxStyle.OkOnly, "Civil Site Design")
            End If
            Exit Sub
        End If
        ' Snap tolerance in drawing units. It is used below both to push vertices onto triangle
        ' sides and to merge them with existing surface points.
        fuzz = 0.003

        Dim hasOuter As Boolean
        ' checkOuter requires an Outer boundary to be first and used once. The exit sits inside
        ' the showmessages test, so with messages off the code carries on past a failed check.
        If Not dtmlab.INPUTbdyPoly.checkOuter(hasOuter) Then
            If showmessages Then
                MsgBox("Outer MUST be the first boundary and it can only be used ONCE", MsgBoxStyle.OkOnly, "Civil Site Design")
                Exit Sub
            End If
        End If
        ' A supplied boundary is taken with its coordinates as they stand; otherwise
        ' readBoundaryCoords prepares them using the same fuzz.
        If boundarySupplied Then
        Else
            'need to process boundaries and find any existing points
            dtmlab.INPUTbdyPoly.readBoundaryCoords(fuzz)

        End If

        ' An exception here is only printed, and the second phase still runs on whatever the
        ' surface holds by then.
        Try
            For p = 0 To dtmlab.INPUTbdyPoly.bdyList.Count - 1
                If dtmlab.INPUTbdyPoly.returnBdy(p, bdy) Then

                    If bdy.bdySetting = "Exact" Then
                        ' Visits indices 1 to UBound-1; the last stored coordinate is read only as
                        ' the end of the final segment in the later segment loops.
                        For i = 1 To UBound(bdy.bdycoords) - 1

                            startingTriangle = surface.findStartingTriangle(bdy.bdycoords(i).x, bdy.bdycoords(i).y)

                            bdy.bdycoords(i).triangleNumber = startingTriangle

                            ' Each vertex starts flagged inside. If it lies within fuzz of a side
                            ' of its containing triangle (side index returned in chcl), it is
                            ' moved exactly onto that side and reflagged onSide.
                            bdy.bdycoords(i).BDYFlag = modEnums.bdyPtTriangleEnum.inside
                            If surface.pointOnTriangleSide(bdy.bdycoords(i).x, bdy.bdycoords(i).y, startingTriangle, chcl, fuzz) Then
                                x = bdy.bdycoords(i).x
                                y = bdy.bdycoords(i).y
                                surface.forcePointOntoTriangleSide(startingTriangle, chcl, x, y)
                                bdy.bdycoords(i).x = x
                                bdy.bdycoords(i).y = y
                                bdy.bdycoords(i).BDYFlag = modEnums.bdyPtTriangleEnum.onSide
                            End If
                        Next

                        ' This second pass can override onSide. For example, a vertex 0.001 from
                        ' surface point j takes j's exact x,y and becomes vertex, so the onSide
                        ' insertion at the end of this phase skips it.
                        For i = 1 To UBound(bdy.bdycoords) - 1
                            j = surface.findNearestPoint(bdy.bdycoords(i).x, bdy.bdycoords(i).y, pdist)
                            If pdist < fuzz Then
                                surface.returnPoint(j, x, y)
                                bdy.bdycoords(i).x = x
                                bdy.bdycoords(i).y = y
                                bdy.bdycoords(i).BDYFlag = modEnums.bdyPtTriangleEnum.vertex
                            End If
                        Next

                        ' Fills pointTriangleList. Each value lists bdycoords indices that share
                        ' one host triangle, as the Count test and the use of the first index's
                        ' triangleNumber below rely on.
                        bdy.listPointsInsideTriangles()

                        For Each kvp In bdy.pointTriangleList
                            If kvp.Value.Count = 1 Then
                                'only one point in triangle
                                kk = kvp.Value(0)
                                ' A lone point in a triangle is inserted by the ordinary split. A
                                ' duplicateCoordinates result triggers no further action.
                                insertPointReturn = surface.insertPointSplitTriangles(bdy.bdycoords(kk).x, bdy.bdycoords(kk).y, newZ, True, pointNum, True, fuzz)
                                If insertPointReturn = modEnums.InsertPointInTrainglesExistCOndition.duplicateCoordinates Then
                                End If
                            Else
                                'more than one point in triangle
                                'build new triangule
                                newSurface = New clsDelaunay
                                pc = 3278103
                                pn = 7843023
                                pt = 3628905
                                ' The local triangulation holds the host triangle's three corners
                                ' as points 1 to 3, then the boundary points in kvp.Value order
                                ' from 4 onwards; initDim leaves room for 10 more.
                                newSurface.initialise(pc, pn, pt)
                                sPoint = kvp.Value(0)
                                originalTriangle = bdy.bdycoords(sPoint).triangleNumber
                                cn = 0
                                ' ptarray is read 1-based. Its pointNum values are the surface
                                ' numbers that local points 1 to 3 are mapped back to below.
                                surface.returnPoints(originalTriangle, ptarray)
                                newSurface.initDim(3 + kvp.Value.Count + 10)
                                For jj = 1 To 3
                                    cn = cn + 1
                                    newSurface.addOnePoint(cn, ptarray(jj).x,
                                                               ptarray(jj).y,
                                                               ptarray(jj).z, "A")
                                Next jj
                                'find slope and intercept for original triangle
                                surface.computeABCDForPlane(originalTriangle, ab, bxadj, xipt, yipt)

                                For Each kkpt In kvp.Value

                                    cn = cn + 1
                                    newZ = surface.computeZfromABCD(bdy.bdycoords(kkpt).x, bdy.bdycoords(kkpt).y, ab, bxadj, xipt, yipt)
                                    newSurface.addOnePoint(cn, bdy.bdycoords(kkpt).x,
                                                                       bdy.bdycoords(kkpt).y,
                                                                       newZ, "A")
                                Next
                                newSurface.makeTri(False)


                                ' mapped carries the target surface and host triangle; fillBdy
                                ' copies the local mesh into it.
                                mapped = New clsBdyMesh1
                                mapped.updateSUrface = surface
                                mapped.originalTriangle = originalTriangle
                                newSurface.fillBdy(mapped)

                                ' The first local triangle reuses the host triangle's number, and
                                ' the three local corners map to the host's own surface points.
                                mapped.triang(0).triNumBM = originalTriangle
                                mapped.ptMap(1).ptBM = ptarray(1).pointNum
                                mapped.ptMap(2).ptBM = ptarray(2).pointNum
                                mapped.ptMap(3).ptBM = ptarray(3).pointNum
                                cn = 3
                                ' cn restarts at 3 so it again matches the local numbering used
                                ' when the points were added. Only points the local mesh used are
                                ' appended to the surface, after its current last point. For
                                ' example, with 500 points and two used boundary points, these
                                ' become 501 and 502.
                                For Each kkpt In kvp.Value
                                    cn = cn + 1
                                    If mapped.ptMap(cn).used Then
                                        nn = surface.returnPointCount() + 1
                                        newZ = surface.computeZfromABCD(bdy.bdycoords(kkpt).x, bdy.bdycoords(kkpt).y, ab, bxadj, xipt, yipt)
                                        surface.addOnePoint(nn, bdy.bdycoords(kkpt).x,
                                                            bdy.bdycoords(kkpt).y,
                                                            newZ, "A")
                                        mapped.ptMap(cn).ptBM = nn
                                    End If

                                Next

                                ' These run only after every used local point has its surface
                                ' number in ptBM. They then write the local triangles into surface
                                ' in place of the host triangle.
                                mapped.fillInOrigEdgeList()
                                mapped.assignBMPtNum()
                                mapped.assignNewTriNum()
                                mapped.completeEdgeList()
                                mapped.updateTriangles()

                            End If

                        Next
                        ' onSide vertices are inserted after all interior ones. Vertices that were
                        ' snapped to existing points are excluded because their flag became
                        ' vertex.
                        For i = 1 To UBound(bdy.bdycoords) - 1
                            If bdy.bdycoords(i).BDYFlag = modEnums.bdyPtTriangleEnum.onSide Then
                                x8 = bdy.bdycoords(i).x
                                y8 = bdy.bdycoords(i).y
                                surface.insertPointSplitTriangles(x8, y8, newZ, True, sidePointNum, False, fuzz)
                            End If
                        Next i
                    End If
                End If
            Next p
        Catch ex As Exception
            Call modStandardRoutines.debugPrintException(ex)
        End Try

        ' Second phase: gives every Exact boundary segment a surface vertex wherever it crosses a
        ' triangle edge, so the boundary can later run along triangle edges.
        Try
            Dim intersectionsList As List(Of clsTriLineInter1)
            Dim interP As clsTriLineInter1
            Dim bdyLen As Double
            For p = 0 To dtmlab.INPUTbdyPoly.bdyList.Count - 1

                If dtmlab.INPUTbdyPoly.returnBdy(p, bdy) Then

                    If bdy.bdySetting = "Exact" Then
                        For i = 1 To UBound(bdy.bdycoords) - 1
                            x = bdy.bdycoords(i).x
                            y = bdy.bdycoords(i).y
                            potriNumFalse = 0
                            intersectionsList = New List(Of clsTriLineInter1)
                            ' ProfileSection walks the segment from vertex i to i+1 across the
                            ' surface. It returns one piece per triangle crossed, with
                            ' interPoints(0) and (1) as the entry and exit points.
                            intersectionsList = surface.ProfileSection(x, y, bdy.bdycoords(i + 1).x, bdy.bdycoords(i + 1).y, "BDY")

                            If intersectionsList.Count > 0 Then
                                For Each interP In intersectionsList
                                    bdyLen = modPublics.myUtility.distance(interP.interPoints(0).x, interP.interPoints(0).y, interP.interPoints(1).x, interP.interPoints(1).y)
                                    ' Pieces of 0.0001 or less are skipped so that grazing a
                                    ' vertex adds nothing. The insert tolerance of 0.00001 is far
                                    ' below fuzz, so crossings close together each keep their own
                                    ' vertex.
                                    If bdyLen > 0.0001 Then
                                        x = interP.interPoints(0).x
                                        y = interP.interPoints(0).y
                                        surface.insertPointSplitTriangles(x, y, newZ, True, pointNum, True, 0.00001)
                                        x = interP.interPoints(1).x
                                        y = interP.interPoints(1).y
                                        surface.insertPointSplitTriangles(x, y, newZ, True, pointNum, True, 0.00001)
                                        ' Edges are rechecked after each pair of inserts, before
                                        ' the next piece is processed.
                                        surface.checkEdgesAfterPointInsert()
                                    End If
                                Next

                            End If
                        Next i
                    End If
                End If
            Next p
            Dim eParam(3) As Integer

            ' The start state follows the first boundary's type. Hide makes every triangle visible
            ' and later hides the inside; Outer, Show and any other type start with all triangles
            ' hidden and later show the inside.
            If Not volumesCalc Then
                Select Case dtmlab.INPUTbdyPoly.bdyList(0).bdyType
                    Case "Outer"
                        surface.setInitialTriangleVisibility(False)
                    Case "Hide"
                        surface.setInitialTriangleVisibility(True)
                    Case "Show"
                        surface.setInitialTriangleVisibility(False)
                    Case Else
                        surface.setInitialTriangleVisibility(False)
                End Select
            End If


            For p = 0 To dtmlab.INPUTbdyPoly.bdyList.Count - 1
                If dtmlab.INPUTbdyPoly.returnBdy(p, bdy) Then
                    'build boundary poly
                    trianglesInBoundary = New List(Of Integer)
                    stack = New Stack(Of Integer)
                    surface.clearfinished()

                    bdyPoly = New clsPoly
                    ' bdyPoly is built from the same vertex range and closed. It is used only for
                    ' inside tests on triangle points.
                    For i = 1 To UBound(bdy.bdycoords) - 1
                        bdyPoly.AddPoints(bdy.bdycoords(i).x, bdy.bdycoords(i).y, 0, "")
                    Next
                    bdyPoly.forceClose()




                    If bdy.bdySetting = "Exact" Then

                        Dim pointlist As Dictionary(Of Integer, Integer)
                        Dim validFixpoint As Boolean
                        ' Each pass that has to insert a crossing point returns False. Its
                        ' finished marks are cleared and the pass is repeated until one pass
                        ' inserts nothing; that pass's pointlist then holds the surface point
                        ' number of every crossing.
                        Do While True
                            trianglesInBoundary = New List(Of Integer)
                            boundaryTriangles = New List(Of Integer)

                            validFixpoint = returnBoundaryPoints(surface, bdy, trianglesInBoundary, boundaryTriangles, pointlist)
                            If validFixpoint Then Exit Do
                            surface.clearfinished()
                        Loop

                        boundaryTriangles = New List(Of Integer)

                        Dim areaDifference As Double
                        If testing Then
                            ' Testing only: compares the area of triangles found inside bdyPoly
                            ' with the polygon's own area to show a mismatch above 0.01.
                            surface.returnTrianglesInPoly(bdyPoly, boundaryTriangles, areaOfTrianglesForCheck)
                            areaOfTrianglesForCheck = Abs(areaOfTrianglesForCheck)
                            areaOfBdyPolyForCheck = Abs(bdyPoly.area)
                            If Abs(areaOfBdyPolyForCheck - areaOfTrianglesForCheck) > 0.01 Then
                                areaDifference = Abs(areaOfBdyPolyForCheck - areaOfTrianglesForCheck)
                            End If
                        End If



                        Dim drawtriangles As Boolean
                        drawtriangles = False
                        If testing Then
                            i = MsgBox("Show triangles from exhaustive check", MsgBoxStyle.YesNo, "Civil Site Design")
                            If i = 6 Then
                                drawtriangles = True
                            End If
                            If drawtriangles Then
                                For Each kvp In boundaryTriangles
                                    surface.drawSolidTriangle(kvp)
                                Next
                                clsACW.SetUpdateFlag()
                                clsACW.updateDrawing()
                                Exit Sub
                            End If

                        End If
                        stack = New Stack(Of Integer)
                        trianglesInBoundary = New List(Of Integer)
                        Dim bdytrianglelist As New Dictionary(Of Integer, Integer)
                        ' Seeds the fill. Every triangle around a boundary point is marked
                        ' finished, and only those whose interior point lies in bdyPoly are
                        ' pushed. bdytrianglelist stops a triangle shared by two boundary points
                        ' from being tested twice.
                        For Each kvp In pointlist

                            Dim vtst As List(Of Integer) = surface.listTrianglesForAPoint(kvp.Value, True)
                            For Each vv In vtst
                                surface.finished(vv) = True

                                If Not bdytrianglelist.ContainsKey(vv) Then
                                    bdytrianglelist.Add(vv, vv)
                                    surface.computePointInTriangle(vv, x, y)
                                    If bdyPoly.InPoly(x, y) Then
                                        stack.Push(vv)
                                    End If
                                End If
                            Next
                        Next
                        'now walk triangles
                        Do While stack.Count <> 0
                            tnum = stack.Pop
                            trianglesInBoundary.Add(tnum)
                            ' eParam(1..3) are the neighbours, with 0 meaning none across that
                            ' side. The triangles on both sides of a boundary edge contain that
                            ' edge's end points, so they are already finished and the fill cannot
                            ' cross the boundary.
                            surface.returnAdjacent(tnum, eParam)
                            For j = 1 To 3
                                tnum = eParam(j)
                                If tnum <> 0 Then
                                    If surface.finished(tnum) = False Then
                                        stack.Push(tnum)
                                        surface.finished(tnum) = True
                                    End If
                                End If
                            Next
                        Loop
                        Dim drawpostboundary As Boolean, visval As Boolean
                        drawpostboundary = False
                        If testing Then
                            i = MsgBox("Show triangles after new boundary check", MsgBoxStyle.YesNo, "Civil Site Design")
                            If i = 6 Then
                                drawpostboundary = True
                            End If
                            If drawpostboundary Then
                                For Each kvp In trianglesInBoundary
                                    surface.drawSolidTriangle(kvp)
                                Next
                            End If
                            clsACW.SetUpdateFlag()
                            clsACW.updateDrawing()

                        End If
                        ' Hide hides what was collected; Outer, Show and any other type show it,
                        ' undoing the hidden start state set above.
                        Select Case bdy.bdyType
                            Case "Outer"
                                visval = True
                            Case "Hide"
                                visval = False
                            Case "Show"
                                visval = True
                            Case Else
                                visval = True
                        End Select
                        If Not volumesCalc Then
                            For Each kvp In trianglesInBoundary
                                surface.visible(kvp) = visval
                            Next
                        End If


                    Else

                        ' Non-exact boundaries get no new vertices. For each triangle the boundary
                        ' crosses, sideStatus records which of its sides (1 to 3) the boundary
                        ' passes through.
                        Dim sideStatus As New Dictionary(Of Integer, clsFuzzList)
                        Dim sdt1 As clsFuzzList


                        'put all  points into polygon
                        For i = 1 To UBound(bdy.bdycoords) - 1
                            x = bdy.bdycoords(i).x
                            y = bdy.bdycoords(i).y
                            intersectionsList = New List(Of clsTriLineInter1)
                            intersectionsList = surface.ProfileSection(x, y, bdy.bdycoords(i + 1).x, bdy.bdycoords(i + 1).y, "BDY")

                            If intersectionsList.Count > 0 Then
                                For Each interP In intersectionsList
                                    If interP.interPoints.Count >= 2 Then
                                        'have two intersctions
                                        For k1 = 0 To 1
                                            ' Only real sides (above 0) on real triangles (above
                                            ' 0) are recorded.
                                            If interP.interPoints(k1).side > 0 And interP.interPoints(k1).triNum > 0 Then
                                                If sideStatus.ContainsKey(interP.interPoints(k1).triNum) Then
                                                    sdt1 = sideStatus(interP.interPoints(k1).triNum)
                                                Else
                                                    sdt1 = New clsFuzzList
                                                    sdt1.triNum = interP.interPoints(k1).triNum
                                                    sideStatus.Add(interP.interPoints(k1).triNum, sdt1)
                                                End If
                                                sdt1.sideList(interP.interPoints(k1).side) = 1
                                            End If
                                        Next
                                        ' The triangle at the second intersection point counts as
                                        ' a crossed triangle and is marked so the fill never
                                        ' re-enters it.
                                        t = interP.interPoints(1).triNum
                                        If t > 0 Then
                                            If surface.finished(t) = False Then
                                                trianglesInBoundary.Add(t)
                                                surface.finished(t) = True
                                            End If
                                        End If
                                    End If
                                Next

                            End If
                        Next
                        Dim aout As Double, bout As Double
                        ' For each side the boundary does not cross, a point on that side is
                        ' tested. If the point is outside bdy.poly, the neighbour across that side
                        ' lies outside, so it is marked finished to act as a barrier for the fill.
                        For Each kvp In sideStatus
                            For k1 = 1 To 3
                                If kvp.Value.sideList(k1) = 0 Then
                                    surface.pointOnSide(kvp.Value.triNum, k1, aout, bout)
                                    If bdy.poly.InPoly(aout, bout) = False Then
                                        t9 = surface.returnAdjacent(kvp.Value.triNum, k1)
                                        If t9 > 0 Then surface.finished(t9) = True
                                    End If
                                End If
                            Next
                        Next
                        Dim draw As Boolean
                        Dim visval As Boolean
                        ' Drawing switch for inspecting the fill; with the second assignment it
                        ' stays off.
                        draw = True
                        draw = False
                        ' Seeds the stack with the unfinished neighbours of the crossed triangles,
                        ' marking each one when it is pushed so it is pushed only once.
                        For Each kvp In trianglesInBoundary

                            If draw Then
                                surface.drawSolidTriangle(kvp)
                            End If
                            For j = 1 To 3
                                t9 = surface.returnAdjacent(kvp, j)
                                If surface.finished(t9) = False Then
                                    surface.finished(t9) = True
                                    stack.Push(t9)
                                    If draw Then
                                        surface.drawSolidTriangle(nup1)
                                    End If
                                End If
                            Next
                        Next
                        ' Hide jumps past the reset and keeps the crossed triangles in the list,
                        ' so they are hidden as well. Every other type starts the list empty, and
                        ' only the filled triangles are shown.
                        Select Case bdy.bdyType
                            Case "Outer"
                                trianglesInBoundary = New List(Of Integer)
                            Case "Hide"
                                GoTo x3
                            Case "Show"
                                trianglesInBoundary = New List(Of Integer)
                            Case Else
                                trianglesInBoundary = New List(Of Integer)
                        End Select
x3:
                        ' Same flood fill as the Exact branch, bounded by the crossed triangles
                        ' and the outside barriers marked above.
                        Do While stack.Count <> 0
                            tnum = stack.Pop
                            trianglesInBoundary.Add(tnum)



                            If draw Then
                                surface.drawSolidTriangle(tnum)
                            End If
                            If testing Then
                                If Not boundaryTriangles.Contains(tnum) Then
                                End If
                            End If
                            surface.returnAdjacent(tnum, eParam)
                            For j = 1 To 3
                                tnum = eParam(j)
                                If tnum <> 0 Then
                                    If surface.finished(tnum) = False Then
                                        stack.Push(tnum)
                                        If testing Then
                                            If Not boundaryTriangles.Contains(tnum) Then
                                            End If
                                        End If
                                        surface.finished(tnum) = True
                                    End If
                                End If
                            Next

                        Loop
                        Select Case bdy.bdyType
                            Case "Outer"
                                visval = True
                            Case "Hide"
                                visval = False
                            Case "Show"
                                visval = True
                            Case Else
                                visval = True
                        End Select
                        If Not volumesCalc Then
                            For Each kvp In trianglesInBoundary
                                surface.visible(kvp) = visval
                            Next
                        End If

                        ' Refreshes the drawing after each non-exact boundary so the visibility
                        ' change is displayed.
                        clsACW.SetUpdateFlag()
                        clsACW.updateDrawing()

                    End If 'bdy.exact

                End If


            Next
            ' Final edge check once all boundaries have been processed.
            surface.checkEdgesAfterPointInsert()

        Catch ex As Exception
            Call modStandardRoutines.debugPrintException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Walks every segment of an Exact boundary and makes sure each crossing endpoint coincides
    ''' with a surface point, inserting any that do not. It returns True only if this call inserted
    ''' nothing. Along the way it marks and collects the triangle just inside the middle of each
    ''' crossing piece.
    ''' </summary>
    Public Function returnBoundaryPoints(ByVal surface As clsDelaunay, ByVal bdy As clsDTMBDYPoly0, ByRef trianglesInBoundary As List(Of Integer), _
                                         testTrianglesInBdy As List(Of Integer), ByRef pointlist As Dictionary(Of Integer, Integer)) As Boolean
        Dim x As Double
        Dim y As Double
        Dim p As Integer
        Dim intersectionsList As List(Of clsTriLineInter1)
        Dim interP As clsTriLineInter1
        Dim d1 As Double
        Dim d2 As Double
        Dim px As Double, py As Double, pointNum As Integer
        Dim bearing As Double
        Dim offX As Double, offY As Double
        Dim dp1 As Integer, dp2 As Integer
        Dim t As Integer
        Dim newZ As Double
        Dim insertpointReturn As modEnums.InsertPointInTrainglesExistCOndition
        Dim allValidFixpoint As Boolean
        Dim maxGap As Double
        allValidFixpoint = True
        maxGap = 0
        ' pointlist is rebuilt on every call, so the caller keeps only the list from the final,
        ' insertion-free pass.
        pointlist = New Dictionary(Of Integer, Integer)
        For p = 1 To UBound(bdy.bdycoords) - 1
            x = bdy.bdycoords(p).x
            y = bdy.bdycoords(p).y
            intersectionsList = New List(Of clsTriLineInter1)
            intersectionsList = surface.ProfileSection(x, y, bdy.bdycoords(p + 1).x, bdy.bdycoords(p + 1).y, "BDY")
            If intersectionsList.Count > 0 Then
                For Each interP In intersectionsList
                    If interP.interPoints.Count >= 2 Then
                        'have two intersctions  
                        d1 = modPublics.myUtility.distance(interP.interPoints(0).x, interP.interPoints(0).y, interP.interPoints(1).x, interP.interPoints(1).y)
                        ' d1 is first the piece length, and only pieces longer than 0.001 are
                        ' handled. findNearestPoint then reuses d1 and d2 as the distances from
                        ' each endpoint to its nearest surface point.
                        If d1 > 0.001 Then
                            dp1 = surface.findNearestPoint(interP.interPoints(0).x, interP.interPoints(0).y, d1)
                            dp2 = surface.findNearestPoint(interP.interPoints(1).x, interP.interPoints(1).y, d2)
                            maxGap = Max(maxGap, d1)
                            maxGap = Max(maxGap, d2)
                            ' An endpoint more than 0.001 from any surface point is inserted with
                            ' a near-zero tolerance, and its nearest point is looked up again. The
                            ' call is then marked as not stable.
                            If d1 > 0.001 Then
                                'add interp0

                                insertpointReturn = surface.insertPointSplitTriangles(interP.interPoints(0).x, interP.interPoints(0).y, newZ, True, pointNum, False, 5.0E-13)
                                dp1 = surface.findNearestPoint(interP.interPoints(0).x, interP.interPoints(0).y, d1)
                                allValidFixpoint = False
                            End If
                            If d2 > 0.001 Then
                                'add interp1
                                insertpointReturn = surface.insertPointSplitTriangles(interP.interPoints(1).x, interP.interPoints(1).y, newZ, True, pointNum, False, 5.0E-13)
                                dp2 = surface.findNearestPoint(interP.interPoints(1).x, interP.interPoints(1).y, d2)
                                allValidFixpoint = False
                            End If
                            ' Once any insertion has happened, no further points are added for the
                            ' rest of the call; the caller discards this pointlist and runs
                            ' another pass.
                            If allValidFixpoint Then
                                If Not pointlist.ContainsKey(dp1) Then
                                    pointlist.Add(dp1, dp1)

                                End If
                                If Not pointlist.ContainsKey(dp2) Then
                                    pointlist.Add(dp2, dp2)

                                End If
                            End If

                            ' The piece midpoint is moved 0.0005 at right angles to the piece. For
                            ' example, the midpoint of (10,0)-(12,0) is (11,0), and the offset
                            ' point lies 0.0005 away on one side of the segment.
                            px = (interP.interPoints(0).x +
                                            interP.interPoints(1).x) / 2
                            py = (interP.interPoints(0).y +
                                interP.interPoints(1).y) / 2
                            bearing = modPublics.myUtility.calcbearing(interP.interPoints(0).x, interP.interPoints(0).y, interP.interPoints(1).x, interP.interPoints(1).y)
                            ' Which of the two perpendicular directions is used depends on the
                            ' sign of bdy.area, so the offset point falls on the same side of
                            ' every segment.
                            If bdy.area < 0 Then

                                modPublics.myUtility.sPBBandD(px, py,
                                                               bearing - Math.PI / 2, 0.0005,
                                                               offX, offY)
                            Else
                                modPublics.myUtility.sPBBandD(px, py,
                                                              bearing + Math.PI / 2, 0.0005,
                                                              offX, offY)
                            End If
                            ' The triangle holding the offset point is collected and marked
                            ' finished once. These marks survive into the caller's fill when the
                            ' pass is the final one.
                            t = surface.findStartingTriangle(offX, offY)
                            If t > 0 Then
                                If Not surface.finished(t) Then
                                    trianglesInBoundary.Add(t)
                                    surface.finished(t) = True
                                    If Not testTrianglesInBdy.Contains(t) Then
                                    End If

                                End If
                            End If

                        End If
                    End If
                Next

            End If
        Next p
        ' True only when every crossing already lay on a surface vertex.
        returnBoundaryPoints = allValidFixpoint
    End Function
    ''' <summary>
    ''' Finds the surface by name, where an index of 0 means not found and nothing is drawn. It then
    ''' sets up contour layers from the surface's labelling, readies the surface with setupsurface,
    ''' and passes the drawing to the surface object.
    ''' </summary>
    Public Sub drawSpecContourLabels(ByVal surfaceName As String, ByVal guidName As String)


        Dim idx As Integer
        Dim ks As String, st As String
        Dim frequencylist As String
        Dim smooth As String
        Dim intervallist As String

        idx = findSurface(surfaceName)
        If idx = 0 Then Exit Sub
        Call setUpLayersForContours(surfaceName, SurfaceList(idx).dtmLabels, ks, st, frequencylist, smooth, intervallist)

        'should set up layers for contours
        Call setupsurface(idx)
        SurfaceList(idx).surface.drawSpecContourLabels(surfaceName, SurfaceList(idx).dtmLabels, guidName)

    End Sub



#End Region
End Class

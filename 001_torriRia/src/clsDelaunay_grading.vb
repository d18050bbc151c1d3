' Declares the private record types used by the Delaunay triangulation and adds methods that read
' its shared arrays (vertex table v, side table E, deletedINT, NumTri, and the point arrays x, y,
' z, code). Those methods draw the triangles into the active drawing, trace outer boundaries,
' write text dumps, and look up feature codes. The boundary methods share one sequence: each
' triangle goes through addTriangle, then removeCommonSidesCall1, then joinUpCall2 returns
' polygons of point indices. Code lookup runs from findCodeFromTriangle through returnPointCode to
' returnSideCode, which calls removePlotFlagFromCode and stripCodeX. Breakline output treats each
' lastPtInBreakline entry as the last point of a run that starts right after the previous run.
Option Compare Text

Imports Teigha.Colors
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Bricscad.ApplicationServices
Imports System.Math
Imports System.Text


Partial Public Class clsDelaunay


    ''' <summary>
    ''' Holds one segment as two point indices plus a line-or-arc flag, and round-trips through a
    ''' pipe-separated string; for example p1=4, p2=9 as a line gives "4|9|T".
    ''' </summary>
    Private Class polyLineSegmentTYPE
        Public p1, p2 As Integer
        Public isALine As Boolean 'true for a lne, false for an arc

        Public Function makeString() As String
            Dim s As String

            If isALine Then
                s = p1.ToString & "|" & p2.ToString & "|T"
            Else
                s = p1.ToString & "|" & p2.ToString & "|F"
            End If

            makeString = s

        End Function

        ''' <summary>
        ''' Expects at least three fields. Val turns a non-numeric index into 0. Under Option
        ''' Compare Text a lower-case "t" also counts as a line, and any other third field counts as
        ''' an arc.
        ''' </summary>
        Public Sub breakString(ByVal data As String)
            Dim v() As String = Split(data, "|")
            p1 = CInt(Val(v(0)))
            p2 = CInt(Val(v(1)))
            If v(2) = "T" Then
                isALine = True
            Else
                isALine = False
            End If


        End Sub
    End Class

    Private Enum DataT As Integer
        stringt = -2
        IntegerT = -1
    End Enum

    <Serializable()> Private Structure LineType
        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim used As Boolean
    End Structure

    <Serializable()> Private Structure MaxMin
        Dim YMin As Double
        Dim YMax As Double
    End Structure

    Private Structure PointTYPE
        Dim x As Double
        Dim y As Double
    End Structure

    Private Structure Vector
        Dim x As Double
        Dim y As Double
    End Structure

    <Serializable()> Private Structure breakLineTYPE
        Dim p1 As Integer
        Dim p2 As Integer
        Dim numLines As Integer
        Dim LineList() As breakListTYPE
        Dim ignoreOnLine As Boolean
    End Structure

    <Serializable()> Private Structure breakListTYPE
        Dim point1 As Integer
        Dim point2 As Integer
        Dim tri1 As Integer
        Dim deleted As Boolean
    End Structure

    Private Structure codeToLayerTYPE
        Dim code1 As String
        Dim code2 As String
        Dim code3 As String
    End Structure

    <Serializable()> Private Structure joinUpType
        Dim join_Renamed() As LineType
    End Structure

    Private Structure mintri
        Dim triangle As Integer
        Dim side As Integer
        Dim v1 As Integer
        Dim v2 As Integer
        Dim distance As Double
        Dim nextPoint As Integer
    End Structure

    Private Structure newTriangleBdy0
        Dim triNum As Integer
        Dim p1 As Integer
        Dim p2 As Integer
        Dim p3 As Integer
        Dim e1 As Integer
        Dim e2 As Integer
        Dim e3 As Integer
        Dim visible As Boolean
        Dim deleteFlag As Integer
    End Structure

    <Serializable()> Private Structure quadTYPE
        Dim point As Integer
        Dim adjacentTriangle As Integer
    End Structure

    <Serializable()> Private Structure sectionDelaunay
        Dim x As Double
        Dim y As Double
        Dim z As Double
        Dim code As String
        Dim deleted As Boolean
    End Structure

    <Serializable()> Private Structure triDataTYPE
        Dim minLevel As Double
        Dim maxLevel As Double
    End Structure

#Region "grading boundary logic"


    Private Structure stringType
        Dim s As String
    End Structure


#End Region

    ''' <summary>
    ''' The layer is registered through a one-line object collection so that checkLayers can prepare
    ''' it and record the changes it makes in changedLayers. Those changes are undone at the end by
    ''' lockedStatusRestore. The document is locked because the database is written from outside a
    ''' command.
    ''' </summary>
    Public Sub drawAllTriangles(ByVal surfacename As String, ByVal labelsets As clsDTMLabelling)
        Dim doc As Document
        Dim triFace As Face
        Dim pts() As clsTrianglePoint = Nothing
        Dim layerName As String = modStandardRoutines.DTMLayerNameMaker(surfacename, labelsets.txtMeshLayerPrefix6, labelsets.txtMeshLayerSuffix, labelsets.chkAddNameMesh)
        Dim changedLayers As New Dictionary(Of String, clsCHangedLayerSTate)
        Dim objectCollection As New clsMyObjectCollection
        objectCollection.updateLines = True
        Dim layerLine As New clsAutocadLine
        layerLine.lineLayer = layerName
        objectCollection.lines.Add(layerLine)
        objectCollection.checkLayers(changedLayers)
        Dim activeDoc As Document
        Dim docLock As DocumentLock = Nothing
        Try
            activeDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            docLock = activeDoc.LockDocument()
            Try
                doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                Using tr As Transaction = doc.TransactionManager.StartTransaction()
                    Dim bt As BlockTable = CType(tr.GetObject(doc.Database.BlockTableId, OpenMode.ForWrite), BlockTable)
                    Dim btr As BlockTableRecord = CType(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)
                    ' Triangles are numbered from 1. Only triangles with deletedINT of 0 that
                    ' triangleIsVisible accepts are drawn, and returnPoints fills pts with their
                    ' vertices at indices 1 to 3.
                    For s As Integer = 1 To NumTri
                        If deletedINT(s) = 0 Then
                            If triangleIsVisible(s) Then
                                returnPoints(s, pts)
                                Dim pt1 As New Point3d(pts(1).x, pts(1).y, pts(1).z)
                                Dim pt2 As New Point3d(pts(2).x, pts(2).y, pts(2).z)
                                Dim pt3 As New Point3d(pts(3).x, pts(3).y, pts(3).z)
                                ' All four edge-visibility flags are true, so every edge of the
                                ' face shows.
                                triFace = New Face(pt1, pt2, pt3, True, True, True, True)
                                ' Each face is tagged with an extended-data application name
                                ' (group 1001) and a string (group 1000), so it can be picked out
                                ' later by that tag.
                                triFace.XData = New ResultBuffer(New TypedValue(1001, "_X_X"), New TypedValue(1000, "_XTRI"))
                                btr.AppendEntity(triFace)
                                tr.AddNewlyCreatedDBObject(triFace, True)
                                triFace.Layer = layerName
                            End If
                        End If
                    Next
                    ' Without Commit the appended faces are discarded when the Using block ends.
                    tr.Commit()
                End Using
            Catch ex As Exception
            End Try
        Catch ex As Exception
            modStandardRoutines.debugPrintException(ex)
        Finally
            docLock.Dispose()
        End Try
        ' Runs after the document lock is released and puts back the layer states that checkLayers
        ' recorded.
        clsACW.lockedStatusRestore(changedLayers)
    End Sub

    ''' <summary>
    ''' Builds the outline polygons of the triangulation. With SaveAll it draws every polygon on
    ''' layer DTMBoundary and returns Nothing. Otherwise it draws only the largest polygon on layer
    ''' TempBDY, offsets it by 0.01 and returns the handle of the offset polyline.
    ''' </summary>
    Public Function makeOuterBoundary(Optional ByVal SaveAll As Boolean = False) As String
        Dim outerHandle As String = Nothing
        Dim triPoly As New clsPolygonFromTriangles2
        Dim savePoly As clsSaveDrawingPolyLine
        Dim colour As modStructFromRoads.myColourRec
        Dim triList As New List(Of Integer)
        returnTriangleList(triList)
        Dim polygons As List(Of clsPolygonFromTriangles3)
        Dim maxArea, signedArea As Double
        Dim largest As clsPolygonFromTriangles3
        Dim poly2D, offsetPoly As BricscadDb.AcadLWPolyline
        Dim offsetResult As Object = Nothing

        For Each tri As Integer In triList
            triPoly.addTriangle(Me, tri)
        Next
        triPoly.removeCommonSidesCall1()
        polygons = triPoly.joinUpCall2()
        ' A very negative start value makes the first polygon examined become the largest.
        maxArea = -1.0E+30
        largest = Nothing

        For Each pg As clsPolygonFromTriangles3 In polygons
            Dim bdy As New clsPoly
            For Each pt As Integer In pg.polygon
                bdy.AddPoints(x(pt), y(pt), 0, "")
            Next
            ' The sign of the area depends on the winding direction. The absolute value is used to
            ' rank polygons, and the signed value of the winner is kept to choose the offset
            ' direction.
            pg.area = Abs(bdy.area())
            If pg.area > maxArea Then
                maxArea = pg.area
                largest = pg
                signedArea = bdy.area()
            End If
            If SaveAll Then
                savePoly = New clsSaveDrawingPolyLine
                savePoly.polyType = "2D"
                modStandardRoutines.makeYellow(colour)
                savePoly.passInParameters("Continuous", "DTMBoundary", colour, "A", "A", "A", "A", False)
                For Each pt As Integer In pg.polygon
                    savePoly.addXYZPoint(x(pt), y(pt), 0)
                Next
                savePoly.savePolyLine(True)
            End If
        Next

        If SaveAll Then
        Else
            savePoly = New clsSaveDrawingPolyLine
            savePoly.polyType = "2D"
            modStandardRoutines.makeYellow(colour)
            savePoly.passInParameters("Continuous", "TempBDY", colour, "A", "A", "A", "A", False)
            For Each pt As Integer In largest.polygon
                savePoly.addXYZPoint(x(pt), y(pt), 0)
            Next
            savePoly.savePolyLine(True)
            poly2D = savePoly.return2DPoly()
            Try
                ' The sign of the offset distance follows the winding. That way the 0.01 shift
                ' lands on the same side of the outline whichever way it runs; for example, a
                ' signed area of 50 gives +0.01.
                If signedArea > 0 Then
                    offsetResult = poly2D.Offset(0.01)
                Else
                    offsetResult = poly2D.Offset(-0.01)
                End If
            Catch ex As Exception
                modStandardRoutines.debugPrintException(ex)
            End Try
            ' Offset returns an array of new entities, and the first one is taken as the offset
            ' polyline.
            offsetPoly = CType(offsetResult(0), BricscadDb.AcadLWPolyline)
            outerHandle = offsetPoly.Handle
        End If
        Return outerHandle
    End Function

    Public Sub lookattriangle(ByVal number As Integer)
        Dim vertex As Integer = v(1, number)
        vertex = v(2, number)
        vertex = v(3, number)
    End Sub

    ''' <summary>
    ''' Writes one line per drawn triangle to "&lt;name&gt;.Tri.txt" in the temp directory. Each
    ''' vertex contributes its makestring text followed by ",code,". The trailing ",0,0,0,0"
    ''' therefore produces a double comma before the zeros.
    ''' </summary>
    Public Sub writetriangles(ByVal name As String)
        Dim outLines As New List(Of String)
        Dim pts() As clsTrianglePoint = Nothing
        Dim s, fileName As String
        For i As Integer = 1 To NumTri
            If deletedINT(i) = 0 Then
                If triangleIsVisible(i) Then
                    returnPoints(i, pts)
                    s = ""
                    For j As Integer = 1 To 3
                        s &= pts(j).makestring()
                        s = s & "," & code(pts(j).pointNum) & ","
                    Next
                    s &= ",0,0,0,0"
                    outLines.Add(s)
                End If
            End If
        Next
        fileName = modStandardRoutines.pbFixed(modPublics.zdat.filePaths.tempDirectory) & name & ".Tri.txt"
        System.IO.File.WriteAllLines(fileName, outLines.ToArray())
    End Sub

    ''' <summary>
    ''' Dumps every triangle, deleted ones included. Each line holds the triangle number, its three
    ''' v entries, its three E entries and its deletedINT flag, written to
    ''' "&lt;name&gt;.TriAll.txt".
    ''' </summary>
    Public Sub writeAlltriangles(ByVal name As String)
        Dim outLines As New List(Of String)
        Dim s, fileName As String
        For t As Integer = 1 To NumTri
            s = t.ToString() & "    " & v(1, t) & " " & v(2, t) & " " & v(3, t) & " " & E(1, t) & " " & E(2, t) & " " & E(3, t) & "  " & deletedINT(t)
            outLines.Add(s)
        Next
        fileName = modStandardRoutines.pbFixed(modPublics.zdat.filePaths.tempDirectory) & name & ".TriAll.txt"
        System.IO.File.WriteAllLines(fileName, outLines.ToArray())
    End Sub

    ''' <summary>
    ''' Draws a line between the two points, then zooms to their bounding box. The z element of both
    ''' corners is left at 0.
    ''' </summary>
    Public Sub zoompts(ByVal p1 As Integer, ByVal p2 As Integer)
        Dim minPt(2) As Double
        Dim maxPt(2) As Double
        minPt(0) = Min(x(p1), x(p2))
        minPt(1) = Min(y(p1), y(p2))
        maxPt(0) = Max(x(p1), x(p2))
        maxPt(1) = Max(y(p1), y(p2))
        modStandardRoutines.drawAline(x(p1), y(p1), x(p2), y(p2), 1, "0")
        clsACW.ZoomWindow(minPt, maxPt)
    End Sub

    ''' <summary>
    ''' The start values of ±1e30 make the first vertex set the bounding box, which the other two
    ''' vertices then widen.
    ''' </summary>
    Public Sub zoomTriangle(ByVal t1 As Integer)
        Dim pts() As clsTrianglePoint = Nothing
        returnPoints(t1, pts)
        Dim minPt(2) As Double
        Dim maxPt(2) As Double
        minPt(0) = 1.0E+30
        minPt(1) = 1.0E+30
        maxPt(0) = -1.0E+30
        maxPt(1) = -1.0E+30
        For i As Integer = 1 To 3
            minPt(0) = Min(minPt(0), pts(i).x)
            minPt(1) = Min(minPt(1), pts(i).y)
            maxPt(0) = Max(maxPt(0), pts(i).x)
            maxPt(1) = Max(maxPt(1), pts(i).y)
        Next
        clsACW.ZoomWindow(minPt, maxPt)
    End Sub

    ''' <summary>
    ''' Splits the points into one feature line per breakline run. Points are numbered from 1, so
    ''' lastPtInBreakline entries of 3 and 7 give runs 1–3 and 4–7.
    ''' </summary>
    Public Function returnBELVETECFeatureLines() As List(Of BELVETECGeom.featureLine)
        Dim result As New List(Of BELVETECGeom.featureLine)
        Dim startPt As Integer = 1
        Dim endPt As Integer
        Dim lineCode As String
        For Each lastPt As Integer In lastPtInBreakline
            endPt = lastPt
            lineCode = ""
            Dim fl As New BELVETECGeom.featureLine("")
            For p As Integer = startPt To endPt
                fl.pointList.Add(New BELVETECGeom.point(x(p), y(p), z(p), code(p)))
            Next
            startPt = endPt + 1
            result.Add(fl)
        Next
        Return result
    End Function

    ''' <summary>
    ''' Appends to the caller's list rather than replacing it. Each run starts with a line of "S"
    ''' followed by x, y, z and the code, and later points give coordinates only.
    ''' </summary>
    Public Sub writeFLTFile(ByVal surfacename As String, ByRef outputfilename As String, ByVal excludeBats As Boolean, ByVal output As List(Of String))
        Dim sb As StringBuilder
        Dim fmt As String = "##########0.000"
        Dim firstPt As Boolean = True
        Dim startPt As Integer = 1
        Dim endPt As Integer
        Dim lineCode As String
        For Each lastPt As Integer In lastPtInBreakline
            endPt = lastPt
            ' firstPt and lineCode reset for each run, so a run's code always comes from its own
            ' first point.
            firstPt = True
            lineCode = ""
            For p As Integer = startPt To endPt
                If firstPt Then
                    sb = New StringBuilder(40)
                    sb.Append("S")
                    sb.Append(x(p).ToString())
                    sb.Append("  ")
                    sb.Append(y(p).ToString())
                    sb.Append("  ")
                    sb.Append(z(p).ToString())
                    sb.Append("  ")
                    sb.Append(code(p))
                    lineCode = code(p)
                    firstPt = False
                Else
                    sb = New StringBuilder(40)
                    sb.Append(x(p).ToString())
                    sb.Append("  ")
                    sb.Append(y(p).ToString())
                    sb.Append("  ")
                    sb.Append(z(p).ToString())
                End If
                ' With excludeBats, every line of a run whose first code is LBAT or RBAT is
                ' dropped. Option Compare Text makes this test ignore case.
                If excludeBats Then
                    If lineCode = "LBAT" Or lineCode = "RBAT" Then
                    Else
                        output.Add(sb.ToString())
                    End If
                Else
                    output.Add(sb.ToString())
                End If
            Next
            startPt = endPt + 1
        Next
    End Sub

    ''' <summary>
    ''' Builds one entry per point index from 0 to nPoints. Each polyBreak segment is added to both
    ''' of its ends, after any point with a non-zero duplicates entry is redirected to that entry.
    ''' For example, segment 5–8 with duplicates(8)=2 makes 5 list 2 and 2 list 5.
    ''' </summary>
    Public Sub createBreakLineListForXsects()
        ReDim breakLineForXSect(nPoints)
        Dim pA, pB, i As Integer
        For i = 0 To nPoints
            breakLineForXSect(i) = New clsTriangleSidesFromPoint
            breakLineForXSect(i).pointNumber = i
        Next
        For i = 0 To polyBreak.Count - 1
            pA = polyBreak(i).p1
            pB = polyBreak(i).p2
            If duplicates(pA) <> 0 Then pA = duplicates(pA)
            If duplicates(pB) <> 0 Then pB = duplicates(pB)
            breakLineForXSect(pA).sideList.Add(pB)
            breakLineForXSect(pB).sideList.Add(pA)
        Next
    End Sub

    ''' <summary>
    ''' Returns "" when either end has no code. When the two codes match after removing the plot
    ''' flag, it returns ptno's full code. Otherwise it strips the L/R prefix and road number and
    ''' requires both the roads to be associated and the base codes to match; for example "LEOC*3"
    ''' and "REOC*4" both give "EOC" on roads 3 and 4.
    ''' </summary>
    Public Function returnSideCode(ByVal pt1 As Integer, ByVal pt2 As Integer, ByVal ptno As Integer) As String
        Dim code1, code2 As String
        Dim road1, road2 As Integer
        If Trim(code(pt1)) = "" Then
            Return ""
        ElseIf Trim(code(pt2)) = "" Then
            Return ""
        Else
            code1 = removePlotFlagFromCode(code(pt1))
            code2 = removePlotFlagFromCode(code(pt2))
            If code1 = code2 Then
                ' The full code of ptno is returned, plot flag included, even though the flag was
                ' ignored in the comparison.
                Return code(ptno)
            Else
                code1 = stripCodeX(code1, road1)
                code2 = stripCodeX(code2, road2)
                If modPublics.zdat.associatedRoads.roadIsAssociated(road1, road2) Then
                    If code1 = code2 Then Return code(ptno)
                End If
                Return ""
            End If
        End If
    End Function

    ''' <summary>
    ''' The road number comes from the text after the first "*", and Val reads only its leading
    ''' digits, so "12Y" gives 12. The part before the "*" loses one leading L or R, so "LEOC*12"
    ''' returns "EOC" with roadNo 12.
    ''' </summary>
    Public Function stripCodeX(ByVal code As String, ByRef roadNo As Integer) As String
        Dim parts() As String = Split(code, "*")
        roadNo = 0
        If Not (UBound(parts) < 1) Then roadNo = CInt(Val(parts(1)))
        code = parts(0)
        If Trim(code) <> "" Then
            If Mid(code, 1, 1) = "L" Then
                code = Mid(code, 2)
                Return code
            End If
            If Mid(code, 1, 1) = "R" Then
                code = Mid(code, 2)
                Return code
            End If
        End If
        Return code
    End Function

    ''' <summary>
    ''' Removes every Y from the field after the first "*", or every N if that field has no Y, and
    ''' drops any further fields. For example "EOC*2Y" becomes "EOC*2".
    ''' </summary>
    Public Function removePlotFlagFromCode(ByVal code As String) As String
        Dim parts() As String = Split(code, "*")
        If Not (UBound(parts) < 1) Then
            If InStr(parts(1), "Y") > 0 Then
                parts(1) = Replace(parts(1), "Y", "")
            Else
                parts(1) = Replace(parts(1), "N", "")
            End If
            Dim result As String = parts(0) & "*" & parts(1)
            Return result
        Else
            Return code
        End If
    End Function

    ''' <summary>
    ''' Walks sides 1–2, 2–3 and 3–1, considering only those that touch ptNo. The first non-empty
    ''' side code found is returned.
    ''' </summary>
    Public Function returnPointCode(ByVal triangle As Integer, ByVal ptNo As Integer) As String
        Dim pA, pB As Integer
        Dim sideCode As String
        For side As Integer = 1 To 3
            pA = v(side, triangle)
            If side = 3 Then
                pB = v(1, triangle)
            Else
                pB = v(side + 1, triangle)
            End If
            If ptNo = pA Or ptNo = pB Then
                sideCode = returnSideCode(pA, pB, ptNo)
                If sideCode <> "" Then Return sideCode
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' When the point matches a vertex within tolerance, it tries every triangle around that
    ''' vertex. If that yields nothing, it looks for a side lying within 0.001 of the point and uses
    ''' the side's nearer end.
    ''' </summary>
    Public Function findCodeFromTriangle(ByRef triNum As Integer, ByRef xv As Double, ByRef yv As Double, ByVal tolerance As Double) As String
        Dim vertex As Integer = PointIsAVertex(triNum, xv, yv, tolerance)
        Dim sideCode As String
        Dim dist, along, offset As Double
        Dim j, k As Integer
        Dim pts() As clsTrianglePoint = Nothing
        Dim triList As List(Of Integer)
        If vertex > 0 Then
            triList = listTrianglesForAPoint(triNum, vertex)
            For Each tri As Integer In triList
                sideCode = returnPointCode(tri, vertex)
                If sideCode <> "" Then Return sideCode
            Next
        End If
        returnPoints(triNum, pts)
        For side As Integer = 1 To 3
            j = side
            If side = 3 Then
                k = 1
            Else
                k = side + 1
            End If
            dist = 0
            ' qDistAlong fills dist with the side length, along with the distance along the side
            ' and offset with the perpendicular distance; the comparison below depends on all
            ' three.
            modStandardRoutines.qDistAlong(pts(j).x, pts(j).y, pts(k).x, pts(k).y, xv, yv, dist, along, offset)
            If Abs(offset) < 0.001 Then
                Dim nearPt As Integer
                ' On a side of length 10, along=3 picks the start vertex and along=6 picks the end
                ' vertex.
                If along < dist * 0.5 Then
                    nearPt = pts(j).pointNum
                Else
                    nearPt = pts(k).pointNum
                End If
                sideCode = returnSideCode(pts(j).pointNum, pts(k).pointNum, nearPt)
                ' Returns on the first side the point lies on, even when that side's code is
                ' empty, so later sides are not tried.
                Return sideCode
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Tests one interior point per triangle against the polygon and does not check the deletion
    ''' flag. The caller's list is appended to, and totalarea sums absolute triangle areas.
    ''' </summary>
    Public Sub returnTrianglesInPoly(ByVal bdypoly As clsPoly, ByVal testTrianglesInBdy As List(Of Integer), ByRef totalarea As Double)
        totalarea = 0
        Dim cx, cy As Double
        For t As Integer = 1 To NumTri
            computePointInTriangle(t, cx, cy)
            If bdypoly.InPoly(cx, cy) Then
                testTrianglesInBdy.Add(t)
                totalarea = totalarea + Abs(TriangleArea(t))
            End If
        Next
    End Sub

    ''' <summary>
    ''' deleted is set true when the located triangle is deleted or hidden. textangle is pi/2 −
    ''' direction + pi, so a direction of 0 gives 1.5·pi.
    ''' </summary>
    Public Function getslope(ByVal x As Double, ByVal y As Double, ByRef deleted As Boolean) As clsSurfaceSlope
        Dim tri As Integer = findStartingTriangle(x, y)
        Dim slope, direction As Double
        triangleDirectionAndSlope(tri, direction, slope)
        If deletedINT(tri) = 0 And triangleIsVisible(tri) Then
            deleted = False
        Else
            deleted = True
        End If
        Dim result As New clsSurfaceSlope
        result.textangle = gPI / 2 - direction + gPI
        result.slope = slope
        Return result
    End Function

    ''' <summary>
    ''' Gives vIndex's position, counting from 1, among the drawn triangles. For an undrawn vIndex
    ''' it gives the count of drawn triangles before it. For example, with triangle 2 deleted,
    ''' vIndex 3 gives 2 and vIndex 2 gives 1; a vIndex outside 1..NumTri gives 0.
    ''' </summary>
    Public Function returnDisplayTriangleIndex(ByVal vIndex As Integer) As Integer
        Dim t As Integer
        Dim count As Integer = 0
        Dim index As Integer
        For t = 1 To NumTri
            If deletedINT(t) = 0 And triangleIsVisible(t) Then count = count + 1
            If vIndex = t Then index = count
        Next
        Return index
    End Function

    ''' <summary>
    ''' Uses the same polygon construction as makeOuterBoundary. Each polygon is closed by repeating
    ''' its first point and emitted as segments shifted by the transforms. Heights are left raw when
    ''' Exaggeration is 1 and are otherwise scaled about the base, so z=105, base 100 and
    ''' Exaggeration 2 give 10.
    ''' </summary>
    Public Sub returnBoundaries(ByRef MySegments As List(Of BELVETECGeom.segment), ByVal XTransform As Double, ByVal YTransform As Double, ByVal Exaggeration As Double, ByVal ExaggerationBase As Double)
        Dim i As Integer
        Dim triPoly As New clsPolygonFromTriangles2
        Dim triList As New List(Of Integer)
        returnTriangleList(triList)
        Dim polygons As List(Of clsPolygonFromTriangles3)
        Dim maxArea As Double
        Dim largest As clsPolygonFromTriangles3
        Dim count As Integer
        For Each tri As Integer In triList
            triPoly.addTriangle(Me, tri)
        Next
        triPoly.removeCommonSidesCall1()
        polygons = triPoly.joinUpCall2()
        maxArea = -1.0E+30
        largest = Nothing
        count = 0
        ' Any exception is swallowed, and segments added before the failure stay in MySegments.
        Try
            For Each pg As clsPolygonFromTriangles3 In polygons
                Dim pts As New List(Of devDept.Geometry.Point3D)
                For Each pt As Integer In pg.polygon
                    pts.Add(New devDept.Geometry.Point3D(x(pt), y(pt), z(pt)))
                Next
                pts.Add(New devDept.Geometry.Point3D(x(pg.polygon(0)), y(pg.polygon(0)), z(pg.polygon(0))))
                For i = 0 To pts.Count - 2
                    Dim z1 As Double = pts(i).Z
                    Dim z2 As Double = pts(i + 1).Z
                    If Exaggeration = 1 Then
                    Else
                        z1 = (pts(i).Z - ExaggerationBase) * Exaggeration
                        z2 = (pts(i + 1).Z - ExaggerationBase) * Exaggeration
                    End If
                    MySegments.Add(New BELVETECGeom.segment(New BELVETECGeom.point(pts(i).X - XTransform, pts(i).Y - YTransform, z1), New BELVETECGeom.point(pts(i + 1).X - XTransform, pts(i + 1).Y - YTransform, z2)))
                Next
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds four corner points at ±1e8 with level 100 and no code, marks the object initialised,
    ''' then calls MakeTri(True).
    ''' </summary>
    Public Sub createdummy()
        Dim big As Double = 100000000.0
        Dim level As Double = 100
        addOnePoint(big, big, level, "")
        addOnePoint(big, -big, level, "")
        addOnePoint(-big, -big, level, "")
        addOnePoint(-big, big, level, "")
        initialised = True
        MakeTri(True)
    End Sub

End Class

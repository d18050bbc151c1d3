' Loads a triangle mesh into this class's 1-based point arrays (x, y, z, code, list) and triangle
' corner table, either by taking over the AJEB arrays or by converting a list of points. It keeps
' per-triangle visible and deletedINT flags that decide what the spatial index, point lookup and
' mesh export will see. Triangle lookup builds a NetTopologySuite STRtree of triangle polygons,
' narrows candidates by bounding box, then confirms them with an exact point-in-triangle test. The
' arrays must be loaded through AJEBpassInTriData, BELVETEC_Use3DFACES_FromPoints or initDim
' before any lookup, export or shift. BELVETECBuildStrTree must run again after triangles are
' deleted or restored.
Option Compare Text
Imports GeoAPI = NetTopologySuite

Partial Public Class clsDelaunay
    ' kernel32 is not there under Mono; Environment.TickCount is the same count.
    Private Shared Function GetTickCount() As Integer
        Return Environment.TickCount
    End Function
    ''' <summary>
    ''' AJEBpassInTriData takes these arrays over directly; AJEBv(k, n) for k = 1 to 3 gives point
    ''' numbers into AJEBx, AJEBy and AJEBz, and both points and triangles are counted from 1.
    ''' </summary>
    Public AJEBv(,) As Integer
    Public AJEBx() As Double
    Public AJEBy() As Double
    Public AJEBz() As Double
    Public AJEBcode() As String
    Public AJEBlist() As Integer
    ''' <summary>
    ''' AJEBpassInTriData copies this value into NumTri, so it must equal the number of triangles
    ''' filled in AJEBv before that call.
    ''' </summary>
    Public BELVETECTriCount As Integer
    Private lastPtInBreakline As List(Of Integer)
    Private breakLineForXSect() As clsTriangleSidesFromPoint
    Private flatTriangles As Dictionary(Of Integer, Integer)
    Private contourTriangles As List(Of Integer)
    Public interceptOffset As Double
    Public interceptLevel As Double
    Public checkIntercept As Boolean
    Public interceptFound As Boolean
    Private interceptStart As sectionDelaunay
    Private interceptStartOffset As sectionDelaunay
    Private interceptEnd As sectionDelaunay
    Private interceptEndOffset As sectionDelaunay
    ''' <summary>
    ''' These are marker values for deletedINT. BELVETECDeleteTriangles writes 1, the same as
    ''' deletedTri, and the filters in this file treat any non-zero value as removed.
    ''' </summary>
    Private Const deletedTri As Integer = 1
    Private Const deletedTriRoadBdy As Integer = 2
    Private Const deletedTriByLine As Integer = 3
    Private Const deletedTriSideLength As Integer = 4
    Private Const deletedTriGuardTriangle As Integer = 5
    Public fileDateTime As String
    Private newTriangleBdy1() As newTriangleBdy0
    Private unMatchedCodes() As String
    Private Const gPI As Double = 3.14159265358979
    Private Const RTAngle As Double = 1.570796326794895
    Private Const g2PI As Double = 6.28318530717958
    Private Const gPIon2 As Double = 1.570796326794895
    Private maximumSideLength As Double
    Private codeToLayer() As codeToLayerTYPE
    Private section() As sectionDelaunay
    Private sectionCounter As Integer
    Public overRuleDrawTriangles As Boolean
    Public overRuleDirectionSHading As Boolean
    Public overRuleSlopeShading As Boolean
    Public overRuleDirectionArrow As Boolean
    Public overRuleHeightShading As Boolean
    Public majorcontID As Teigha.DatabaseServices.ObjectId
    Public minorcontID As Teigha.DatabaseServices.ObjectId
    Public usercontID As Teigha.DatabaseServices.ObjectId
    Public overRuleDrawContours As Boolean
    Private sectionxyz() As Double
    Public kerbCL As List(Of clsKerbCL)
    Public startEndVisible As List(Of clsKerbCL)
    Private dataPath As String
    Private maxLevel As Double
    Private minLevel As Double
    Private myMinorInterval As Double
    Private myMajorInterval As Integer
    Public finished() As Boolean
    Private visited() As Boolean
    Private deletedINT() As Integer
    Private noContour() As Boolean
    Public visible() As Boolean
    Private minimumContourValue() As Double
    Private maximumContourValue() As Double
    Private contourCounter As Integer
    Private Const contourTolerance As Double = 0.0
    Private duplicateTolerance As Double
    Private duplicateScaled As Double
    Private lastSearchPosition As Integer
    Private tinMaxLevel As Double
    Private tinMinLevel As Double
    Private tinMinx As Double
    Private tinMinY As Double
    Private tinMaxX As Double
    Private tinMaxY As Double
    Private tridata() As triDataTYPE
    Private Poly As clsPoly
    Private polyBreak As List(Of polyLineSegmentTYPE)
    Private boundaryPoints() As brivaRix.clsPointBdy
    ''' <summary>
    ''' Passed as the tolerance to LineIntersectPts in intersectAllTriangles.
    ''' </summary>
    Private Const smcontnum As Double = 0.0001
    Private pointInc As Integer
    Private initialised As Boolean
    Private quad() As quadTYPE
    Private x() As Double
    Private y() As Double
    Private z() As Double
    Private code() As String
    Private list() As Integer
    Private edgePoint() As Boolean
    Private duplicates() As Integer
    Private v(,) As Integer
    Private E(,) As Integer
    Private Bin() As Integer
    Private flatPoints() As Byte
    Private bdyNum() As Integer
    Private number As Integer
    Private n As Integer
    Private nPoints As Integer
    Private NumTri As Integer
    Private startTime As Integer
    Private endTime As Integer
    Private fCont As Integer
    Private breakTri() As breakLineTYPE
    Private numbreak As Integer
    Private newLines() As breakListTYPE
    Private numNewLines As Integer
    Private lines() As LineType
    Private Contour() As PointTYPE
    Private startingTriangle As Integer
    Private breakLineStartTriangle As Integer
    Private breakLineExistCounter As Integer
    Private joinUp() As joinUpType
    Private stationaryRange As MaxMin
    Private movingRange As MaxMin

    ''' <summary>
    ''' A name longer than five characters whose prefix matches none of the tests falls into the
    ''' empty Else; the function then ends without a Return and so yields the Boolean default,
    ''' False.
    ''' </summary>
    Function setBELVETECSurface(surfaceName As String) As Boolean
        If surfaceName.Length > 5 Then
            ' Option Compare Text makes these prefix tests ignore case, so "vol-" matches as well.
            ' Names of five characters or fewer always return False, and only the VOL- and PST-
            ' branches set isBELVETECSurface; nothing here clears it.
            If surfaceName.Substring(0, 4) = "SAT-" Then
                'SATELLITE
                Return False
            ElseIf surfaceName.Substring(0, 4) = "VOL-" Then
                'VON
                isBELVETECSurface = True
                Return True
            ElseIf surfaceName.Substring(0, 4) = "PST-" Then
                isBELVETECSurface = True
                Return True
            ElseIf surfaceName.Substring(0, 4) = "EDI-" Then
                Return False
            ElseIf surfaceName.Substring(0, 4) = "PC-" Then
                'PC
                Return False
            ElseIf surfaceName.Substring(0, 4) = "STR-" Then
                'STRING
                Return False
            Else

            End If

        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Each number is used directly as an index, so it must lie within the bounds of both
    ''' deletedINT and visible. The spatial index is not updated here.
    ''' </summary>
    Public Sub BELVETECDeleteTriangles(triList As List(Of Integer))
        For Each tri In triList
            deletedINT(tri) = 1
            visible(tri) = False
        Next
    End Sub
    ''' <summary>
    ''' ToList builds a new list of flags, one per array slot including slot 0. The list index is
    ''' the triangle number and the value is its deletion marker, not a list of deleted triangle
    ''' numbers.
    ''' </summary>
    Public Function BELVETECReturnDeletedTriangles() As List(Of Integer)
        Return deletedINT.ToList
    End Function
    ''' <summary>
    ''' Every slot from 0 to the upper bound of deletedINT is cleared and shown, so visible must be
    ''' at least as long as deletedINT.
    ''' </summary>
    Public Sub BELVETECResetDeletedTriangles()
        For tri = 0 To UBound(deletedINT, 1)
            deletedINT(tri) = 0
            visible(tri) = True
        Next

    End Sub
    Public Sub BELVETECBuildStrTree()
        Dim count As Integer = 0
        ' A fresh tree replaces any earlier one on each call, so a rebuild drops triangles deleted
        ' since the last build and picks up restored ones.
        BELVETECStrTree = New NetTopologySuite.Index.Strtree.STRtree(Of NetTopologySuite.Geometries.Polygon)
        ' Only visible, undeleted triangles are indexed. UserData keeps the triangle number that
        ' BELVETECGetTriFromTree returns.
        For n As Integer = 1 To NumTri
            If visible(n) = True And deletedINT(n) = 0 Then
                ' The ring repeats corner 1 at the end because a LinearRing must be closed. The Z
                ' values are carried along, but the index and the lookup use only X and Y.
                Dim triCoords = New List(Of GeoAPI.Geometries.Coordinate)
                triCoords.Add(New GeoAPI.Geometries.CoordinateZ(x(v(1, n)), y(v(1, n)), z(v(1, n))))
                triCoords.Add(New GeoAPI.Geometries.CoordinateZ(x(v(2, n)), y(v(2, n)), z(v(2, n))))
                triCoords.Add(New GeoAPI.Geometries.CoordinateZ(x(v(3, n)), y(v(3, n)), z(v(3, n))))
                triCoords.Add(New GeoAPI.Geometries.CoordinateZ(x(v(1, n)), y(v(1, n)), z(v(1, n))))
                Dim tri = New NetTopologySuite.Geometries.LinearRing(triCoords.ToArray)
                Dim triPoly = New NetTopologySuite.Geometries.Polygon(tri)
                triPoly.UserData = n
                Call Me.BELVETECStrTree.Insert(triPoly.EnvelopeInternal, triPoly)
                count += 1
            End If
        Next
        BELVETECStrTreeBuilt = True
    End Sub
    Public Function BELVETECGetTriFromTree(x As Double, y As Double) As Integer
        If IsNothing(Me.BELVETECStrTree) = False Then
            Dim ptCoords = New List(Of GeoAPI.Geometries.Coordinate)
            ' The query square spans 0.5 either side of the point and only selects candidate
            ' triangles by bounding box; the exact test in the loop makes the decision.
            Dim boxSize = 0.5
            ptCoords.Add(New GeoAPI.Geometries.Coordinate(x - boxSize, y - boxSize))
            ptCoords.Add(New GeoAPI.Geometries.Coordinate(x - boxSize, y + boxSize))
            ptCoords.Add(New GeoAPI.Geometries.Coordinate(x + boxSize, y + boxSize))
            ptCoords.Add(New GeoAPI.Geometries.Coordinate(x + boxSize, y + boxSize))
            ptCoords.Add(New GeoAPI.Geometries.Coordinate(x - boxSize, y - boxSize))
            Dim ls = New NetTopologySuite.Geometries.LinearRing(ptCoords.ToArray)
            Dim ptPoly = New NetTopologySuite.Geometries.Polygon(ls)
            ' Only triangles inserted by BELVETECBuildStrTree are found. Triangles deleted or restored
            ' after the build are not reflected until it runs again.
            Dim targetTriangles As Collections.Generic.IList(Of NetTopologySuite.Geometries.Polygon) = Me.BELVETECStrTree.Query(ptPoly.EnvelopeInternal)
            ' The first candidate that contains the point wins. For a point on an edge shared by
            ' two triangles, either neighbour may be returned, depending on the order the tree
            ' yields them.
            For Each target As NetTopologySuite.Geometries.Polygon In targetTriangles
                Dim A = New devDept.Geometry.Vector3D(target.Coordinates(0).X, target.Coordinates(0).Y)
                Dim B = New devDept.Geometry.Vector3D(target.Coordinates(1).X, target.Coordinates(1).Y)
                Dim C = New devDept.Geometry.Vector3D(target.Coordinates(2).X, target.Coordinates(2).Y)
                Dim D = New devDept.Geometry.Vector3D(x, y)
                If BELVETECPointInTriangle(A, B, C, D) = True Then
                    Return CInt(target.UserData)
                End If
            Next
        End If
        ' Triangle numbers start at 1, so 0 signals that no tree exists or that no indexed
        ' triangle contains the point.
        Return 0

    End Function
    ''' <summary>
    ''' The triangle is buffered outward by tolerance before the containment test, so points up to
    ''' that distance outside still count. A negative tolerance shrinks the triangle instead.
    ''' </summary>
    Public Function BELVETECPointInTriangle(triNumber As Integer, curPt As BELVETECGeom.point, tolerance As Double) As Boolean
        Dim triCoords = New List(Of GeoAPI.Geometries.Coordinate)
        triCoords.Add(New GeoAPI.Geometries.Coordinate(x(v(1, triNumber)), y(v(1, triNumber))))
        triCoords.Add(New GeoAPI.Geometries.Coordinate(x(v(2, triNumber)), y(v(2, triNumber))))
        triCoords.Add(New GeoAPI.Geometries.Coordinate(x(v(3, triNumber)), y(v(3, triNumber))))
        triCoords.Add(New GeoAPI.Geometries.Coordinate(x(v(1, triNumber)), y(v(1, triNumber))))
        Dim ls = New NetTopologySuite.Geometries.LinearRing(triCoords.ToArray)
        Dim triPoly = New NetTopologySuite.Geometries.Polygon(ls)
        triPoly = CType(triPoly.Buffer(tolerance), NetTopologySuite.Geometries.Polygon)
        If triPoly.Contains(New NetTopologySuite.Geometries.Point(curPt.X, curPt.Y)) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Runs the same cross-product test as the shared overload below, on the plan corners of
    ''' triangle triNumber, with no tolerance.
    ''' </summary>
    Public Function BELVETECPointInTriangle(triNumber As Integer, curPt As BELVETECGeom.point) As Boolean
        Dim A = New devDept.Geometry.Vector3D(x(v(1, triNumber)), y(v(1, triNumber)))
        Dim B = New devDept.Geometry.Vector3D(x(v(2, triNumber)), y(v(2, triNumber)))
        Dim C = New devDept.Geometry.Vector3D(x(v(3, triNumber)), y(v(3, triNumber)))
        Dim D = New devDept.Geometry.Vector3D(curPt.X, curPt.Y)
        Dim eVec As devDept.Geometry.Vector3D = B - A
        Dim f As devDept.Geometry.Vector3D = C - A
        Dim g As devDept.Geometry.Vector3D = D - A
        Dim e_cross_f = devDept.Geometry.Vector3D.Cross(f, g)
        Dim f_cross_e = devDept.Geometry.Vector3D.Cross(f, eVec)

        If devDept.Geometry.Vector3D.Dot(e_cross_f, f_cross_e) < 0 Then
            Return False
        Else
            Dim g_cross_e = devDept.Geometry.Vector3D.Cross(eVec, g)
            Dim e_cross_c = devDept.Geometry.Vector3D.Cross(eVec, f)
            If devDept.Geometry.Vector3D.Dot(g_cross_e, e_cross_c) < 0 Then
                Return False
            Else
                Dim e_cross_c_Norm = CSng(e_cross_c.Length)
                Dim normal As Single = CSng(e_cross_f.Length / e_cross_c_Norm)
                Dim beta As Single = CSng(g_cross_e.Length / e_cross_c_Norm)
                Return (normal + beta <= 1.0F)
            End If
        End If
    End Function
    ''' <summary>
    ''' The first two dot products reject points on the wrong side of corner A's edges, and the two
    ''' cross-product length ratios act as area fractions whose sum must not exceed 1. For A(0,0),
    ''' B(1,0), C(0,1) and P(0.25,0.25), both dots are 0.25 and the ratios are 0.25 and 0.25; their
    ''' sum of 0.5 gives True. For P(1,1) the ratios are 1 and 1; their sum of 2 gives False. A
    ''' point on edge BC sums to exactly 1 and is accepted.
    ''' </summary>
    Public Shared Function BELVETECPointInTriangle(ByRef A As devDept.Geometry.Vector3D, ByRef B As devDept.Geometry.Vector3D, ByRef C As devDept.Geometry.Vector3D, ByRef P As devDept.Geometry.Vector3D) As Boolean

        Dim eVec As devDept.Geometry.Vector3D = B - A
        Dim f As devDept.Geometry.Vector3D = C - A
        Dim g As devDept.Geometry.Vector3D = P - A
        Dim e_cross_f = devDept.Geometry.Vector3D.Cross(f, g)
        Dim f_cross_e = devDept.Geometry.Vector3D.Cross(f, eVec)

        If devDept.Geometry.Vector3D.Dot(e_cross_f, f_cross_e) < 0 Then
            Return False
        Else
            Dim g_cross_e = devDept.Geometry.Vector3D.Cross(eVec, g)
            Dim e_cross_c = devDept.Geometry.Vector3D.Cross(eVec, f)
            If devDept.Geometry.Vector3D.Dot(g_cross_e, e_cross_c) < 0 Then
                Return False
            Else
                ' The ratios are rounded to Single, so near an edge the result follows
                ' single-precision rounding rather than the Double inputs.
                Dim e_cross_c_Norm = CSng(e_cross_c.Length)
                Dim normal As Single = CSng(e_cross_f.Length / e_cross_c_Norm)
                Dim beta As Single = CSng(g_cross_e.Length / e_cross_c_Norm)
                Return (normal + beta <= 1.0F)
            End If
        End If
    End Function

    ''' <summary>
    ''' With reTriangulate set, the work is handed to MakeTri and none of the array takeover below
    ''' happens.
    ''' </summary>
    Public Sub AJEBpassInTriData(Optional reTriangulate As Boolean = False)
        Dim triCount As Integer = 0
        If reTriangulate = True Then
            MakeTri(True)
        Else
            ' The upper bound is used as the point count because slot 0 is unused and points run
            ' from 1 to nPoints.
            nPoints = UBound(AJEBx, 1)
            initDim(nPoints)
            NumTri = BELVETECTriCount
            ' initDim sized these arrays to three times the point count. They are cut back here to
            ' NumTri, which also clears any earlier flags, finished values and E entries.
            ReDim visible(NumTri)
            ReDim deletedINT(NumTri)
            ReDim finished(NumTri)
            ReDim E(3, NumTri)
            ' Array assignment shares the BELVETEC arrays rather than copying them, so later edits
            ' through x, y, z or v (for example in move) also change AJEBx, AJEBy, AJEBz and
            ' AJEBv.
            v = AJEBv
            x = AJEBx
            y = AJEBy
            z = AJEBz
            code = AJEBcode
            list = AJEBlist
            Dim counter As Integer = 0
            ' ReDim leaves visible all False, so this loop is what makes every loaded triangle
            ' shown. Slot 0 stays hidden.
            For i = 1 To NumTri
                visible(i) = True
                deletedINT(i) = 0
            Next
            ' E has just been cleared and sized to the new triangle count when figureEdgeList
            ' runs.
            figureEdgeList()
        End If
    End Sub

    ''' <summary>
    ''' Works in three modes. With useCSDTriangulation, only the points and codes are loaded and no
    ''' triangle data is touched. With myTriangles, the given 0-based triangles are copied as they
    ''' are. Otherwise, the points are read as consecutive triples, each forming one triangle. In
    ''' the last two modes, v, visible and deletedINT are rebuilt, and the results are passed out
    ''' through the ByRef arrays.
    ''' </summary>
    Sub BELVETEC_Use3DFACES_FromPoints(ByVal myPoints As List(Of BELVETECGeom.point), ByRef triList As List(Of devDept.Geometry.IndexTriangle), Optional useCSDTriangulation As Boolean = False, Optional myTriangles As List(Of BELVETECGeom.triangle) = Nothing, Optional ByRef vR(,) As Integer = Nothing, Optional ByRef xR() As Double = Nothing, Optional ByRef yR() As Double = Nothing, Optional ByRef zR() As Double = Nothing, Optional ByRef codeR() As String = Nothing, Optional ByRef listR() As Integer = Nothing)
        Try

            Dim i As Integer = 0
            Dim n As Integer
            Dim myPts = New List(Of devDept.Geometry.Point3D)
            Dim myCode = New List(Of String)
            Dim useTriangles As Boolean = False
            If useCSDTriangulation = True Then
                For i = 0 To myPoints.Count - 1
                    myPts.Add(New devDept.Geometry.Point3D(myPoints(i).X, myPoints(i).Y, myPoints(i).Z))
                    myCode.Add(myPoints(i).code)
                Next
            Else
                If Not myTriangles Is Nothing Then
                    useTriangles = True
                    For Each myPoint In myPoints
                        myPts.Add(New devDept.Geometry.Point3D(myPoint.X, myPoint.Y, myPoint.Z))
                        myCode.Add(myPoint.code)
                    Next
                    For Each tri In myTriangles
                        triList.Add(New devDept.Geometry.IndexTriangle(tri.V1, tri.V2, tri.V3))
                    Next

                Else
                    ' Triples are taken in order, so points 0-2 form triangle 0, 3-5 triangle 1,
                    ' and so on. With seven points, the loop stops after i = 3 and the last point
                    ' is ignored.
                    For i = 0 To myPoints.Count - 2 Step 3
                        'process lines in order
                        Dim pt0 = i
                        Dim pt1 = i + 1
                        Dim pt2 = i + 2
                        myPts.Add(New devDept.Geometry.Point3D(myPoints(i).X, myPoints(i).Y, myPoints(i).Z))
                        myPts.Add(New devDept.Geometry.Point3D(myPoints(i + 1).X, myPoints(i + 1).Y, myPoints(i + 1).Z))
                        myPts.Add(New devDept.Geometry.Point3D(myPoints(i + 2).X, myPoints(i + 2).Y, myPoints(i + 2).Z))
                        triList.Add(New devDept.Geometry.IndexTriangle(pt0, pt1, pt2))

                        myCode.Add(myPoints(i).code)
                        myCode.Add(myPoints(i + 1).code)
                        myCode.Add(myPoints(i + 2).code)
                    Next
                End If
            End If
            ' Only the triangles built from triples go through CleanTriangles, which writes its
            ' output back into the same triList and myPts.
            If useCSDTriangulation = False And useTriangles = False Then
                devDept.Geometry.Utility.CleanTriangles(triList, myPts, triList, myPts)
            End If
            resetArrays()
            ' All four guardPts entries are zeroed together with the boundary points before the
            ' new data is loaded.
            guardPts(1) = 0
            guardPts(2) = 0
            guardPts(3) = 0
            guardPts(4) = 0
            ReDim boundaryPoints(0)
            'Reset all arrays to the correct number of points and triangles
            ReDim x(myPts.Count)
            ReDim y(myPts.Count)
            ReDim z(myPts.Count)
            ReDim list(myPts.Count)
            ReDim code(myPts.Count)
            ' In useCSDTriangulation mode, visible and deletedINT keep whatever size they had
            ' before.
            If useCSDTriangulation = False Then
                ReDim visible(triList.Count)
                ReDim deletedINT(triList.Count)
            End If

            ' The 0-based input lists are shifted into 1-based arrays, so input point k becomes
            ' point k + 1, and list(i) simply numbers each point.
            For i = 1 To myPts.Count Step 1
                x(i) = myPts(i - 1).X
                y(i) = myPts(i - 1).Y
                z(i) = myPts(i - 1).Z

                list(i) = i
                code(i) = myCode(i - 1)
            Next
            If useCSDTriangulation = False Then
                ReDim edgePoint(myPts.Count + 1)
                For i = 1 To UBound(edgePoint, 1)
                    edgePoint(i) = False
                Next

                ReDim v(3, triList.Count)

                For i = 1 To triList.Count
                    ' Adding 1 turns the 0-based vertex indices of IndexTriangle into the 1-based
                    ' point numbers used by x, y and z.
                    v(1, i) = triList(i - 1).V1 + 1
                    v(2, i) = triList(i - 1).V2 + 1
                    v(3, i) = triList(i - 1).V3 + 1
                    visible(i) = True
                    ' When leftPoint returns a negative value for the corner order, corners 2 and
                    ' 3 are swapped, so every stored triangle gets the same winding as judged by
                    ' leftPoint.
                    If leftPoint(v(1, i), v(2, i), v(3, i)) < 0.0# Then
                        n = v(2, i)
                        v(2, i) = v(3, i)
                        v(3, i) = n
                    End If
                Next
                NumTri = triList.Count
                ' These assignments hand the caller the same arrays this object now holds, not
                ' copies.
                vR = v
                xR = x
                yR = y
                zR = z
                codeR = code
                listR = list
            End If

            ' In every mode this equals the number of input points, because x is sized to that
            ' count and slot 0 is unused.
            nPoints = UBound(x, 1)

        Catch ex As Exception
            ' Any failure is only reported; the arrays stay in whatever partly rebuilt state they
            ' reached.
            debugPrintException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only plan positions shift; levels in z are unchanged, and slot 0 of x and y is not moved.
    ''' </summary>
    Sub move(delx As Double, dely As Double, ByVal source As String)
        For i = 1 To UBound(x, 1)
            x(i) += delx
            y(i) += dely

        Next
        ' The shifted coordinates are saved through writeData right after the move, with source
        ' passed unchanged.
        Call writeData(source)
    End Sub
    Sub fillMesh(ByRef mesh As devDept.Eyeshot.Entities.Mesh)
        Dim pts = New List(Of devDept.Geometry.Point3D)
        Dim triangles = New List(Of devDept.Geometry.IndexTriangle)
        Dim pt As devDept.Geometry.Point3D
        ' This first entry fills index 0, so the 1-based point numbers in v index pts directly.
        ' All later points are offset so that point 1 sits at the origin.
        pt = New devDept.Geometry.Point3D(x(1), y(1), z(1))
        pts.Add(pt)
        Dim dx = x(1)
        Dim dy = y(1)
        Dim dz = z(1)

        Dim t As devDept.Geometry.IndexTriangle
        For i = 1 To nPoints
            pt = New devDept.Geometry.Point3D(x(i) - dx, y(i) - dy, z(i) - dz)
            pts.Add(pt)
        Next

        ' Every point goes into the vertex list, but only triangles that are visible and not
        ' deleted are added.
        For n As Integer = 1 To NumTri
            If triangleIsVisible(n) = True Then
                If deletedINT(n) = 0 Then
                    t = New devDept.Geometry.IndexTriangle
                    t.V1 = v(1, n)
                    t.V2 = v(2, n)
                    t.V3 = v(3, n)
                    triangles.Add(t)
                End If
            End If
        Next
        mesh = New devDept.Eyeshot.Entities.Mesh(pts, triangles)
    End Sub

    ''' <summary>
    ''' Tests each edge of all triangles from 1 to NumTri against the segment from p1 to p2, with no
    ''' check of the visible or deleted flags. Each hit is recorded with its plan position, its
    ''' computed value and its distance from p1. The hits are written to TESTiNT.TXT in the data
    ''' folder, first in discovery order and then, after a blank line, sorted, and the file is then
    ''' displayed. An edge shared by two triangles can appear twice.
    ''' </summary>
    Sub intersectAllTriangles(p1x As Double, p1y As Double, p2x As Double, p2y As Double)
        '********************************************************************************
        Dim include(4) As Integer
        Dim pt1 As Integer
        Dim pt2 As Integer
        Dim tol As Double
        Dim xx As Double
        Dim yy As Double
        Dim arrayList = New List(Of clsBrutePt)
        Dim Percent As Double

        For triNum = 1 To NumTri
            include(1) = v(1, triNum)
            include(2) = v(2, triNum)
            include(3) = v(3, triNum)
            ' Repeating corner 1 in slot 4 lets the loop's third pass test the closing edge from
            ' corner 3 back to corner 1.
            include(4) = include(1)
            For pt = 1 To 3
                pt1 = include(pt)
                pt2 = include(pt + 1)
                If (myUtility.LineIntersectPts(p1x, p1y, p2x, p2y, x(pt1), y(pt1), x(pt2), y(pt2), xx, yy, False, smcontnum) = True) Then
                    Dim newItem = New clsBrutePt
                    arrayList.Add(newItem)
                    With newItem
                        .x = xx
                        .y = yy
                        ' The value computeLevel returns through Percent, worked out from the two
                        ' edge end points at the hit position, is what gets stored as z.
                        myUtility.computeLevel(x(pt1), y(pt1), z(pt1), x(pt2), y(pt2), z(pt2), xx, yy, Percent, Nothing)
                        .z = Percent
                        .triNum = triNum
                        .pt1 = pt1
                        .pt2 = pt2
                        ' The E entry for this edge slot (1 to 3) of the triangle is recorded with
                        ' the hit.
                        .adjacentTri = E(pt, triNum)
                        .DIST = myUtility.distance(p1x, p1y, xx, yy)
                    End With
                End If
            Next
        Next
        Dim filePath As String
        filePath = pbFixed(zdat.filePaths.datafolder) & "TESTiNT.TXT"
        Dim writeArray = New List(Of String)
        For Each p In arrayList
            writeArray.Add(p.MAKESTRING)

        Next
        writeArray.Add(" ")
        ' The sort uses the comparison defined by clsBrutePt, so the second block's order depends
        ' on that class.
        arrayList.Sort()
        For Each p In arrayList
            writeArray.Add(p.MAKESTRING)

        Next

        System.IO.File.WriteAllLines(filePath, writeArray.ToArray)
        Call displayFile(filePath)
    End Sub

    ''' <summary>
    ''' Grows or shrinks the point arrays to pts slots and the triangle arrays to three times that.
    ''' ReDim Preserve keeps the existing values in the slots that remain.
    ''' </summary>
    Sub initDim(ByVal pts As Integer)
        Try
            Dim lastBound As Integer
            Dim nextBound As Integer
            Dim i As Integer
            Dim lB As Integer
            Dim uB As Integer
            With Me
                ReDim Preserve .list(pts)
                ReDim Preserve .duplicates(pts)
                ReDim Preserve .x(pts)
                ReDim Preserve .y(pts)
                ReDim Preserve .z(pts)
                ReDim Preserve .code(pts)
                ReDim Preserve .edgePoint(pts)
                ' Triangle arrays get three slots per point; for example, 100 points give triangle
                ' bounds of 300.
                pts = 3 * pts
                ReDim Preserve .v(3, pts)
                ReDim Preserve .E(3, pts)
                ReDim Preserve .Bin(pts)
                ReDim Preserve .tridata(pts)
                ReDim Preserve .deletedINT(pts)
                ' Starting from a bound of 0 lets the loop below show every new slot from 1 up.
                ' Existing slots keep their visibility, so growing from bound 10 to 150 sets only
                ' slots 11 to 150 to True.
                If visible Is Nothing Then
                    ReDim visible(0)
                End If
                lastBound = UBound(visible, 1)
                ReDim Preserve visible(pts)
                nextBound = lastBound + 1
                For i = nextBound To pts
                    visible(i) = True
                Next


                ' Both lists are replaced with empty ones on every call, so any kerb data added
                ' before initDim is lost.
                kerbCL = New List(Of clsKerbCL)
                startEndVisible = New List(Of clsKerbCL)
            End With
        Catch ex As Exception
            ' Any exception in the block, whatever its cause, shows this message, and the arrays
            ' are left partly resized.
            MsgBox("Run out of RAM. Please close all other programs or switch to 64 bit application. (It may work if you try again)", MsgBoxStyle.OkOnly, "Civil Site Design")
        End Try
    End Sub

    ''' <summary>
    ''' Relies on initDim having created kerbCL; before that the list is Nothing.
    ''' </summary>
    Sub addKerbCL(ByVal kerbData As clsKerbCL)
        kerbCL.Add(kerbData)
    End Sub
    Sub addStartEndVisible(ByVal startend As clsKerbCL)
        ' Only entries whose cl holds exactly three items are kept; all others are dropped without
        ' notice.
        If startend.cl.Count = 3 Then
            startEndVisible.Add(startend)
        End If
    End Sub

End Class

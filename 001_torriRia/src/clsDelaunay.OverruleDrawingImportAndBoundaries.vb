' Draws a triangulated surface and its slope, direction and arrow overlays during an overrule's
' WorldDraw. It also loads points, triangles, breaklines and boundary points, either from a text
' file split by "#" lines or from gathered 3D faces, and clips the mesh with boundaries. All
' methods share the class arrays: x, y and z hold 1-based point coordinates, v(k, t) holds the
' three point indices of triangle t, and E(k, t) holds the triangle across side k, with NumTri and
' nPoints as the counts. Triangles must be loaded and E built before a boundary is inserted.
' bdyNum must be sized before boundary triangles are flood-filled.
Option Compare Text
Imports BricscadApp
Imports BricscadDb
Imports TD_Mgd_Utility.TDMgdUtility
Imports GeoAPI.Index.Hprtree
Imports GeoAPI.Geometries
Imports NetTopologySuite.Index.Quadtree
Imports NetTopologySuite.Geometries
Imports NetTopologySuite
Imports TD_Mgd_Utility
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports brivaRix

Partial Public Class clsDelaunay


    ''' <summary>
    ''' Draws the mesh edges when overRuleDrawTriangles is set, then each enabled overlay in a fixed
    ''' order: slope shading, direction shading, direction arrows, height shading. br is only passed
    ''' on to the overlay methods.
    ''' </summary>
    Public Sub drawTrianglesOR(ByVal wd As Teigha.GraphicsInterface.WorldDraw, ByVal br As Mline, ByVal dtmLabelSettings As clsDTMLabelling)
        Dim i As Integer
        Dim ip1 As Integer
        Dim ip2 As Integer
        Dim ip3 As Integer
        Dim P1 As Point3d
        Dim p2 As Point3d
        Dim P3 As Point3d
        Dim iDeleteHigh As Integer

        ' iDeleteHigh is the highest deletedINT value still drawn. It is 1000 when the show-all
        ' default is "1" and 0 otherwise; if reading the default throws, it stays 0.
        Try
            If zdat.myDefaults.chkShowAllTriangles = "1" Then
                iDeleteHigh = 1000
            Else
                iDeleteHigh = 0
            End If
        Catch ex As Exception

        End Try

        If overRuleDrawTriangles Then

            Dim col2 As New Teigha.Colors.EntityColor(dtmLabelSettings.importCOlour.red, dtmLabelSettings.importCOlour.green, dtmLabelSettings.importCOlour.blue)

            Dim direction As New Teigha.Geometry.Vector3d(0, 0, 1)
            Dim zAxis As New Teigha.Geometry.Vector3d(1, 1, 0)
            Dim draw As Boolean

            ' With show-all on, visibility is ignored and any triangle with deletedINT up to 1000
            ' is drawn. Otherwise a triangle needs deletedINT of 0 or less and triangleIsVisible
            ' true.
            For i = 1 To Me.NumTri
                If deletedINT(i) > iDeleteHigh Then
                    Continue For
                End If

                draw = False
                If triangleIsVisible(i) Or iDeleteHigh = 1000 Then
                    draw = True
                End If
                If draw = True Then
                    ip1 = v(1, i)
                    ip2 = v(2, i)
                    ip3 = v(3, i)

                    P1 = New Point3d(x(ip1), y(ip1), z(ip1))
                    p2 = New Point3d(x(ip2), y(ip2), z(ip2))
                    P3 = New Point3d(x(ip3), y(ip3), z(ip3))
                    ' Each triangle is drawn as three world lines at full vertex heights, so an
                    ' edge shared by two drawn triangles is drawn twice.
                    wd.SubEntityTraits.TrueColor = col2
                    wd.Geometry.WorldLine(P1, p2)
                    wd.Geometry.WorldLine(p2, P3)
                    wd.Geometry.WorldLine(P3, P1)
                End If
            Next
        End If
        If overRuleSlopeShading Then
            drawSlopeShading(wd, br, dtmLabelSettings)
        End If
        If overRuleDirectionSHading Then
            drawDirectionSHading(wd, br, dtmLabelSettings)
        End If
        If overRuleDirectionArrow Then
            drawDirectionArrows(wd, br, dtmLabelSettings)
        End If
        If overRuleHeightShading Then
            drawHeightShading(wd, br, dtmLabelSettings)
        End If

    End Sub
    ''' <summary>
    ''' Appends one triangle from three point indices. ReDim Preserve can only grow the last
    ''' dimension, which is why v is indexed (corner, triangle). E, deletedINT and the other
    ''' per-triangle arrays are not extended here.
    ''' </summary>
    Public Sub addATestTriangle(ByVal p1 As Integer, ByVal p2 As Integer, ByVal p3 As Integer)
        NumTri += 1
        ReDim Preserve v(3, NumTri)
        v(1, NumTri) = p1
        v(2, NumTri) = p2
        v(3, NumTri) = p3
    End Sub
    ''' <summary>
    ''' Draws one arrow per visible, undeleted triangle whose slope falls in a slopeArrow colour
    ''' band. Each arrow is centred on the triangle's incircle, points along triangleDirection and
    ''' is drawn at z = 0.
    ''' </summary>
    Public Sub drawDirectionArrows(ByVal wd As Teigha.GraphicsInterface.WorldDraw, ByVal br As Mline, ByVal dtmLabelSettings As clsDTMLabelling)
        Dim colBlack As New Teigha.Colors.EntityColor(255, 255, 0)
        Dim bp() As Point3d
        Dim facePts As Point3dCollection
        Dim incircleRadius As Double
        Dim i As Integer
        Dim num As Integer
        Dim p() As Point3d
        Dim frt As Double
        Dim col As Teigha.Colors.EntityColor
        Dim xc As Double
        Dim yc As Double
        Dim r As Double
        Dim az As Double
        Dim x1 As Double
        Dim y1 As Double
        Dim arrow1 As Double
        Dim arrow2 As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim label As String
        Dim slope As Double
        Dim maxHeight As Double
        Dim minHeight As Double

        ' With no bands no arrow can get a colour, so nothing is drawn.
        If dtmLabelSettings.slopeArrow.Count = 0 Then
            Exit Sub
        End If
        Dim cct As New clsColourCollectionTable
        cct.breakColourTable(dtmLabelSettings.slopeArrow)


        ' Settings are sanitised. A maximum below smcontnum becomes 100000 and a negative minimum
        ' becomes 0. A length percentage outside 0.1–100 becomes 85, and a tip angle outside 1–90
        ' degrees, or non-numeric text, becomes 30. A tip size outside 0.1–30 percent of the
        ' length becomes 15.
        maxHeight = dtmLabelSettings.txtDMaximumArrowLength
        If maxHeight < smcontnum Then
            maxHeight = 100000.0#
        End If

        minHeight = dtmLabelSettings.txtDMinimumArrowLength
        If minHeight < 0 Then
            minHeight = 0.0#
        End If

        Dim percentLength As Double = dtmLabelSettings.txtDArrowPercentage / 100
        If percentLength < 0.001 Or percentLength > 1.0# Then
            percentLength = 0.85
        End If

        Dim angle As Double = Val(dtmLabelSettings.txtDTipAngle)
        If angle < 1.0# Or angle > 90.0# Then
            angle = 30.0#
        End If

        Dim arrowPercent As Double = dtmLabelSettings.txtDTipAsPercentOfLength / 100

        If arrowPercent < 0.001 Or arrowPercent > 0.3 Then arrowPercent = 0.15

        Dim cosA As Double

        ' Holds the tip angle in radians, not a cosine: 30 degrees gives 30 / 180 × π ≈ 0.5236.
        cosA = angle / 180.0# * gPI

        For i = 1 To NumTri
            If deletedINT(i) > 0 Then
                Continue For
            End If
            If triangleIsVisible(i) = False Then
                'outside clip region
                Continue For
            End If
            ' The slope is multiplied by 100 before the band lookup, so 0.12 is looked up as 12.
            ' Triangles outside every band get no arrow.
            triangleSlope(i, slope)
            slope *= 100.0#
            If cct.findColour(slope, col, label) = True Then
            Else
                Continue For
            End If
            ' Triangles for which findIncircle fails are skipped.
            If findIncircle(i, xc, yc, r) = False Then
                Continue For
            End If
            Dim dir As Double
            triangleDirection(i, dir)

            ' Length is the incircle diameter times the percentage, then clamped: r = 5 with 0.85
            ' gives 8.5, and the default tip size makes the barbs 8.5 × 0.15 = 1.275 long. The
            ' minimum is applied before the maximum, so the maximum wins if they conflict.
            Dim length As Double
            length = r * 2.0# * percentLength
            If length < minHeight Then length = minHeight
            If length > maxHeight Then length = maxHeight

            Dim arrowLength As Double
            arrowLength = length * arrowPercent

            wd.SubEntityTraits.TrueColor = col

            ' The shaft runs from half a length back along dir − π to half a length forward along
            ' dir. The incircle centre is therefore its midpoint, and (x1, y1) is the head.
            sPBBandD(xc, yc, dir - gPI, length * 0.5, x2, y2)

            sPBBandD(xc, yc, dir, length * 0.5, x1, y1)

            Dim bp1 As New Point3d(x1, y1, 0)
            Dim bp2 As New Point3d(x2, y2, 0)
            wd.Geometry.WorldLine(bp1, bp2)

            ' Both barbs start at the head with a negative distance at dir ± the tip angle. They
            ' therefore run back toward the tail, one on each side of the shaft.
            sPBBandD(x1, y1, dir + cosA, -arrowLength, x2, y2)
            bp2 = New Point3d(x2, y2, 0)
            wd.Geometry.WorldLine(bp1, bp2)

            sPBBandD(x1, y1, dir - cosA, -arrowLength, x2, y2)

            bp2 = New Point3d(x2, y2, 0)

            wd.Geometry.WorldLine(bp1, bp2)


        Next
    End Sub
    ''' <summary>
    ''' Fills each visible, undeleted triangle whose slope × 100 lies in a slopeShading band with
    ''' that band's colour. Each fill is a polygon at the vertices' true heights.
    ''' </summary>
    Public Sub drawSlopeShading(ByVal wd As Teigha.GraphicsInterface.WorldDraw, ByVal br As Mline, ByVal dtmLabelSettings As clsDTMLabelling)
        Dim colBlack As New Teigha.Colors.EntityColor(255, 255, 0)
        Dim bp() As Point3d
        Dim facePts As Point3dCollection
        Dim incircleRadius As Double
        Dim i As Integer

        Dim ip1 As Integer
        Dim ip2 As Integer
        Dim ip3 As Integer
        Dim p() As Point3d
        Dim frt As Double
        Dim col As Teigha.Colors.EntityColor
        Dim xc As Double
        Dim yc As Double
        Dim r As Double
        Dim az As Double
        Dim slope As Double
        Dim label As String

        If dtmLabelSettings.slopeShading.Count = 0 Then
            Exit Sub
        End If
        Dim cct As New clsColourCollectionTable
        cct.breakColourTable(dtmLabelSettings.slopeShading)

        ' Fill is on for the whole loop and reset to never afterwards. Later geometry drawn
        ' through the same WorldDraw, such as the arrows, is then not filled.
        wd.SubEntityTraits.FillType = Teigha.GraphicsInterface.FillType.FillAlways
        For i = 1 To NumTri
            If deletedINT(i) > 0 Then
                Continue For
            End If
            If triangleIsVisible(i) = False Then
                'outside clip region
                Continue For
            End If
            ip1 = v(1, i)
            ip2 = v(2, i)
            ip3 = v(3, i)
            triangleSlope(i, slope)
            slope = slope * 100
            If cct.findColour(slope, col, label) = True Then
                ' The first vertex is repeated to close the outline explicitly.
                facePts = New Point3dCollection()
                facePts.Add(New Point3d(x(ip1), y(ip1), z(ip1)))
                facePts.Add(New Point3d(x(ip2), y(ip2), z(ip2)))
                facePts.Add(New Point3d(x(ip3), y(ip3), z(ip3)))
                facePts.Add(New Point3d(x(ip1), y(ip1), z(ip1)))
                wd.SubEntityTraits.TrueColor = col
                wd.Geometry.Polygon(facePts)
            End If
        Next
        wd.SubEntityTraits.FillType = Teigha.GraphicsInterface.FillType.FillNever
    End Sub
    ''' <summary>
    ''' Works like drawSlopeShading but matches triangle direction against the directionShading
    ''' bands, after converting it with fRadToDecDeg.
    ''' </summary>
    Public Sub drawDirectionSHading(ByVal wd As Teigha.GraphicsInterface.WorldDraw, ByVal br As Mline, ByVal dtmLabelSettings As clsDTMLabelling)
        Dim colBlack As New Teigha.Colors.EntityColor(255, 255, 0)
        Dim bp() As Point3d
        Dim facePts As Point3dCollection
        Dim incircleRadius As Double
        Dim i As Integer
        Dim ip1 As Integer
        Dim ip2 As Integer
        Dim ip3 As Integer
        Dim p() As Point3d
        Dim frt As Double
        Dim col As Teigha.Colors.EntityColor
        Dim xc As Double
        Dim yc As Double
        Dim r As Double
        Dim az As Double
        Dim direction As Double
        Dim label As String
        If dtmLabelSettings.directionShading.Count = 0 Then
            Exit Sub
        End If
        Dim cct As New clsColourCollectionTable
        cct.breakColourTable(dtmLabelSettings.directionShading)

        wd.SubEntityTraits.FillType = Teigha.GraphicsInterface.FillType.FillAlways
        For i = 1 To NumTri
            If deletedINT(i) > 0 Then
                Continue For
            End If
            If triangleIsVisible(i) = False Then
                'outside clip region
                Continue For
            End If
            ip1 = v(1, i)
            ip2 = v(2, i)
            ip3 = v(3, i)
            triangleDirection(i, direction)
            ' The direction is narrowed to Single for fRadToDecDeg. Only its result, widened back
            ' to Double, is used for the band lookup.
            Dim fdir As Single
            Dim sngInteger As Single
            fdir = direction
            sngInteger = fRadToDecDeg(fdir)
            direction = fdir
            direction = sngInteger
            If cct.findColour(direction, col, label) = True Then
                facePts = New Point3dCollection()
                facePts.Add(New Point3d(x(ip1), y(ip1), z(ip1)))
                facePts.Add(New Point3d(x(ip2), y(ip2), z(ip2)))
                facePts.Add(New Point3d(x(ip3), y(ip3), z(ip3)))
                facePts.Add(New Point3d(x(ip1), y(ip1), z(ip1)))
                wd.SubEntityTraits.TrueColor = col
                wd.Geometry.Polygon(facePts)
            End If
        Next
        wd.SubEntityTraits.FillType = Teigha.GraphicsInterface.FillType.FillNever
    End Sub
    Public Sub drawTriangleByBoundary()
        Dim i As Integer
        Dim p1 As Integer
        Dim p2 As Integer
        Dim p3 As Integer
        Dim xt() As Double
        Dim yt() As Double
        Dim zt() As Double
        Dim eval As Integer
        Dim aok As Boolean
        Dim layerName As String
        Dim txt As AcadText
        Dim txtVal As String
        Dim x00 As Double
        Dim y00 As Double
        Dim pnt() As Double
        Dim ff As BricscadDb.Acad3DFace
        Dim cdia As AcadDocument
    End Sub
    Public Sub drawTriangleNumbers()
        Dim i As Integer
        Dim p1 As Integer
        Dim p2 As Integer
        Dim p3 As Integer
        Dim xt() As Double
        Dim yt() As Double
        Dim zt() As Double

        Dim eval As Integer
        Dim txt As AcadText
        Dim txtVal As String
        Dim x00 As Double
        Dim y00 As Double
        Dim pnt() As Double
        Dim ff As BricscadDb.Acad3DFace
        Dim cdia As AcadDocument
    End Sub
    ''' <summary>
    ''' Rebuilds the mesh from name.txt in the data folder. Four sections, separated by lines that
    ''' trim to "#", hold points "x,y,z", triangles "i1,i2,i3", breakline segments "p1,p2" and
    ''' boundary points "x,y", each numbered from 1 in file order. Fields are read with Val, so text
    ''' that does not start with a number reads as 0.
    ''' </summary>
    Public Sub readPointFile(ByVal name As String, ByRef breaklineCount As Integer, ByRef extraPointCount As Integer)
        Dim Lines() As String
        Dim newline() As String
        Dim ok As Boolean
        Dim lineNum As Integer
        Dim l As Integer
        Dim i As Integer
        Dim i1 As Integer
        Dim i2 As Integer
        Dim i3 As Integer
        Dim bp As clsPointBdy
        Dim temp As Integer
        Dim np As Integer
        Dim p As polyLineSegmentTYPE
        Dim point As clsPointBdy
        Dim dic As Dictionary(Of String, clsDTMMatching)
        Dim ntm As clsDTMMatching
        Dim key As String
        Dim j As Integer
        Dim ip1 As Integer
        Dim ip2 As Integer

        ' Existing state is cleared first: the arrays are reset, the four guard point slots are
        ' zeroed and boundaryPoints is cut back to its unused slot 0.
        Lines = System.IO.File.ReadAllLines(pbFixed(zdat.filePaths.datafolder) & name & ".txt")
        np = 0
        lineNum = 0
        resetArrays()
        guardPts(1) = 0
        guardPts(2) = 0
        guardPts(3) = 0
        guardPts(4) = 0
        ReDim boundaryPoints(0)
        For l = 0 To UBound(Lines, 1)
            If Trim(Lines(l)) = "#" Then
                ' lineNum becomes the line after this separator, where the next section's loop
                ' starts.
                lineNum = l + 1
                Exit For
            End If
            newline = Split(Lines(l), ",")
            np += 1
            x(np) = Val(newline(0))
            y(np) = Val(newline(1))
            z(np) = Val(newline(2))
        Next
        nPoints = np
        np = 0
        For l = lineNum To UBound(Lines, 1)
            If Trim(Lines(l)) = "#" Then
                lineNum = l + 1
                Exit For
            End If
            newline = Split(Lines(l), ",")
            np += 1
            v(1, np) = Val(newline(0))
            v(2, np) = Val(newline(1))
            v(3, np) = Val(newline(2))
            ' Triangles with a negative leftPoint get corners 2 and 3 swapped, so every loaded
            ' triangle ends with leftPoint ≥ 0 and the same winding. For example, a row listed
            ' 1,3,2 with a negative result is stored as 1,2,3.
            If leftPoint(v(1, np), v(2, np), v(3, np)) < 0.0# Then
                temp = v(2, np)
                v(2, np) = v(3, np)
                v(3, np) = temp
            End If
        Next
        NumTri = np
        np = 0
        polyBreak = New List(Of polyLineSegmentTYPE)
        For l = lineNum To UBound(Lines, 1)
            If Trim(Lines(l)) = "#" Then
                lineNum = l + 1
                Exit For
            End If
            newline = Split(Lines(l), ",")
            np += 1
            p = New polyLineSegmentTYPE
            p.p1 = Val(newline(0))
            p.p2 = Val(newline(1))
            polyBreak.Add(p)
        Next
        ' breaklineCount returns the number of segment lines read; the segments go into a fresh
        ' polyBreak list.
        breaklineCount = np
        np = 0
        ReDim boundaryPoints(0)
        For l = lineNum To UBound(Lines, 1)
            If Trim(Lines(l)) = "#" Then
                lineNum = l + 1
                Exit For
            End If
            newline = Split(Lines(l), ",")
            np += 1
            ' boundaryPoints grows by one per line, so entry np holds the np-th point and slot 0
            ' stays unused. This matches the 1-based loop in boundaryOK.
            ReDim Preserve boundaryPoints(np)
            boundaryPoints(np).X = Val(newline(0))
            boundaryPoints(np).Y = Val(newline(1))

        Next
        ' extraPointCount returns the number of boundary points read.
        extraPointCount = np
        ' Side j of a triangle runs from corner j to corner j+1, and side 3 from corner 3 to 1.
        ' The first triangle seen on an edge is stored; when a second triangle gives the same key,
        ' each one's E entry for that side is set to the other. Sides with no match keep whatever
        ' E held.
        dic = New Dictionary(Of String, clsDTMMatching)
        For i = 1 To NumTri
            For j = 1 To 3
                i1 = j
                i2 = j + 1
                If i2 > 3 Then
                    i2 = 1
                End If
                key = clsDTMMatching.key(v(i1, i), v(i2, i))
                If (dic.ContainsKey(key)) Then

                    'trying to add a duplicate key
                    ntm = dic(key)
                    'set up triangle connections
                    E(j, i) = ntm.triNumber
                    E(ntm.sideNumber, ntm.triNumber) = i
                Else
                    key = clsDTMMatching.key(v(i1, i), v(i2, i))
                    ntm = New clsDTMMatching
                    ntm.sideNumber = j
                    ntm.triNumber = i
                    dic.Add(key, ntm)

                End If
            Next j
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds the mesh from 3D faces on the given layers. gather3DFaces returns a point list and
    ''' a triangle list of point indices, and the arrays are sized from their counts. Triangles are
    ''' reoriented as in readPointFile, and figureEdgeList then builds E.
    ''' </summary>
    Public Sub use3DFaces(ByVal layerList As List(Of String))
        Dim i As Integer
        Dim np As Integer
        Dim temp As Integer
        Dim zfpList As List(Of clsDTMFacePt)
        Dim ztList As List(Of clsDTMTriangle)
        Dim k As Integer
        np = 0
        resetArrays()
        guardPts(1) = 0
        guardPts(2) = 0
        guardPts(3) = 0
        guardPts(4) = 0
        ReDim boundaryPoints(0)
        gather3DFaces(layerList, zfpList, ztList)
        ' Capacity is the point count plus 1000, or 300 plus a third of the triangle count when
        ' that is larger. For example, 500 points and 6000 triangles give 2000 > 1500, so mxp =
        ' 2300.
        Dim mxp As Integer = zfpList.Count + 1000
        If ztList.Count / 3 > mxp Then
            mxp = 300 + ztList.Count / 3
        End If
        initDim(mxp)
        ' Entry 0 of the point list is skipped, so entry k becomes point k and nPoints is one less
        ' than the list count. Triangle indices from the list are used unchanged.
        For k = 1 To zfpList.Count - 1
            x(k) = zfpList(k).x
            y(k) = zfpList(k).y
            z(k) = zfpList(k).z
        Next k
        nPoints = zfpList.Count - 1
        np = 0
        For k = 0 To ztList.Count - 1
            np += 1
            v(1, np) = ztList(k).p1
            v(2, np) = ztList(k).p2
            v(3, np) = ztList(k).p3
            ' Each imported triangle starts visible.
            visible(np) = True
            If leftPoint(v(1, np), v(2, np), v(3, np)) < 0.0# Then
                temp = v(2, np)
                v(2, np) = v(3, np)
                v(3, np) = temp
            End If
        Next k
        NumTri = np

        figureEdgeList()

    End Sub
    ''' <summary>
    ''' Builds E from BELVETECGeom edge records. A first pass records for each undirected edge its
    ''' first triangle (Tri1) and the next triangle found on it (Tri2, 0 until then). A second pass
    ''' sets each side's E entry to whichever of the two is not the current triangle, which gives 0
    ''' on an outer edge.
    ''' </summary>
    Public Sub BELVETECFigureEdgeList()
        ' uses BELVETEC Geom
        Dim i As Integer

        Dim dic As New Dictionary(Of String, BELVETECGeom.edge)
        For i = 1 To NumTri
            Dim key1, key2, key3 As String

            'get three unique keys
            If v(1, i) < v(2, i) Then
                ' Keys put the smaller index first, so corners 12 and 7 give "7|12" from either
                ' triangle and both directions of an edge share one entry.
                key1 = v(1, i) & "|" & v(2, i)
            Else
                key1 = v(2, i) & "|" & v(1, i)
            End If
            If v(2, i) < v(3, i) Then
                key2 = v(2, i) & "|" & v(3, i)
            Else
                key2 = v(3, i) & "|" & v(2, i)
            End If
            ' Side numbering matches figureEdgeList: side 1 is corners 1–2, side 2 is corners 2–3
            ' and side 3 is corners 3–1.
            If v(1, i) < v(3, i) Then
                key3 = v(1, i) & "|" & v(3, i)
            Else
                key3 = v(3, i) & "|" & v(1, i)
            End If

            Dim edge1, edge2, edge3 As BELVETECGeom.edge
            'do edge 1
            If dic.ContainsKey(key1) = False Then
                edge1 = New BELVETECGeom.edge(v(1, i), v(2, i))
                edge1.Tri1 = i
                edge1.Tri2 = 0
                dic.Add(key1, edge1)
            Else
                dic.TryGetValue(key1, edge1)
                ' A third triangle on the same edge would replace Tri2.
                edge1.Tri2 = i
            End If
            'do edge 2
            If dic.ContainsKey(key2) = False Then
                edge2 = New BELVETECGeom.edge(v(2, i), v(3, i))
                edge2.Tri1 = i
                edge2.Tri2 = 0
                dic.Add(key2, edge2)
            Else
                dic.TryGetValue(key2, edge2)
                edge2.Tri2 = i
            End If
            'do edge 3
            If dic.ContainsKey(key3) = False Then
                edge3 = New BELVETECGeom.edge(v(1, i), v(3, i))
                edge3.Tri1 = i
                edge3.Tri2 = 0
                dic.Add(key3, edge3)
            Else
                dic.TryGetValue(key3, edge3)
                edge3.Tri2 = i
            End If
        Next
        ' Keys are rebuilt the same way, so each side finds the record made for it in the first
        ' pass.
        For i = 1 To NumTri
            Dim key1, key2, key3 As String
            'get three unique keys
            If (v(1, i) < v(2, i)) Then
                key1 = v(1, i) & "|" & v(2, i)
            Else
                key1 = v(2, i) & "|" & v(1, i)
            End If
            If (v(2, i) < v(3, i)) Then
                key2 = v(2, i) & "|" & v(3, i)
            Else
                key2 = v(3, i) & "|" & v(2, i)
            End If
            If (v(1, i) < v(3, i)) Then
                key3 = v(1, i) & "|" & v(3, i)
            Else
                key3 = v(3, i) & "|" & v(1, i)
            End If

            Dim edge1, edge2, edge3 As BELVETECGeom.edge
            'get the edges
            dic.TryGetValue(key1, edge1)
            dic.TryGetValue(key2, edge2)
            dic.TryGetValue(key3, edge3)

            If i = edge1.Tri1 Then
                E(1, i) = edge1.Tri2
            Else
                E(1, i) = edge1.Tri1
            End If

            If i = edge2.Tri1 Then
                E(2, i) = edge2.Tri2
            Else
                E(2, i) = edge2.Tri1
            End If

            If i = edge3.Tri1 Then
                E(3, i) = edge3.Tri2
            Else
                E(3, i) = edge3.Tri1
            End If

        Next
    End Sub
    ''' <summary>
    ''' Fills E from the shared edges of triangles 1 to NumTri, matching edges the same way as the
    ''' end of readPointFile. It must run after v is final and before
    ''' setVisibilityOfTriangleByBoundary walks E.
    ''' </summary>
    Public Sub figureEdgeList()
        Dim i1 As Integer
        Dim maxNeed As Integer
        Dim dic As New Dictionary(Of String, clsDTMMatching)
        Dim ntm As clsDTMMatching
        Dim key As String
        Dim i, j As Integer
        Dim i2 As Integer
        maxNeed = 0
        For i = 1 To NumTri
            For j = 1 To 3
                i1 = j
                i2 = j + 1
                If i2 > 3 Then
                    i2 = 1
                End If
                key = clsDTMMatching.key(v(i1, i), v(i2, i))
                If (dic.ContainsKey(key)) Then

                    'trying to add a duplicate key
                    ntm = dic(key)
                    'set up triangle connections
                    E(j, i) = ntm.triNumber
                    E(ntm.sideNumber, ntm.triNumber) = i
                Else
                    key = clsDTMMatching.key(v(i1, i), v(i2, i))
                    ntm = New clsDTMMatching
                    ntm.sideNumber = j
                    ntm.triNumber = i
                    dic.Add(key, ntm)

                End If
            Next j

        Next
    End Sub
    ''' <summary>
    ''' Inserts the boundary points loaded by readPointFile, wrapped in a new clsDTMBoundary0.
    ''' </summary>
    Public Function insertBoundary() As triangleBoundaryErrorCOndition
        Dim boundary As New clsDTMBoundary0
        boundary.points = boundaryPoints
        Return insertBoundary(boundary)
    End Function
    ''' <summary>
    ''' Allocates bdyNum with one zeroed entry per current triangle; ReDim without Preserve discards
    ''' earlier marks. A value of 0 marks a triangle not yet claimed by a boundary, so call this
    ''' once the triangles are final.
    ''' </summary>
    Public Sub dimensionBoundaryList()
        ReDim bdyNum(Me.NumTri)
    End Sub
    ''' <summary>
    ''' Marks every triangle inside the boundary with boundary.number. It marks one triangle per
    ''' boundary segment, then the inside neighbours of those, then flood-fills through unmarked
    ''' neighbours.
    ''' </summary>
    Public Sub setVisibilityOfTriangleByBoundary(ByVal boundary As clsDTMBoundary0)
        Dim starta As Integer
        Dim startb As Integer
        Dim sidet As Integer
        Dim sidep As Integer
        Dim isInside As Integer
        Dim j As Integer
        Dim a As Integer
        Dim b As Integer

        Dim tn As New List(Of Integer)
        Dim stack As New Stack(Of Integer)
        Dim neighbour As Integer
        Dim checker As Double
        ' checker flips the leftPoint sign for counter-clockwise boundaries, so a positive product
        ' always picks the triangle on the interior side of the segment.
        If boundary.CCW Then
            checker = -1
        Else
            checker = 1
        End If

        ' actualPoints holds consecutive path vertices from insertBoundaryLines. Pairs with equal
        ' ends occur where one segment's end was added and the next segment starts at the same
        ' point, and they are skipped.
        For j = 0 To boundary.actualPoints.Count - 1 - 1
            a = boundary.actualPoints(j)
            b = boundary.actualPoints(j + 1)
            If Not a = b Then
                Dim whichside As Integer
                Dim pList(3) As Integer

                ' BreakLine yields a triangle and side on the segment. The corner of that triangle
                ' not on the side shows which side of the segment it lies on; if it is outside,
                ' the neighbour across that side is marked instead.
                whichside = BreakLine(a, b, starta, startb)

                findPointsForSide(starta, startb, sidet, sidep)
                Dim l As Double
                findPointNotOnSide(starta, startb, isInside)

                l = leftPoint(sidet, sidep, isInside) * checker

                If l > 0.0# Then
                    bdyNum(starta) = boundary.number
                Else
                    starta = E(startb, starta)
                    bdyNum(starta) = boundary.number
                End If
                tn.Add(starta)
            End If
        Next j
        Dim indx As Integer
        Dim neigh As Integer
        Dim p1, p2 As Double

        'stack up the boundary triangles
        'check if neighbour is inside
        'if inside add to stack
        For Each neighbour In tn
            ' A neighbour of a boundary triangle is seeded only if an inside point of it passes
            ' boundary.InPoly, so the fill never starts outside the boundary.
            For indx = 1 To 3
                neigh = E(indx, neighbour)
                If Not bdyNum(neigh) = boundary.number Then
                    returnTriangleInsidePoint(neigh, p1, p2)
                    If boundary.InPoly(p1, p2) Then
                        bdyNum(neigh) = boundary.number
                        stack.Push(neigh)
                    End If
                End If
            Next
        Next
        'once stack is done
        'pop and check neighbours if boundry is 0 then add to stack
        'if triangle is already in boundary do nothing
        Do While stack.Count <> 0
            ' The fill only enters triangles still at 0. Triangles marked in the first pass
            ' therefore act as a wall along the boundary, and triangles claimed by other
            ' boundaries keep their number.
            neighbour = stack.Pop()
            For indx = 1 To 3
                neigh = E(indx, neighbour)
                If bdyNum(neigh) = 0 Then
                    bdyNum(neigh) = boundary.number
                    stack.Push(neigh)
                End If

            Next
        Loop
    End Sub
    ''' <summary>
    ''' Returns the error without touching the mesh if any boundary point lies in no triangle.
    ''' Otherwise it inserts the points and forces each boundary segment into the mesh as edges,
    ''' after setting duplicateScaled to duplicateTolerance.
    ''' </summary>
    Public Function insertBoundary(ByVal boundary As clsDTMBoundary0) As triangleBoundaryErrorCOndition
        duplicateScaled = duplicateTolerance
        Dim boLOK As triangleBoundaryErrorCOndition
        boLOK = boundaryOK(boundary.points)
        If Not boLOK = triangleBoundaryErrorCOndition.boundaryOK Then
            Return boLOK
        End If

        insertPointsFromFileList(boundary.points, False, True)
        insertBoundaryLines(boundary)
        Return triangleBoundaryErrorCOndition.boundaryOK
    End Function
    ''' <summary>
    ''' Walks each boundary segment from point i to i+1 (i from 1 to UBound − 1) and records in
    ''' actualPoints the vertices it passes through. BreakLine is called repeatedly from the current
    ''' start p1. On a result of 9, the returned side (p3, p4) decides how p1 advances; any other
    ''' result ends the segment by adding both ends.
    ''' </summary>
    Friend Sub insertBoundaryLines(ByVal boundary As clsDTMBoundary0)
        Dim i As Integer
        Dim p1 As Integer
        Dim p2 As Integer
        Dim ans As Integer
        Dim ic1 As Integer
        Dim ic2 As Integer
        Dim np As Integer

        Dim pointFound As Boolean
        Dim onSide As Integer
        Dim z As Double
        Dim doubledUp As Boolean
        Dim x1 As Double
        Dim y1 As Double
        Dim p3 As Integer
        Dim p4 As Integer
        Dim c1 As Boolean
        Dim c2 As Boolean
        boundary.actualPoints = New List(Of Integer)
        With boundary
            For i = 1 To UBound(.points, 1) - 1
                p1 = .points(i).PN
                p2 = .points(i + 1).PN
                clearBreakLines()
                pointFound = False
                Do While pointFound = False
                    ans = BreakLine(p1, p2, ic1, ic2)
                    ' The segment's point records the last triangle BreakLine returned for it.
                    .points(i).triNum = ic1
                    If ans = 9 Then
                        doubledUp = True
                        findPointsForSide(ic1, ic2, p3, p4)
                        ' If the returned side is the segment itself, the edge already exists and
                        ' the segment is done.
                        If isSide(p1, p2, p3, p4) Then
                            pointFound = True
                            boundary.actualPoints.Add(p1)
                            boundary.actualPoints.Add(p2)
                            Exit Do
                        End If

                        Dim c1v As Double
                        Dim c2v As Double

                        ' Colinear corners of the side become path vertices. If both lie on the
                        ' segment, the one with the larger colinear measure becomes the new start.
                        ' A single colinear corner is used only when its measure exceeds 0.001.
                        c1 = colinear(p1, p2, p3, c1v)
                        c2 = colinear(p1, p2, p4, c2v)

                        If c1 And c2 Then
                            If c2v > c1v Then
                                boundary.actualPoints.Add(p1)
                                p1 = p4
                                doubledUp = False
                            Else
                                boundary.actualPoints.Add(p1)
                                p1 = p3
                                doubledUp = False
                            End If
                        ElseIf c1 And c1v > 0.001 Then
                            boundary.actualPoints.Add(p1)
                            p1 = p3
                            doubledUp = False
                        ElseIf c2 And c2v > 0.001 Then
                            boundary.actualPoints.Add(p1)
                            p1 = p4
                            doubledUp = False
                        End If

                        ' Otherwise the segment's intersection with the side becomes a new point
                        ' tagged "BDY", with its height interpolated along the segment.
                        ' fixTrianglesPointOnSide gets that side and the new index nPoints, and
                        ' the walk continues from the new point.
                        If doubledUp Then
                            If myUtility.LineIntersectPts(x(p1), y(p1), x(p2), y(p2), x(p3), y(p3), x(p4), y(p4), x1, y1, False, smcontnum) Then
                                interpolateHeightForSection(p1, p2, x1, y1, z)
                                addOnePoint(x1, y1, z, "BDY")
                                np = Me.nPoints
                                fixTrianglesPointOnSide(x1, y1, ic1, ic2, np)
                                boundary.actualPoints.Add(p1)
                                p1 = np
                            End If
                        End If
                    Else
                        boundary.actualPoints.Add(p1)
                        boundary.actualPoints.Add(p2)
                        pointFound = True
                    End If
                Loop
            Next
        End With

    End Sub
    ''' <summary>
    ''' Returns pointOutSideTriangles as soon as one boundary point, checked from index 1 up, is in
    ''' no triangle according to triLoc. Slot 0 is not checked, and a boundary with no points
    ''' passes.
    ''' </summary>
    Friend Function boundaryOK(ByRef bdy() As clsPointBdy) As triangleBoundaryErrorCOndition
        Dim i As Integer
        Dim result As Integer
        result = 1
        For i = 1 To UBound(bdy)
            result = triLoc(bdy(i).X, bdy(i).Y, x, y, v, E, NumTri)
            If result = 0 Then
                'not inside any triangle
                Return triangleBoundaryErrorCOndition.pointOutSideTriangles
            End If
        Next
        Return triangleBoundaryErrorCOndition.boundaryOK
    End Function
End Class

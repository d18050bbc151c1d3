' Turns lightweight polylines, given either as a COM AcadLWPolyline or as a database Polyline,
' into lists of clsPolyGeometryIP points, and writes such lists back to a polyline. Each converter
' flattens the vertices into x,y pairs, appends the first point again when the polyline is closed,
' and reads each segment's bulge into 1-based arrays. It then emits every vertex followed by
' whatever its bulged segment yields: arc entries from computeIP, or chord points along the arc.
' Output lists are only appended to, and the point arrays used for write-back are read from index
' 1. Option Compare Text makes the "A" prefix test and the "unknown" search below
' case-insensitive.
Option Compare Text

Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports BricscadDb
Imports Bricscad.EditorInput
Partial Public Class clsACW

    ''' <summary>
    ''' Appends the polyline to IPS as vertices plus arc entries, then prunes it; pruning runs over
    ''' the whole list, so entries already in IPS before the call can be removed too. Arcs whose
    ''' absolute bulge exceeds maxbulge are split into four sub-arcs; straightTolerance is the
    ''' collinearity limit.
    ''' </summary>
    Public Shared Sub polyToCoords(ByVal poly As BricscadDb.AcadLWPolyline, ByRef IPS As List(Of clsPolyGeometryIP), ByVal maxbulge As Double, ByVal straightTolerance As Double)
        Dim i As Long
        Dim j As Integer
        Dim bulge As Double
        Dim ptCenter(3 - 1) As Double
        Dim radius As Double
        Dim startsp As Double
        Dim ic As Boolean
        Dim xc As Double
        Dim yc As Double
        Dim xe As Double
        Dim ye As Double
        Dim dblArcAngle As Double
        Dim guess As Double

        Dim acadCoords() As Double = poly.Coordinates
        Dim verts() As clsPolyGeometryIP

        If poly.Closed Then
            ' The closing segment becomes an ordinary last-to-first segment, and npts counts the
            ' repeated start point.
            ReDim Preserve acadCoords(UBound(acadCoords) + 2)
            acadCoords(UBound(acadCoords) - 1) = acadCoords(0)
            acadCoords(UBound(acadCoords)) = acadCoords(1)
        End If
        Dim npts As Long
        Dim index As Integer
        Dim tempPoint As clsPolyGeometryIP

        Dim saveBulge As Double
        ' For example, a closed square has 8 coordinates, 10 after the copy, so npts = 5.
        npts = (UBound(acadCoords) + 1) / 2
        ' bulges and verts are used from index 1. bulges(npts) is never written and stays 0, so
        ' the last vertex never starts an arc and verts(npts + 1) is never read.
        Dim bulges((npts)) As Double
        Dim debug As Boolean

        ReDim verts((npts))

        For i = 1 To npts
            verts((i)) = New clsPolyGeometryIP
        Next

        ' GetBulge takes 0-based vertex indexes, hence the i + 1 shift. A failing read is
        ' swallowed and leaves the bulge at 0, so that segment is treated as straight.
        For i = 0 To npts - 2
            Try
                bulges(i + 1) = poly.GetBulge(i)
                If bulges(i + 1) > 0 Then
                    verts(i + 1).ccwFlag = True   'ccw
                Else
                    verts(i + 1).ccwFlag = False  'cw
                End If
            Catch ex As Exception

            End Try

        Next i

        Dim pt1 As clsPolyGeometryIP
        index = -1
        For i = 1 To npts
            index = index + 1
            verts(i).x = acadCoords(index)
            index = index + 1
            verts(i).y = acadCoords(index)
        Next i

        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double

        ' Each vertex is emitted first, then the output for the segment that starts at it.
        For i = 1 To npts
            tempPoint = New clsPolyGeometryIP
            tempPoint.x = verts(i).x
            tempPoint.y = verts(i).y
            addIP(IPS, tempPoint)

            If Math.Abs(bulges(i)) > 0 Then
                Dim tcen(2) As Double
                x1 = verts((i)).x
                y1 = verts((i)).y
                x2 = verts((i + 1)).x
                y2 = verts((i + 1)).y
                ' A scalar bulge selects the private overload, which returns the centre and hands
                ' back the radius through the ByRef argument.
                tcen = f_plineArcCenter(x1, y1, x2, y2, 0, bulges(i), radius)
                ' Arcs with a radius of 0.01 or less add nothing; only their start vertex stays.
                If Math.Abs(radius) > 0.01 Then
                    If bulges(i) > 0 Then
                        ic = True
                    Else
                        ic = False
                    End If
                    ' With maxbulge = 0.5, a semicircle (bulge 1) is split. angtotal = 4·atan(1) =
                    ' π, so each of the four pieces spans π/4.
                    If Math.Abs(bulges(i)) > maxbulge Then
                        Dim angtotal As Double
                        Dim angsegment As Double
                        Dim tempps(5) As BelneNia
                        angtotal = 4 * Math.Atan(bulges(i))
                        angsegment = angtotal / 4
                        ' Starting from the bearing from the centre to the arc start, each step
                        ' subtracts a quarter of the signed included angle. sPBBandD places the
                        ' five points tempps(1..5) on the circle.
                        startsp = modPublics.myUtility.fGetBearRad(tcen(0), tcen(1), x1, y1)

                        tempps(1).X = x1
                        tempps(1).Y = y1

                        Dim bear As Double = startsp

                        For j = 1 To 4
                            bear = bear - angsegment
                            modPublics.myUtility.sPBBandD(tcen(0), tcen(1), bear, radius, tempps(j + 1).X, tempps(j + 1).Y)

                        Next

                        ' Each consecutive pair of points yields one arc entry at the xc, yc that
                        ' computeIP returns. The sub-arc end points themselves are not added.
                        For j = 1 To 4
                            computeIP(tempps(j).X, tempps(j).Y, tempps(j + 1).X, tempps(j + 1).Y, radius, ic, xc, yc, xe, ye)
                            tempPoint = New clsPolyGeometryIP
                            tempPoint.x = xc
                            tempPoint.y = yc
                            tempPoint.isArc = True
                            tempPoint.radius = radius
                            tempPoint.ccwFlag = ic
                            addIP(IPS, tempPoint)
                        Next

                    Else
                        computeIP(x1, y1, x2, y2, radius, ic, xc, yc, xe, ye)
                        tempPoint = New clsPolyGeometryIP
                        tempPoint.x = xc
                        tempPoint.y = yc
                        tempPoint.isArc = True
                        tempPoint.radius = radius
                        tempPoint.ccwFlag = ic

                        addIP(IPS, tempPoint)
                    End If
                End If

            End If

        Next i

        Dim testlist As New List(Of String)
        Dim IPC As String
        Dim distance As Double
        Dim totDistance As Double
        totDistance = 0
        Dim angle As Double
        debug = False
        If debug Then
            For i = 0 To IPS.Count - 1
                IPC = ""
                IPC = IPC & modPublics.myUtility.fPbFormat((IPS((i)).x), 15, 3)
                IPC = IPC & modPublics.myUtility.fPbFormat((IPS(i).y), 15, 3)

                If i < IPS.Count - 1 Then
                    distance = modPublics.myUtility.distance(IPS(i).x, IPS(i).y, IPS(i + 1).x, IPS(i + 1).y)
                    totDistance = totDistance + distance
                    angle = modPublics.myUtility.calcbearing(IPS(i).x, IPS(i).y, IPS(i + 1).x, IPS(i + 1).y)

                    IPC = IPC & modPublics.myUtility.fPbFormat(distance, 15, 3)
                    IPC = IPC & modPublics.myUtility.fPbFormat(fRadToDecDeg(angle), 12, 4)

                    IPC = IPC & modPublics.myUtility.fPbFormat(IPS((i)).radius, 15, 3)
                End If
                testlist.Add(IPC)
            Next i
            testlist.Add("distance  " & totDistance)


        End If
        Dim offset As Boolean
        Dim totalDistance As Double
        Dim angles(3 - 1) As Double
        Dim k As Integer
        Dim cnt As Integer

        Dim segus(IPS.Count) As Integer
        Dim tempAngle As Double
        ' First pruning pass: a straight entry lying within 0.001 of the entry before it is
        ' marked. Arc entries are never tested.
        For k = 2 To IPS.Count - 1
            If IPS(k).isArc = False Then
                tempAngle = modPublics.myUtility.distance(IPS(k - 1).x, IPS(k - 1).y, IPS(k).x, IPS(k).y)

                If Math.Abs(tempAngle) < 0.001 Then
                    ' At the end of the list the previous entry is marked instead, so the final
                    ' point survives.
                    If k = IPS.Count - 1 Then
                        segus(k - 1) = 1
                    Else
                        segus(k) = 1
                    End If

                End If
            End If
        Next k


        ' Removal runs from the highest index down so pending indexes don't shift. Index 0 is
        ' never removed.
        For k = UBound(segus) To 1 Step -1
            If segus(k) = 1 Then
                IPS.RemoveAt(k)
            End If
        Next k
        ReDim segus(IPS.Count)
        ' Second pruning pass: every mark is decided before any removal, so each test uses the
        ' unpruned neighbours. The first and last entries are never tested.
        For k = 1 To IPS.Count - 2
            If IPS(k).isArc = False Then

                totalDistance = 0
                ' lPerp's result comes back in tempAngle and is compared against
                ' straightTolerance. Below it, the middle point counts as lying on the line
                ' through its neighbours.
                lPerp(IPS(k - 1).x, IPS(k - 1).y, IPS((k + 1)).x, IPS((k + 1)).y, IPS((k)).x, IPS(k).y, tempAngle)

                If Math.Abs(tempAngle) < straightTolerance Then
                    segus(k) = 1
                End If
            End If
        Next k


        For k = UBound(segus) To 1 Step -1
            If segus(k) = 1 Then
                IPS.RemoveAt(k)
            End If
        Next k



        If debug Then
            testlist.Add(" ")
            testlist.Add(" ")
            totDistance = 0
            For i = 0 To IPS.Count - 1
                IPC = ""
                IPC = IPC & modPublics.myUtility.fPbFormat((IPS((i)).x), 15, 3)
                IPC = IPC & modPublics.myUtility.fPbFormat((IPS(i).y), 15, 3)

                If i < IPS.Count - 1 Then
                    distance = modPublics.myUtility.distance(IPS(i).x, IPS(i).y, IPS(i + 1).x, IPS(i + 1).y)
                    totDistance = totDistance + distance
                    angle = modPublics.myUtility.calcbearing(IPS(i).x, IPS(i).y, IPS(i + 1).x, IPS(i + 1).y)

                    IPC = IPC & modPublics.myUtility.fPbFormat(distance, 15, 3)
                    IPC = IPC & modPublics.myUtility.fPbFormat(fRadToDecDeg(angle), 12, 4)

                    IPC = IPC & modPublics.myUtility.fPbFormat(IPS((i)).radius, 15, 3)
                    IPC = IPC & " " & segus(i).ToString
                End If
                testlist.Add(IPC)

            Next i
            testlist.Add("distance  " & totDistance)
            System.IO.File.WriteAllLines(zdat.filePaths.datafolder & "polytest.txt", testlist.ToArray)
        End If
    End Sub

    ''' <summary>
    ''' Appends vertices to IPS and replaces each bulged segment by points on the arc. The points
    ''' are spaced so that each chord stays within arcToChord of the arc. The added points are plain
    ''' entries, not arc entries.
    ''' </summary>
    Public Shared Sub polyToCoordsCheckArcs(ByVal poly As BricscadDb.AcadLWPolyline, ByRef IPS As List(Of clsPolyGeometryIP), ByVal arcToChord As Double)
        Dim i As Long
        Dim ptCenter(3 - 1) As Double
        Dim radius As Double
        Dim startsp As Double
        Dim ic As Boolean
        Dim xc As Double
        Dim yc As Double
        Dim xe As Double
        Dim ye As Double
        Dim dblArcAngle As Double
        Dim guess As Double

        Dim acadCoords() As Double = poly.Coordinates
        Dim verts() As clsPolyGeometryIP

        If poly.Closed Then
            ReDim Preserve acadCoords(UBound(acadCoords) + 2)
            acadCoords(UBound(acadCoords) - 1) = acadCoords(0)
            acadCoords(UBound(acadCoords)) = acadCoords(1)
        End If
        Dim npts As Long
        Dim index As Integer
        Dim tempPoint As clsPolyGeometryIP

        Dim saveBulge As Double
        npts = (UBound(acadCoords) + 1) / 2
        Dim bulges((npts)) As Double
        Dim debug As Boolean

        ReDim verts((npts))

        For i = 1 To npts
            verts((i)) = New clsPolyGeometryIP
        Next

        For i = 0 To npts - 2
            Try
                bulges(i + 1) = poly.GetBulge(i)
                If bulges(i + 1) > 0 Then
                    verts(i + 1).ccwFlag = True   'ccw
                Else
                    verts(i + 1).ccwFlag = False  'cw
                End If
            Catch ex As Exception

            End Try

        Next i

        index = -1
        For i = 1 To npts
            index = index + 1
            verts(i).x = acadCoords(index)
            index = index + 1
            verts(i).y = acadCoords(index)
        Next i

        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double

        For i = 1 To npts
            tempPoint = New clsPolyGeometryIP
            tempPoint.x = verts(i).x
            tempPoint.y = verts(i).y
            addIP(IPS, tempPoint)



            ' With arcToChord at 0.001 or less, arcs are not densified and only vertices are
            ' emitted.
            If arcToChord > 0.001 Then
                If Math.Abs(bulges(i)) > 0 Then
                    Dim tcen(2) As Double
                    x1 = verts((i)).x
                    y1 = verts((i)).y
                    x2 = verts((i + 1)).x
                    y2 = verts((i + 1)).y
                    tcen = f_plineArcCenter(x1, y1, x2, y2, 0, bulges(i), radius)
                    If Math.Abs(radius) > 0.01 Then
                        If bulges(i) > 0 Then
                            ic = True
                        Else
                            ic = False
                        End If

                        Dim Included_Angle As Double = 4 * Math.Atan(bulges(i))
                        ' The angle whose chord has a sagitta of arcToChord: s = r(1 − cos(θ/2))
                        ' gives θ = 2·acos(1 − s/r). For r = 10 and s = 0.1, θ ≈ 0.2831 rad.
                        Dim tempAngle As Double = 2 * arcCos(1 - arcToChord / radius)
                        Dim faktisk As Double = Math.Abs(radius * tempAngle)
                        Dim includedAbs As Double = Math.Abs(Included_Angle * radius)
                        ' Part count from arc lengths. A semicircle of radius 10 is 31.416 long,
                        ' and 31.416 / 2.831 ≈ 11.1, so 11 parts. CInt rounds, so a very short arc
                        ' gives 0, which the next line raises to 1.
                        Dim numOfParts As Integer = CInt(includedAbs / faktisk)
                        If numOfParts * includedAbs < faktisk Then numOfParts += 1

                        ' Included_Angle keeps its sign and becomes the per-part step, π/11 in the
                        ' example.
                        Included_Angle /= numOfParts

                        startsp = modPublics.myUtility.fGetBearRad(tcen(0),
                                tcen(1),
                                x1,
                                y1)

                        Dim tempps((numOfParts + 5)) As BelneNia
                        tempps((1)).X = x1
                        tempps((1)).Y = y1

                        Dim bear As Double = startsp

                        ' The last step lands on the arc end. The next vertex is then dropped by
                        ' addIP when it matches within 0.0001.
                        For j As Integer = 1 To numOfParts
                            bear = bear - Included_Angle
                            modPublics.myUtility.sPBBandD(tcen(0), tcen(1), bear, radius, tempps((j + 1)).X, tempps((j + 1)).Y)
                            tempPoint = New clsPolyGeometryIP
                            tempPoint.x = tempps((j + 1)).X
                            tempPoint.y = tempps((j + 1)).Y
                            addIP(IPS, tempPoint)
                        Next
                    End If
                End If

            End If
        Next i

        Dim testlist As New List(Of String)
        Dim IPC As String
        Dim distance As Double
        Dim totDistance As Double
        totDistance = 0
        Dim angle As Double
        debug = False
        If debug Then
            For i = 0 To IPS.Count - 1
                IPC = ""
                IPC = IPC & modPublics.myUtility.fPbFormat((IPS((i)).x), 15, 3)
                IPC = IPC & modPublics.myUtility.fPbFormat((IPS(i).y), 15, 3)

                If i < IPS.Count - 1 Then
                    distance = modPublics.myUtility.distance(IPS(i).x, IPS(i).y, IPS(i + 1).x, IPS(i + 1).y)
                    totDistance = totDistance + distance
                    angle = modPublics.myUtility.calcbearing(IPS(i).x, IPS(i).y, IPS(i + 1).x, IPS(i + 1).y)

                    IPC = IPC & modPublics.myUtility.fPbFormat(distance, 15, 3)
                    IPC = IPC & modPublics.myUtility.fPbFormat(fRadToDecDeg(angle), 12, 4)
                    IPC = IPC & modPublics.myUtility.fPbFormat(IPS((i)).radius, 15, 3)
                End If
                testlist.Add(IPC)
            Next i
            testlist.Add("distance  " & totDistance)


        End If
    End Sub

    ''' <summary>
    ''' Appends ipPoint unless it matches the list's last entry within 0.0001 in both x and y. Only
    ''' the last entry is checked, so earlier duplicates are still allowed.
    ''' </summary>
    Public Shared Sub addIP(ByVal ips As List(Of clsPolyGeometryIP),
                  ByVal ipPoint As clsPolyGeometryIP)
        If ips.Count = 0 Then
            ips.Add(ipPoint)
            Exit Sub
        End If
        Dim lastIP As Integer = ips.Count - 1
        If Math.Abs(ipPoint.x - ips(lastIP).x) < 0.0001 Then
            If Math.Abs(ipPoint.y - ips(lastIP).y) < 0.0001 Then
                Exit Sub
            End If
        End If

        ips.Add(ipPoint)
    End Sub

    ''' <summary>
    ''' Database-Polyline form of the vertex/arc conversion. Points are added with IPS.Add, so no
    ''' duplicate filtering happens. Returns False as soon as an arc exceeds maxbulge when
    ''' exitIfMaxExceeded is set; entries added before that stay in IPS.
    ''' </summary>
    Public Shared Function polyToCoords(ByVal poly As Polyline, ByRef IPS As List(Of clsPolyGeometryIP),
                                    ByVal maxbulge As Double, ByVal exitIfMaxExceeded As Boolean, ByVal removeColinear As Boolean) As Boolean

        Dim i As Long
        Dim j As Integer
        Dim bulge As Double
        Dim ptCenter(3 - 1) As Double
        Dim radius As Double
        Dim startsp As Double
        Dim ic As Boolean
        Dim xc As Double
        Dim yc As Double
        Dim xe As Double
        Dim ye As Double
        Dim dblArcAngle As Double
        Dim guess As Double

        ' Vertex points are packed into the same flat x,y layout that Coordinates gives in the COM
        ' form.
        Dim coords(2 * poly.NumberOfVertices - 1) As Double
        Dim acadCoords() As Double

        Dim index As Integer = -1

        For i = 0 To poly.NumberOfVertices - 1
            index = index + 1
            coords(index) = poly.GetPoint2dAt(i).X
            index = index + 1
            coords(index) = poly.GetPoint2dAt(i).Y
        Next

        If poly.Closed Then
            ReDim Preserve coords(UBound(coords) + 2)
            coords(UBound(coords) - 1) = coords(0)
            coords(UBound(coords)) = coords(1)
        End If
        Dim npts As Long
        Dim tempPoint As clsPolyGeometryIP
        Dim verts() As clsPolyGeometryIP

        Dim saveBulge As Double
        npts = (UBound(coords) + 1) / 2
        Dim bulges((npts)) As Double

        ReDim verts((npts))

        For i = 1 To npts
            verts((i)) = New clsPolyGeometryIP
        Next

        For i = 0 To npts - 2
            Try
                ' GetBulgeAt is 0-based, like GetBulge above.
                bulges(i + 1) = poly.GetBulgeAt(i)
                If bulges(i + 1) > 0 Then
                    verts(i + 1).ccwFlag = True   'ccw
                Else
                    verts(i + 1).ccwFlag = False  'cw
                End If
            Catch ex As Exception

            End Try

        Next i

        index = -1
        For i = 1 To npts
            index = index + 1
            verts(i).x = coords(index)
            index = index + 1
            verts(i).y = coords(index)
        Next i

        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double

        For i = 1 To npts
            tempPoint = New clsPolyGeometryIP
            tempPoint.x = verts(i).x
            tempPoint.y = verts(i).y
            ' Each vertex goes in first, followed by the output of its bulged segment.
            IPS.Add(tempPoint)

            If Math.Abs(bulges(i)) > 0 Then
                Dim tcen(2) As Double
                x1 = verts((i)).x
                y1 = verts((i)).y
                x2 = verts((i + 1)).x
                y2 = verts((i + 1)).y
                tcen = f_plineArcCenter(x1, y1, x2, y2, 0, bulges(i), radius)
                If Math.Abs(radius) > 0.01 Then
                    If bulges(i) > 0 Then
                        ic = True
                    Else
                        ic = False
                    End If
                    ' This check comes after the radius test, so tiny-radius arcs never trigger
                    ' the early False.
                    If Math.Abs(bulges(i)) > maxbulge Then
                        If exitIfMaxExceeded Then
                            Return False
                        End If

                        Dim angtotal As Double
                        Dim angsegment As Double
                        Dim tempps(5) As BelneNia
                        angtotal = 4 * Math.Atan(bulges(i))
                        angsegment = angtotal / 4
                        startsp = modPublics.myUtility.fGetBearRad(tcen(0), tcen(1), x1, y1)

                        tempps(1).X = x1
                        tempps(1).Y = y1

                        Dim bear As Double = startsp

                        For j = 1 To 4
                            bear = bear - angsegment
                            modPublics.myUtility.sPBBandD(tcen(0), tcen(1), bear, radius, tempps(j + 1).X, tempps(j + 1).Y)

                        Next

                        For j = 1 To 4
                            computeIP(tempps(j).X, tempps(j).Y, tempps(j + 1).X, tempps(j + 1).Y, radius, ic, xc, yc, xe, ye)
                            tempPoint = New clsPolyGeometryIP
                            tempPoint.x = xc
                            tempPoint.y = yc
                            tempPoint.isArc = True
                            tempPoint.radius = radius
                            tempPoint.ccwFlag = ic
                            IPS.Add(tempPoint)
                        Next

                    Else
                        computeIP(x1, y1, x2, y2, radius, ic, xc, yc, xe, ye)
                        tempPoint = New clsPolyGeometryIP
                        tempPoint.x = xc
                        tempPoint.y = yc
                        tempPoint.isArc = True
                        tempPoint.radius = radius
                        tempPoint.ccwFlag = ic

                        IPS.Add(tempPoint)
                    End If
                End If

            End If

        Next i
        ' Only the collinear pass exists here, with a fixed limit of 0.00001 and no zero-length
        ' pass. Marks are again collected before removal, and removal runs from the top down.
        If removeColinear Then
            Dim k As Integer

            Dim segus(IPS.Count) As Integer
            Dim tempAngle As Double

            For k = 1 To IPS.Count - 2
                If IPS(k).isArc = False Then
                    lPerp(IPS(k - 1).x, IPS(k - 1).y, IPS((k + 1)).x, IPS((k + 1)).y, IPS((k)).x, IPS(k).y, tempAngle)
                    If Math.Abs(tempAngle) < 0.00001 Then
                        segus(k) = 1
                    End If
                End If
            Next k


            For k = UBound(segus) To 1 Step -1
                If segus(k) = 1 Then
                    IPS.RemoveAt(k)
                End If
            Next k
        End If

        ' True means every arc was processed.
        Return True
    End Function
    ''' <summary>
    ''' Finds the centre of a circle of signed radius rad through both points, written into cen(0)
    ''' and cen(1), and returns the signed included angle in arcangle. Returns False with arcangle =
    ''' 0 when the chord is longer than the diameter, including rad = 0 with distinct points; cen is
    ''' then left untouched.
    ''' </summary>
    Public Shared Function f_plineArcCenter(ByVal x1 As Double, ByVal y1 As Double,
         ByVal x2 As Double, ByVal y2 As Double,
         ByVal rad As Double, ByVal cen() As Double, ByRef arcangle As Double) As Boolean
        Dim len As Double
        Dim startsp As Double
        Dim halfLen As Double
        Dim x2disp As Double
        Dim y2disp As Double
        Dim dblOffset As Double
        Dim dblrtt As Double
        Dim sign As Double

        len = modUtilStandard.myutilities.distance(x1, y1, x2, y2)
        halfLen = len * 0.5
        x2disp = (x1 + x2) * 0.5
        y2disp = (y1 + y2) * 0.5

        ' Squared distance from the chord midpoint to the centre. For points 10 apart and rad = 5,
        ' this is 25 − 25 = 0.
        dblOffset = rad * rad - halfLen * halfLen

        If (dblOffset < 0) Then
            arcangle = 0
            Return False
        End If
        dblrtt = Math.Sqrt(dblOffset)
        startsp = modUtilStandard.myutilities.calcbearing(x1, y1, x2, y2)
        sign = System.Math.Sign(rad)

        ' In that example the angle is 2·acos(0) = π, with the radius's sign; rad = −5 gives −π.
        arcangle = 2 * Math.Acos(dblrtt / Math.Abs(rad)) * sign

        ' The sign of rad picks which side of the chord the centre lies on: π/2 is added to or
        ' subtracted from the chord bearing.
        If rad > 0 Then
            startsp = startsp + 1.570796326794895
            modUtilStandard.myutilities.sPBBandD(x2disp, y2disp, startsp, dblrtt, cen(0), cen(1))
        Else
            startsp = startsp - 1.570796326794895
            modUtilStandard.myutilities.sPBBandD(x2disp, y2disp, startsp, dblrtt, cen(0), cen(1))
        End If

        Return True

    End Function

    ''' <summary>
    ''' Returns the centre {x, y, Z} of a bulged segment and sets rad through the ByRef argument. B
    ''' must be non-zero, since 1/B is used.
    ''' </summary>
    Private Shared Function f_plineArcCenter(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal Z As Double, ByVal B As Double, ByRef rad As Double)
        Dim p(2) As Double
        Dim chordLength As Double = Math.Sqrt((x1 - x2) ^ 2 + (y1 - y2) ^ 2)
        ' The radius comes from the chord length and the bulge. For a chord of 10 and B = 1:
        ' 0.25·10·(1 + 1) = 5.
        rad = Math.Abs(0.25 * chordLength * (B + 1 / B))
        Dim Slope As Double = f_slope(x1, y1, x2, y2)
        ' From the midpoint, the centre lies at distance r minus the sagitta (c·|B|/2) along the
        ' chord's left normal for a positive B, and the right normal for a negative one. With B =
        ' 1 that distance is 5 − 5 = 0, so the centre is the midpoint.
        p(0) = (x1 + x2) / 2 - Math.Sign(B) * (rad - chordLength * Math.Abs(B) * 0.5) * Math.Sin(Slope)
        p(1) = (y1 + y2) / 2 + Math.Sign(B) * (rad - chordLength * Math.Abs(B) * 0.5) * Math.Cos(Slope)
        p(2) = Z
        Return p


    End Function

    ''' <summary>
    ''' Direction from the first point to the second, counterclockwise from the +x axis, in the
    ''' range [0, 2π).
    ''' </summary>
    Private Shared Function f_slope(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Dim angle As Double

        Dim ang As Double
        ang = 3.14159265358979

        ' Vertical and horizontal chords are handled separately to avoid dividing by zero.
        ' Coincident points fall into the vertical branch and give π/2.
        If x2 = x1 Then 'Avoiding division by 0
            If y1 > y2 Then
                angle = (ang * 3) / 2
            Else
                angle = ang / 2
            End If


        ElseIf y2 = y1 Then 'Avoiding division by 0
            If x1 > x2 Then
                angle = ang
            Else
                angle = 0
            End If


        Else
            ' Atan only covers −π/2 to π/2, so the result is moved into the right quadrant. For
            ' (0,0) to (−1,1), atan(−1) = −π/4, plus π gives 3π/4.
            angle = Math.Atan((y2 - y1) / (x2 - x1))
            If (x2 - x1 < 0 And y2 - y1 > 0) Then
                angle = angle + ang
            ElseIf (x2 - x1 < 0 And y2 - y1 < 0) Then
                angle = angle + ang
            ElseIf (x2 - x1 > 0 And y2 - y1 < 0) Then
                angle = angle + (ang * 2)
            End If
        End If

        Return angle

    End Function


    ''' <summary>
    ''' Writes the points of IPS, read from index 1, into the polyline. If the vertex count changes,
    ''' the polyline is replaced by a new one in model space that carries over only the layer.
    ''' Because poly is ByRef, the caller then holds the new object.
    ''' </summary>
    Public Shared Sub coordsToPoly(ByRef poly As AcadLWPolyline, ByVal IPS() As clsPolyGeometryIP)
        Dim n As Integer
        Dim coords As Object
        Dim tagus As New clsIgnoreObjectModify

        coords = poly.Coordinates
        ' Number of vertices the polyline has now.
        n = (UBound(coords) + 1) / 2

        ' IPS is read from index 1, so UBound(IPS) equals the point count.
        If n = UBound(IPS) Then
            Call IPStoCoords(IPS, coords)
            poly.Coordinates = coords
            poly.Update()
        Else
            Call IPStoCoords(IPS, coords)
            Dim layerName As String = poly.Layer
            ' Deleting and re-adding is how the vertex count changes; only the layer name is saved
            ' beforehand.
            poly.Delete()
            poly = acadDWG().ModelSpace.AddLightWeightPolyline(coords)
            poly.Layer = layerName
            Call poly.Update()

        End If
        ' The clsIgnoreObjectModify instance made at entry spans the whole edit, and
        ' resetIgnoreSetting is called once it is written.
        tagus.resetIgnoreSetting()

    End Sub
    ''' <summary>
    ''' Flattens the points from index 1 into x,y pairs; element 0 is not read. For example,
    ''' IPS(0..3) gives coords(0..5) holding three points.
    ''' </summary>
    Public Shared Sub IPStoCoords(ByVal IPS() As clsPolyGeometryIP, ByRef coords() As Double)
        Dim i As Integer
        Dim index As Integer

        index = -1
        ReDim coords(2 * UBound(IPS) - 1)
        For i = 1 To UBound(IPS)
            index = index + 1
            coords(index) = IPS(i).x
            index = index + 1
            coords(index) = IPS(i).y
        Next i

    End Sub
    ''' <summary>
    ''' position is 1-based: position 3 reads coords(4) and coords(5).
    ''' </summary>
    Public Shared Sub returnVertexXY(ByVal position As Integer, ByVal coords() As Double, ByRef x As Double, ByRef y As Double)
        Dim p As Integer
        p = (position - 1) * 2
        x = coords(p)
        y = coords(p + 1)
    End Sub

    ''' <summary>
    ''' Reads the "_A_A" XData of the polyline. A string entry of the form "A|n" with n &gt; 0 gives
    ''' True and sets alignmentID to n; "A|0" gives False and alignmentID = 0. Without a matching
    ''' entry, alignmentID is left unchanged and the result is False.
    ''' </summary>
    Public Shared Function polyLineIsAnAlignment(ByVal poly As AcadLWPolyline, ByRef alignmentID As Integer) As Boolean
        Dim typeID As Object = Nothing
        Dim info As Object = Nothing

        poly.GetXData("_A_A", typeID, info)
        If typeID Is Nothing Then
            polyLineIsAnAlignment = False
        Else
            For i As Integer = 0 To UBound(typeID)
                ' 1000 is the XData group code for a string value.
                If typeID(i) = 1000 Then
                    Dim txt As String = info(i)
                    ' Every string entry is checked, so the last matching one decides the result.
                    If Mid(txt, 1, 1) = "A" Then
                        Dim idtoks As String() = Split(txt, "|")
                        Try
                            ' Val reads the numeric text after the first "|", e.g. "A|12" gives
                            ' 12. A missing second token throws, and the exception is swallowed,
                            ' leaving that entry without effect.
                            alignmentID = CInt(Val(idtoks(1)))
                            If alignmentID > 0 Then
                                polyLineIsAnAlignment = True
                            Else
                                polyLineIsAnAlignment = False
                                alignmentID = 0
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' Appends the current call stack, with file information, to output one frame per string. The
    ''' first frame is stackTrace itself.
    ''' </summary>
    Public Shared Sub stackTrace(ByVal output As List(Of String))
        Dim trace As System.Diagnostics.StackTrace
        trace = New System.Diagnostics.StackTrace(True)
        Dim traceback As New List(Of String)
        For x As Integer = 0 To trace.FrameCount - 1
            Dim temp As String = trace.GetFrame(x).ToString
            traceback.Add(temp)
            ' The frame whose text contains "unknown" is still added before collection stops.
            If InStr(temp, "unknown") > 0 Then
                Exit For
            End If
        Next
        output.AddRange(traceback)

    End Sub
    ''' <summary>
    ''' Returns a text entity's alignment point and its rotation turned into an angle measured from
    ''' the Y axis.
    ''' </summary>
    Public Shared Sub getTextPosition(ByVal objID As ObjectId,
                                     ByRef point As Point3d,
                                     ByRef angle As Double)
        ' The second argument also lets erased objects be opened. The object is disposed in
        ' Finally even if the cast below fails.
        Dim ent As DBObject = objID.Open(OpenMode.ForRead, True)
        Try
            ' Throws if the object is not DBText.
            Dim txt As DBText = ent
            point = txt.AlignmentPoint
            ' Rotation runs counterclockwise from the X axis; π/2 minus it measures clockwise from
            ' the Y axis. Rotation 0 gives π/2, and rotation π/2 gives 0, before FixBearing is
            ' applied.
            angle = 1.570796326794895 - txt.Rotation
            Call FixBearing(angle)
        Finally
            If ent IsNot Nothing Then
                ent.Dispose()
            End If
        End Try
    End Sub
End Class

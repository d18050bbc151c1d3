' Edits, draws and fans out the horizontal alignment held in the 1-based arrays HorizAlignIntPt
' (intersection points) and expandPt (expanded tangent, curve and spiral elements). insertPoint
' places a chainage on a tangent, splices a new plain IP into the IP array, then rebuilds and
' saves in the order makeAlign, expandAlign, saveAlignment. gradingChList calls createFan at
' element joints, and createFan appends rays of clsSection2 to a caller's list. The two draw
' functions build a lightweight polyline, dropping repeated vertices through newisdifferent, and
' add it to model space under a document lock and transaction while a clsIgnoreObjectModify
' instance is held, which they reset afterwards.
Option Compare Text
Option Explicit On
Option Strict On
Imports Teigha.DatabaseServices
Imports Teigha.DatabaseServices.TransactionManager
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports BricscadDb
Imports Bricscad.Windows
Imports acApp = Bricscad.ApplicationServices.Application
Partial Public Class clsMyAlignment

    Public Sub insertPoint(chainage As Double)
        Dim iX, iY, inBound, outbound As Double
        Dim segNum, direction As Integer, tol As Double
        tol = 0.0
        ' Only the coordinates iX, iY of the chainage are used below; the other outputs are
        ' ignored.
        pointSegLocation(chainage, tol, iX, iY, inBound, outbound, direction, segNum)

        Dim intoseg As Integer = 0
        For i = 1 To UBound(expandPt)
            Dim sequenceCode As String = expandPt(i).sequenceCode
            If sequenceCode = "TANGENT" Then
                tol = SmallNum
                ' The point is inserted only if its chainage lies on a tangent element within
                ' SmallNum. Chainages inside curves or spirals leave the alignment unchanged.
                If inBetweenWithTolerance(chainage, expandPt(i).startChainage, expandPt(i).EndChainage, tol) Then
                    intoseg = i
                    Exit For
                End If
            Else
            End If
        Next
        If intoseg > 0 Then
            ' Find the IP leg that holds the point, so intoseg becomes an IP index.
            Dim bestExcess As Double = Double.MaxValue
            For k = 1 To UBound(HorizAlignIntPt) - 1
                ' The excess is how far the path from IP k through the point to IP k+1 exceeds the
                ' leg itself. By the triangle inequality it is zero for a point on the leg:
                ' A(0,0), B(10,0), P(4,0) gives 4+6-10 = 0. The smallest excess picks the leg.
                Dim excess As Double = myUtility.distance(HorizAlignIntPt(k).IntPtX, HorizAlignIntPt(k).IntPtY, iX, iY) _
                    + myUtility.distance(iX, iY, HorizAlignIntPt(k + 1).IntPtX, HorizAlignIntPt(k + 1).IntPtY) _
                    - myUtility.distance(HorizAlignIntPt(k).IntPtX, HorizAlignIntPt(k).IntPtY, HorizAlignIntPt(k + 1).IntPtX, HorizAlignIntPt(k + 1).IntPtY)
                If excess < bestExcess Then
                    bestExcess = excess
                    intoseg = k
                End If
            Next
            ' With fewer than two IPs the loop never runs, bestExcess stays at its start value,
            ' and nothing is inserted.
            If bestExcess = Double.MaxValue Then intoseg = 0
        End If
        If intoseg > 0 Then
            Dim leng As Integer
            ' insert the point within the horizontal alignment
            Dim newList As New List(Of HorizAlignIntPtTYP)

            ' Copying starts at index 1 because slot 0 is not used. The new IP goes right after IP
            ' intoseg, between the two ends of the chosen leg.
            For i = 1 To UBound(HorizAlignIntPt)
                newList.Add(HorizAlignIntPt(i))
                If i = intoseg Then
                    Dim newPTTYP As New HorizAlignIntPtTYP
                    newPTTYP.IntPtX = iX
                    newPTTYP.IntPtY = iY
                    ' Zero radius and zero transition lengths make the new IP a plain angle point
                    ' with no curve or spirals.
                    newPTTYP.radius = 0
                    newPTTYP.LengthTransIn = 0
                    newPTTYP.LengthTransOut = 0
                    newList.Add(newPTTYP)
                End If
            Next
            ' ReDim without Preserve clears the array, but every slot from 1 to Count is refilled
            ' from newList.
            ReDim HorizAlignIntPt(newList.Count)
            For i = 1 To newList.Count
                HorizAlignIntPt(i) = newList.Item(i - 1)
            Next
            ' Each step depends on the previous one: the IPs are rebuilt into elements, expanded
            ' into expandPt, and then saved.
            makeAlign(leng)
            expandAlign()
            saveAlignment()
        End If
    End Sub

    Public Function isClockWise() As Integer
        ' Open alignments return 0. Closed ones return 1 or -1 from the sign of the sampled
        ' polygon's area in clsPoly, and a zero area gives -1.
        If closed() = False Then Return 0
        Dim cwPoly As New clsPoly

        Dim increment As Double = 0.1
        Dim atEnd As Boolean = False
        Dim stc, enc As Double
        Dim cX, cY, cZ As Double

        stc = startingStation : enc = endingStation
        If CInt((enc - stc) / increment) > 10000 Then increment = (enc - stc) / 100000

        While atEnd = False
            pointLocation(stc, 0, cX, cY, cZ)
            cwPoly.AddPoints(cX, cY, 0, "")
            stc += increment
            ' Sampling stops once stc passes enc, so the last sample is at or before the ending
            ' station. forceClose then joins it back to the first.
            If stc > enc Then atEnd = True
        End While
        cwPoly.forceClose()
        If cwPoly.area > 0 Then
            Return 1
        Else
            Return -1
        End If

    End Function

    Public Sub gradingChList(chainages As List(Of clsSection2), angleInc As Double)
        Dim startc, endc As Double
        ' A fan is built at the end chainage of each element except the last, spanning XsectTol
        ' past the joint, so a change of bearing there is covered by rays.
        For i = 1 To UBound(expandPt) - 1
            startc = expandPt(i).EndChainage
            createFan(startc, startc + XsectTol, chainages, angleInc)
        Next
        ' A closed alignment also gets a fan from ending to starting station across the closing
        ' joint.
        If closed() Then
            startc = endingStation
            endc = startingStation
            createFan(startc, endc, chainages, angleInc)
        End If
    End Sub

    Public Sub createFan(chainage1 As Double, chainage2 As Double, chainages As List(Of clsSection2), angleincDeg As Double)
        Dim srcX As Double, srcY As Double, srcZ As Double
        Dim pt1X As Double, pt1Y As Double, pt1Z As Double
        Dim pt2X As Double, pt2Y As Double, pt2Z As Double
        Dim currentChainage As Double, bearingTo2 As Double, angle1to2 As Double
        Dim testingX As Double, testingY As Double
        Dim distancefan As Double = 10
        Dim angleDirection As Double
        Dim angleinc As Double = fDegToRadians(angleincDeg)
        Dim currentBearing As Double, testBearing As Double

        'if chainage1 > chainage2 then we have a straddle of start chainage to allow for further code go around the start to end (counter clockwise)
        currentChainage = chainage1
        ' src is the centreline point at chainage1. pt1 and pt2 lie 10 units off the line at
        ' chainage1 and chainage2, so the angle between them is the bearing change across the
        ' joint.
        pointLocation(currentChainage, 0, srcX, srcY, srcZ)
        pointLocation(currentChainage, distancefan, pt1X, pt1Y, pt1Z)
        currentChainage = chainage2
        pointLocation(currentChainage, distancefan, pt2X, pt2Y, pt2Z)
        Dim angleDelta As Double
        Dim thisPoint As clsSection2
        Dim distance1to2 As Double = myUtility.distance(pt1X, pt1Y, pt2X, pt2Y)
        ' If the offset points are within 0.01, there is no deflection and no rays are added.
        If distance1to2 > 0.01 Then
            currentBearing = myUtility.calcbearing(srcX, srcY, pt1X, pt1Y)
            bearingTo2 = myUtility.calcbearing(srcX, srcY, pt2X, pt2Y)
            ' This is the chord formula c = 2r sin(θ/2) solved for θ. With r = 10 and a chord of
            ' 5, θ = 2·asin(0.25) ≈ 0.505 rad.
            angle1to2 = 2 * Math.Asin(0.5 * distance1to2 / distancefan)

            'what direction to go
            testBearing = currentBearing + angle1to2
            myUtility.sPBBandD(srcX, srcY, testBearing, Math.Abs(distancefan), testingX, testingY)
            If samePoint(pt2X, pt2Y, testingX, testingY, 1 * 0.001) Then
                angleDirection = +1
            Else
                testBearing = currentBearing - angle1to2
                myUtility.sPBBandD(srcX, srcY, testBearing, distancefan, testingX, testingY)
                If samePoint(pt2X, pt2Y, testingX, testingY, 1 * 0.001) Then
                    angleDirection = -1
                Else
                    angleDirection = 0
                End If
            End If

            If Math.Abs(angleDirection) > SmallNum Then

                Dim linecount As Integer, halfWayPt As Integer
                Dim newsource As Boolean
                Dim nSegs As Double, trueBearing As Double
                Dim bingoCosine As Double

                ' linecount is capped at 500, rounded up to even and kept at least 4. For θ =
                ' 0.505 and a 5° step (0.0873 rad), 1 + 5.79 rounds to 7, then to 8, with
                ' halfWayPt = 4.
                linecount = CInt(1 + angle1to2 / angleinc)
                If linecount > 500 Then linecount = 500
                If linecount Mod 2 = 1 Then
                    linecount += 1
                End If
                If linecount < 4 Then
                    linecount = 4 'Add a few points to cover the area
                End If
                halfWayPt = CInt(linecount / 2)

                ' Because the rays are spaced θ/linecount apart, the last ray lands on the pt2
                ' bearing and the first sits one step past pt1.
                angleDelta = angle1to2 / linecount

                trueBearing = 0
                newsource = True
                nSegs = angle1to2 / 2
                bingoCosine = System.Math.Cos(nSegs)

                For i = 1 To linecount
                    currentBearing += (angleDirection * angleDelta)
                    thisPoint = New clsSection2
                    thisPoint.gch.x = srcX
                    thisPoint.gch.y = srcY
                    ' Every ray shares the source point and chainage1, even when the fan spans the
                    ' closing joint.
                    thisPoint.gch.chainage = chainage1
                    thisPoint.source = "G"
                    thisPoint.sectionType = CrossSectionTypeEnum.standard
                    thisPoint.gch.bearingSquare = currentBearing
                    thisPoint.gch.bearingAhead = currentBearing - RTAngle
                    thisPoint.gch.sinSq = Math.Sin(thisPoint.gch.bearingSquare)
                    thisPoint.gch.cosSq = Math.Cos(thisPoint.gch.bearingSquare)
                    thisPoint.gradingItem = (gradingCount(i))
                    thisPoint.angleDir = angleDirection
                    ' trueBearing rises by one step up to the middle ray and then falls, so it is
                    ' the ray's angle from the nearer end bearing: 1,2,3,4,3,2,1,0 steps for
                    ' linecount 8. nSegs is the ray's angle from the fan's bisector:
                    ' 3,2,1,0,1,2,3,4 steps.
                    If newsource Then
                        trueBearing += angleDelta
                        nSegs -= angleDelta
                    Else
                        trueBearing -= angleDelta
                        nSegs += angleDelta
                    End If
                    thisPoint.cosAngleIncrement = Math.Cos(trueBearing)

                    ' cos(θ/2)/cos(nSegs) is the distance along this ray, per unit offset, to the
                    ' straight chord joining the fan's end rays at that offset. It is 1 at the end
                    ' ray and cos(θ/2) at the middle.
                    thisPoint.chamferOffsetAdjustment = bingoCosine / Math.Cos(nSegs) 'chamferOffsetAdjustMent

                    ' Only the middle ray is flagged with halfangle; after it, the increments
                    ' reverse.
                    If i = halfWayPt Then
                        thisPoint.halfangle = 1
                        newsource = False
                    End If
                    chainages.Add(thisPoint)
                Next
            End If
        End If
    End Sub

    Public Function drawFramePolyLineNEW(polyname As String) As AcadLWPolyline
        Dim noX As New clsIgnoreObjectModify
        Dim alignpoint As AlignmentPtTYP
        Dim lastpt As New clsXYPointPipes
        lastpt.x = -10 ^ 11
        lastpt.y = lastpt.x
        Dim thispoint As New clsXYPointPipes
        Dim Counter As Integer = -1
        Dim X1, Y1 As Double
        Dim newpolyline As New Polyline
        ' Vertices come from the IPs only, so the frame is the straight tangent polygon with no
        ' arcs.
        For indexer = 1 To UBound(HorizAlignIntPt)
            thispoint = New clsXYPointPipes
            thispoint.x = HorizAlignIntPt(indexer).IntPtX
            thispoint.y = HorizAlignIntPt(indexer).IntPtY
            ' newisdifferent also moves lastpt to this point. lastpt starts at -1e11, so the first
            ' IP is always added.
            If newisdifferent(lastpt, thispoint) Then
                Counter += 1
                newpolyline.AddVertexAt(Counter, New Point2d(thispoint.x, thispoint.y), 0, 0, 0)
            End If
        Next

        Dim doc As Bricscad.ApplicationServices.Document = acApp.DocumentManager.MdiActiveDocument
        Dim db As Teigha.DatabaseServices.Database = doc.Database

        Using acApp.DocumentManager.MdiActiveDocument.LockDocument
            Using tx As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()

                Dim bt As Teigha.DatabaseServices.BlockTable = CType(tx.GetObject(db.BlockTableId, Teigha.DatabaseServices.OpenMode.ForRead), Teigha.DatabaseServices.BlockTable)
                Dim btr As Teigha.DatabaseServices.BlockTableRecord = CType(tx.GetObject(bt.Item(Teigha.DatabaseServices.BlockTableRecord.ModelSpace), Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.BlockTableRecord)

                btr.AppendEntity(newpolyline)
                tx.AddNewlyCreatedDBObject(newpolyline, True)
                ' Extended data under application name "_A_A" stores a 1000 string "XTAL|" plus
                ' polyname, tagging the polyline with its name.
                newpolyline.XData = New Teigha.DatabaseServices.ResultBuffer(New Teigha.DatabaseServices.TypedValue(1001, "_A_A"), New Teigha.DatabaseServices.TypedValue(1000, "XTAL|" & polyname))

                ' The return value is the COM wrapper of the new entity, taken before the commit.
                drawFramePolyLineNEW = CType(newpolyline.AcadObject, BricscadDb.AcadLWPolyline)
                drawFramePolyLineNEW.LinetypeGeneration = True
                tx.Commit()
            End Using
        End Using

        noX.resetIgnoreSetting()
    End Function
    Public Function drawPolyLine() As String
        Dim noX As New clsIgnoreObjectModify
        Dim alignpoint As AlignmentPtTYP
        Dim lastpt As New clsXYPointPipes
        lastpt.x = -10 ^ 11
        lastpt.y = lastpt.x
        Dim thispoint As New clsXYPointPipes
        Dim Counter As Integer = -1
        Dim newpolyline As New Polyline
        Dim newAcadPolyline As BricscadDb.AcadLWPolyline

        For indexer = 1 To numSegments()
            alignpoint = returnSegment(indexer)
            ' Tangents add their start and end, and curves add their end. Spirals add nothing, so
            ' the polyline passes straight across them to the next vertex.
            Select Case alignpoint.sequenceCode
                Case "TANGENT"
                    thispoint.x = alignpoint.InTanX : thispoint.y = alignpoint.InTanY
                    If newisdifferent(lastpt, thispoint) Then
                        Counter += 1
                        newpolyline.AddVertexAt(Counter, New Point2d(thispoint.x, thispoint.y), 0, 0, 0)
                    End If
                    thispoint.x = alignpoint.OutTanX : thispoint.y = alignpoint.OutTanY
                    If newisdifferent(lastpt, thispoint) Then
                        Counter += 1
                        newpolyline.AddVertexAt(Counter, New Point2d(thispoint.x, thispoint.y), 0, 0, 0)
                    End If
                Case "INSPIRAL"
                Case "OUTSPIRAL"
                Case "CURVE"
                    thispoint.x = alignpoint.EndCveX : thispoint.y = alignpoint.EndCveY
                    If newisdifferent(lastpt, thispoint) Then
                        Counter += 1
                        newpolyline.AddVertexAt(Counter, New Point2d(thispoint.x, thispoint.y), 0, 0, 0)
                    End If
                    If Math.Abs(alignpoint.curveRadius) > 0.0001 Then

                        ' theta is the curve's included angle, arc length over radius, and the
                        ' bulge of an arc is tan(θ/4). For radius 100 and length 157.08, θ =
                        ' 1.5708 and the bulge is 0.4142, negated when iHand is 1.
                        Dim theta As Double = (alignpoint.EndChainage - alignpoint.startChainage) / alignpoint.curveRadius
                        Dim alpha As Double = -alignpoint.iHand * Math.Tan(theta / 4)
                        ' The bulge goes on the vertex before the curve's end point, so the
                        ' segment ending at the curve end becomes the arc.
                        newpolyline.SetBulgeAt(Counter - 1, alpha)
                    End If
            End Select
        Next
        Dim doc As Bricscad.ApplicationServices.Document = acApp.DocumentManager.MdiActiveDocument
        Dim db As Teigha.DatabaseServices.Database = doc.Database

        Using acApp.DocumentManager.MdiActiveDocument.LockDocument
            Using tx As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()

                Dim bt As Teigha.DatabaseServices.BlockTable = CType(tx.GetObject(db.BlockTableId, Teigha.DatabaseServices.OpenMode.ForRead), Teigha.DatabaseServices.BlockTable)
                Dim btr As Teigha.DatabaseServices.BlockTableRecord = CType(tx.GetObject(bt.Item(Teigha.DatabaseServices.BlockTableRecord.ModelSpace), Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.BlockTableRecord)

                btr.AppendEntity(newpolyline)
                tx.AddNewlyCreatedDBObject(newpolyline, True)
                newAcadPolyline = CType(newpolyline.AcadObject, BricscadDb.AcadLWPolyline)
                newAcadPolyline.LinetypeGeneration = True
                tx.Commit()
            End Using
        End Using
        noX.resetIgnoreSetting()
        ' The caller gets the drawing handle string of the new polyline, not the object.
        drawPolyLine = newAcadPolyline.Handle
    End Function

    Public Function newisdifferent(lastpt As clsXYPointPipes, newpt As clsXYPointPipes) As Boolean
        'creates a tolerance of a 1/10th of a mm and removes any points that are the same
        'This helps remove duplication that causes interference with offset and triangle creation in quadrangle infill
        If System.Math.Abs(lastpt.x - newpt.x) < 0.0001 Then
            If System.Math.Abs(lastpt.y - newpt.y) < 0.0001 Then
                Return False
            End If
        End If
        ' The kept point is copied into lastpt, so the caller's running reference advances and
        ' later calls compare against it.
        lastpt.x = newpt.x
        lastpt.y = newpt.y
        Return True
    End Function

    Private Enum CircleIntersect As Integer
        NoPoints = 0
        OnePoint = 1
        TwoPoints = 2
        FullIntersect = 3
        lineonly = 4
        arconly = 5
        lineandarc = 6
    End Enum

    Private Enum DataT As Integer
        stringt = -2
        IntegerT = -1
    End Enum

    Private Structure ExtraChainageTYPE
        Public start As Double
        Public End_Renamed As Double
        Public spacing As Double
    End Structure

    ''' <summary>
    ''' insertPoint fills the coordinates, radius and transition lengths of this record and leaves
    ''' ipCounter at its default.
    ''' </summary>
    Private Structure HorizAlignIntPtTYP
        Public IntPtX As Double
        Public IntPtY As Double
        Public radius As Double
        Public LengthTransIn As Double
        Public LengthTransOut As Double
        Public ipCounter As Integer
    End Structure

    Private Enum LineIntersectResults As Integer
        DontIntersect = -1
        dointersect = 0
        Collinear = 1
    End Enum

    Private Structure SpLineInt
        Public x1 As Double
        Public y1 As Double
        Public length As Double
        Public offset As Double
    End Structure

    Private Structure TagALIGN
        Public Index As Integer
        Public value As Double
        Public aCode As String
    End Structure

    Public Enum align As Integer
        start = 0
        IP = 1
        EndC = 2
    End Enum

    Private Structure point
        Public X As Double
        Public Y As Double
    End Structure

    Private Structure stringTYPE
        Public s As String
    End Structure

End Class

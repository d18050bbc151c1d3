' Builds and manages the 3D lot-side linework around one CAD polyline. createAlignment turns the
' polyline into an alignment and vertex list; the vertex, side, on-side and random point lists are
' wrapped in five containers that chainage, elevation, lookup, drawing and save code all walk in
' the same order. Elevations are resolved by computePoints over repeated passes, because a point's
' relation can depend on another point being computed first; create3dpoly then strings each side's
' computed points into 3D polylines. The two relation classes at the end supply elevations either
' as a fixed value or as a grade from a back point. Option Compare Text makes every sideText
' comparison here case-insensitive.
Option Compare Text

Imports System.Xml.Serialization
Imports System.Windows.Forms.ComboBox
Imports devDept.Eyeshot
Imports System.Text
Imports TD.ComponentOne.PropertyGrid
Imports torriRia.clsMyAlignment
Imports torriRia.clsMyObjectCollection
Imports torriRia.clsPolylineLotsCollection
Imports TD.SandDock
Imports csdLandXMLLib.modConstants
Imports TD.SandBar
Imports torriRia.clsAutocadEntities
Imports torriRia.modPolyLineLots
Imports torriRia.modWaterTables
Imports torriRia.modEnums
Imports RoadsDrainsCommunicator

Public Class clsPolylineLotsOnePoly1
    ''' <summary>
    ''' Polyline vertices rebuilt by createAlignment; when the alignment is closed, the last entry
    ''' is the same object as the first.
    ''' </summary>
    Public polypoints As List(Of clsPolylineLotsPoint0)
    Public side1 As List(Of clsPolylineLotsPoint0)
    Public side2 As List(Of clsPolylineLotsPoint0)
    ''' <summary>
    ''' Points that lie along the polyline itself; create3dpoly picks the ones whose chainage falls
    ''' within a side's front-to-back range.
    ''' </summary>
    Public onside As List(Of clsPolylineLotsPoint0)
    Public random As List(Of clsPolylineLotsPoint0)
    Public name As String
    Public polyHandle As String
    Public guid As String
    Public plateNo As Integer
    ''' <summary>
    ''' Counter behind getNextPointNo, saved and restored by makestring and breakstring.
    ''' </summary>
    Public lastPointNo As Integer

    Public cboPointPlotStyleName As String

    ' make aditional New Members
    Public polyalignment As clsMyAlignment

    Public alignIPString As List(Of String)
    Public parentCollection As clsPolylineLotsCollection2
    ''' <summary>
    ''' Five containers built in New, in this order: vertices, side1, side2, onside, random; draw
    ''' and the fixed indexes 0 to 4 depend on it.
    ''' </summary>
    Public pointsList As List(Of clspointListContainer)

    ''' <summary>
    ''' Needs fresh chainages first, so computeChainages runs before any range test. Each non-empty
    ''' side requires at least two entries and the matching front and back side points to exist.
    ''' </summary>
    Public Sub create3dpoly(threeDPoly As List(Of clsMyObjectCollection))
        computeChainages()
        Dim ptlist As List(Of clsPolylineLotsPoint0)
        Dim zero As Double
        Dim one As Double
        Dim segmentList As New List(Of segmentPts)

        For i As Integer = 0 To polypoints.Count - 2
            Dim tmp As New segmentPts
            tmp.pt1 = polypoints(i)
            tmp.pt2 = polypoints(i + 1)
            segmentList.Add(tmp)
        Next

        Dim alist As New clsMyObjectCollection  ' changes to 3d
        alist.update3DPoly = True  ' changes to 3d
        ' Tag written to the output collection: a PL3D marker followed by the site number and
        ' plate number.
        alist.setOutXData = "PL3D|" & CStr(parentCollection.siteNo) & "|" & CStr(plateNo)
        threeDPoly.Add(alist)

        If side1.Count > 0 Then
            ptlist = New List(Of clsPolylineLotsPoint0)
            Dim frontpt As clsPolylineLotsPoint0 = findSidePt("S1-F")
            zero = frontpt.chainage
            If frontpt.addToPolyline Then ptlist.Add(frontpt)
            If side1(0).addToPolyline Then ptlist.Add(side1(0))
            If side1(1).addToPolyline Then ptlist.Add(side1(1))
            Dim backpt As clsPolylineLotsPoint0 = findSidePt("S1-B")
            one = backpt.chainage
            If backpt.addToPolyline Then ptlist.Add(backpt)

            ' Front and back can run either way along the polyline, so the range is ordered low to
            ' high before testing on-side chainages.
            If zero > one Then swapDouble(zero, one)
            For Each pt As clsPolylineLotsPoint0 In onside
                ' The value -1.0E+30 marks a point with no elevation (see computePoints), and such
                ' points are left out of the 3D line.
                If pt.z > -1.0E+30 Then
                    ' Chainages within 0.001 outside the range still count, so points sitting
                    ' exactly on the front or back ends are kept.
                    If inBetweenWithTolerance(pt.chainage, zero, one, 0.001) Then ptlist.Add(pt)
                End If
            Next
            ' Sorted with the point class's own comparison, which sets the vertex order of the 3D
            ' polyline.
            ptlist.Sort()

            addLinesTo3DPoly(ptlist, alist)
            ' Drops the vertex segment joining this side's front and back points from segmentList.
            removeSegment(frontpt, backpt, segmentList)
        End If

        If side2.Count > 0 Then
            ptlist = New List(Of clsPolylineLotsPoint0)
            Dim frontpt As clsPolylineLotsPoint0 = findSidePt("S2-F")
            zero = frontpt.chainage
            If frontpt.addToPolyline Then ptlist.Add(frontpt)
            If side2(0).addToPolyline Then ptlist.Add(side2(0))
            If side2(1).addToPolyline Then ptlist.Add(side2(1))
            Dim backpt As clsPolylineLotsPoint0 = findSidePt("S2-B")
            one = backpt.chainage
            If backpt.addToPolyline Then ptlist.Add(backpt)

            If zero > one Then swapDouble(zero, one)
            For Each pt As clsPolylineLotsPoint0 In onside
                If pt.z > -1.0E+30 Then
                    If inBetweenWithTolerance(pt.chainage, zero, one, 0.001) Then ptlist.Add(pt)
                End If
            Next
            ptlist.Sort()
            addLinesTo3DPoly(ptlist, alist)
            removeSegment(frontpt, backpt, segmentList)

        End If
    End Sub


    ''' <summary>
    ''' Creates one 3D polyline on the parent collection's layer and adds the points in the order
    ''' they are listed.
    ''' </summary>
    Public Sub addLinesTo3DPoly(pts As List(Of clsPolylineLotsPoint0), objectCollect As clsMyObjectCollection)
        Dim tmp As New clsAutocad3dPolyLine
        objectCollect.polyLine3D.Add(tmp)
        tmp.polyLineLayer = parentCollection.cboLayerName
        For Each pt In pts
            tmp.addNextPoint(pt.x, pt.y, pt.z)
        Next
    End Sub

    ''' <summary>
    ''' Matches by pointNo in either direction and removes only the first matching segment; nothing
    ''' happens if none matches.
    ''' </summary>
    Private Sub removeSegment(pt1 As clsPolylineLotsPoint0, pt2 As clsPolylineLotsPoint0, segments As List(Of segmentPts))
        Dim rmpt As segmentPts = Nothing
        For Each seg In segments
            If seg.pt1.pointNo = pt1.pointNo And seg.pt2.pointNo = pt2.pointNo Then
                rmpt = seg
                Exit For
            End If
            If seg.pt1.pointNo = pt2.pointNo And seg.pt2.pointNo = pt1.pointNo Then
                rmpt = seg
                Exit For
            End If
        Next
        If rmpt IsNot Nothing Then segments.Remove(rmpt)
    End Sub

    ''' <summary>
    ''' Each container works out chainage and offset of its points against polyalignment, so
    ''' createAlignment must have run for the results to mean anything.
    ''' </summary>
    Public Sub computeChainages()
        For Each item In pointsList
            item.addchainageAndOffset(polyalignment)
        Next
    End Sub

    ''' <summary>
    ''' True as soon as any container reports that x,y is already taken by one of its points.
    ''' </summary>
    Public Function xyLocationAssigned(x As Double, y As Double) As Boolean
        For Each item In pointsList
            If item.xyLocationAssigned(x, y) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Pre-increments, so with lastPointNo = 7 the call returns 8 and stores 8.
    ''' </summary>
    Public Function getNextPointNo() As Integer
        lastPointNo += 1
        Return lastPointNo

    End Function

    ''' <summary>
    ''' All four outputs are reset to Nothing first. They stay Nothing when the current point is
    ''' neither a swale nor a building point, and any one of them stays Nothing when its side code
    ''' is missing.
    ''' </summary>
    Public Sub findallsidePoints(currentpoint As clsPolylineLotsPoint0, ByRef frontPoint As clsPolylineLotsPoint0,
                                ByRef backPoint As clsPolylineLotsPoint0, ByRef swalePoint As clsPolylineLotsPoint0, ByRef buildPoint As clsPolylineLotsPoint0)

        frontPoint = Nothing : backPoint = Nothing
        swalePoint = Nothing : buildPoint = Nothing

        If currentpoint.sideText = "Swale1" Or currentpoint.sideText = "Building1" Then
            frontPoint = findSidePt("S1-F")
            backPoint = findSidePt("S1-B")
            swalePoint = findSidePt("Swale1")
            buildPoint = findSidePt("Building1")
        ElseIf currentpoint.sideText = "Swale2" Or currentpoint.sideText = "Building2" Then
            frontPoint = findSidePt("S2-F")
            backPoint = findSidePt("S2-B")
            swalePoint = findSidePt("Swale2")
            buildPoint = findSidePt("Building2")
        End If

    End Sub
    ''' <summary>
    ''' Searches containers in pointsList order and returns the first point whose sideText matches,
    ''' or Nothing.
    ''' </summary>
    Public Function findSidePt(sidecode As String) As clsPolylineLotsPoint0
        For Each alist In pointsList
            For Each pt In alist.points
                If pt.sideText = sidecode Then Return pt
            Next
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Finds the vertex segment nearest to x,y and returns its end indexes in polypoints, not point
    ''' numbers. Only segments where qDistAlong gives 0 &lt; b &lt; a count, and the one with the
    ''' smallest |c| below the default limit wins. The end nearer along the segment is the front:
    ''' with a = 20 and b = 5, d = 15, so vertex i is front and i + 1 is back.
    ''' </summary>
    Public Function findlotSideFront(x As Double, y As Double, ByRef frontPtNo As Integer, ByRef BackPtNo As Integer) As Boolean
        Dim a As Double
        Dim b As Double
        Dim c As Double
        Dim zero As Double = modPublics.zdat.myDefaults.defaultDub(400.0, 1000.0)
        Dim one As Double

        frontPtNo = -1 : BackPtNo = -1
        For i As Integer = 0 To polypoints.Count - 2
            a = 0
            qDistAlong(polypoints(i).x, polypoints(i).y, polypoints(i + 1).x, polypoints(i + 1).y, x, y, a, b, c)
            If b > 0.0 And b < a Then
                If Math.Abs(c) < zero Then
                    zero = Math.Abs(c)
                    one = b
                    Dim d As Double = a - b
                    If one < d Then
                        frontPtNo = i
                        BackPtNo = i + 1
                    Else
                        frontPtNo = i + 1
                        BackPtNo = i
                    End If
                End If
            End If
        Next
        ' False when no segment qualified; both indexes are then left at -1.
        If frontPtNo < 0 Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Relies on the five containers set up in New, and collects their label data into one list so
    ''' all labels are drawn in a single call for this plate.
    ''' </summary>
    Public Sub draw(theCache As clsAutocadEntities)
        Dim dictpl As Dictionary(Of String, clsAutocadARDApplication) = theCache.platentries(plateNo)
        Dim drawlist As New List(Of clsObjectPlotVariables)
        drawPoints(drawlist, pointsList(0))
        drawPoints(drawlist, pointsList(1))
        drawPoints(drawlist, pointsList(2))
        drawPoints(drawlist, pointsList(3))
        drawPoints(drawlist, pointsList(4))
        Dim tmp As New clsScaffoldPlot
        tmp.drawOjectLabels(drawlist, True, False, dictpl, theCache, False)

    End Sub

    ''' <summary>
    ''' Does nothing when no label style is found or the container is empty. Only points already
    ''' computed are labelled, and each one is stamped with the current surfaces, alignment and
    ''' maximum offset before its plot values are filled.
    ''' </summary>
    Public Sub drawPoints(drawlist As List(Of clsObjectPlotVariables), item As clspointListContainer)
        Dim pointstyle As clsPlotDrawAllItems = modPublics.zdat.localPlotItems.getstyle(parentCollection.cboPolylinePointsLabelStyle)
        If pointstyle Is Nothing Then Exit Sub
        If item.points.Count = 0 Then Exit Sub
        Dim stylenum As Integer = pointstyle.internalID
        Dim surface1 As Integer = modPublics.zdat.mysurface.findSurface(parentCollection.cboSurface1)
        Dim surface2 As Integer = modPublics.zdat.mysurface.findSurface(parentCollection.cboSurface2)
        Dim alignno As Integer = modPublics.myalign.findalignbyGUID(parentCollection.cboalignment)
        Dim maxoffset As Double = parentCollection.maxOffset
        Dim endpts As Integer = item.points.Count - 1
        ' A closed list repeats its first point at the end, so the last entry is skipped to avoid
        ' a duplicate label.
        If item.isClosed Then endpts = endpts - 1
        For i As Integer = 0 To endpts
            Dim pt As clsPolylineLotsPoint0 = item.points(i)
            If pt.hasBeenComputed Then
                pt.surface1 = surface1
                pt.surface2 = surface2
                pt.alignNo = alignno
                pt.maxOffset = maxoffset
                Dim tmp As New clsObjectPlotVariables
                tmp.dictDraw = New clsPlateLabelPoints(pt.pointNo, stylenum, plateNo)
                tmp.labelStyle = pointstyle
                tmp.x1 = pt.x
                tmp.y1 = pt.y
                tmp.isSlope = False
                tmp.scale = 1.0
                tmp.rotate = 0.0
                pt.surface1 = surface1
                pt.fillPlotItems(tmp)
                drawlist.Add(tmp)

            End If
        Next

    End Sub
    ''' <summary>
    ''' Removes the item only from the first of side1, side2, onside or random that holds it;
    ''' vertices are never removed here.
    ''' </summary>
    Public Sub deletecoordsline(item As clsPolylineLotsPoint0)

        If side1.Contains(item) Then
            side1.Remove(item)
            Exit Sub
        End If
        If side2.Contains(item) Then
            side2.Remove(item)
            Exit Sub
        End If
        If onside.Contains(item) Then
            onside.Remove(item)
            Exit Sub
        End If

        If random.Contains(item) Then
            random.Remove(item)
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Looks up by rowNumber in the order vertices, side1, side2, onside, random and returns the
    ''' first hit. Row 1 is remapped to the last vertex row: with 6 vertices, a request for row 1
    ''' searches for row 6.
    ''' </summary>
    Public Function findCoordLine(rownum As Integer) As clsPolylineLotsPoint0
        If rownum = 1 Then
            If polypoints.Count > 0 Then rownum = polypoints.Count    ' force to close polgon if first point selected
        End If
        Dim item As clsPolylineLotsPoint0 = findrow(polypoints, rownum)
        If item IsNot Nothing Then Return item
        item = findrow(side1, rownum)
        If item IsNot Nothing Then Return item
        item = findrow(side2, rownum)
        If item IsNot Nothing Then Return item
        item = findrow(onside, rownum)
        If item IsNot Nothing Then Return item
        item = findrow(random, rownum)
        If item IsNot Nothing Then Return item
        Return Nothing
    End Function
    Public Function findrow(listRR As List(Of clsPolylineLotsPoint0), rownum As Integer) As clsPolylineLotsPoint0
        For Each item In listRR
            If item.rowNumber = rownum Then Return item
        Next
        Return Nothing

    End Function

    ''' <summary>
    ''' Reads the CAD polyline by its handle and builds a new alignment from it. On failure it shows
    ''' a message and leaves polypoints and alignIPString as they were. On success it replaces the
    ''' vertex list with the alignment's IPs, numbered P-1, P-2 and so on.
    ''' </summary>
    Public Function createAlignment() As Boolean

        Dim llplid As String
        Dim pl2 As BricscadDb.AcadLWPolyline = Nothing
        llplid = polyHandle
        clsACW.returnLWPoly(llplid, pl2)
        Dim tmp1 As New clsTempAlignmentFrame(pl2)
        polyalignment = New clsMyAlignment(False)
        polyalignment.alignid = 0
        tmp1.setUpNewAlignment(polyalignment)

        Dim rv As Integer
        polyalignment.makeAlign(rv)
        ' expandAlign runs before rv is checked, so it is called even when makeAlign reported a
        ' failure.
        polyalignment.expandAlign()
        If rv <> 0 Then
            MsgBox(GETTEXT(6672, "Unable to create alignment from this polyline"), , "Civil Site Design")
            Return False
        Else
            polypoints.Clear()
            For i As Integer = 1 To polyalignment.getNumIps()
                Dim tmp As New clsPolylineLotsPoint0
                polyalignment.returnIP(i, tmp.x, tmp.y)
                tmp.pointNo = "P-" & CStr(i)
                tmp.dataType = polyLotType.polyPoints1
                tmp.pointSource = "Poly"
                tmp.defaultDisplayText = ""
                polypoints.Add(tmp)
            Next
            ' Makes the closing vertex the same object as the first, which is why closed lists
            ' skip their last entry when computing and drawing.
            If polyalignment.closed Then polypoints(polypoints.Count - 1) = polypoints(0)
            alignIPString.Clear()
            polyalignment.saveIPs(alignIPString)
            Return True
        End If
    End Function

    Public Sub New()
        polypoints = New List(Of clsPolylineLotsPoint0)
        side1 = New List(Of clsPolylineLotsPoint0)
        side2 = New List(Of clsPolylineLotsPoint0)
        onside = New List(Of clsPolylineLotsPoint0)
        random = New List(Of clsPolylineLotsPoint0)
        polyalignment = New clsMyAlignment(False)
        alignIPString = New List(Of String)
        pointsList = New List(Of clspointListContainer)
        pointsList.Add(New clspointListContainer(polypoints))
        pointsList.Add(New clspointListContainer(side1))
        pointsList.Add(New clspointListContainer(side2))
        pointsList.Add(New clspointListContainer(onside))
        Dim x As clspointListContainer
        ' Takes the onside container (the last one added so far) so it can be set to force its
        ' points onto the alignment before the random container is added.
        x = pointsList(pointsList.Count - 1)
        x.forceOnToAlignment = True
        pointsList.Add(New clspointListContainer(random))


    End Sub

    ''' <summary>
    ''' Swale and building coordinates for both sides are set first, since later elevation relations
    ''' may depend on them. Then up to five passes go over the containers, each computing only what
    ''' is still pending, so a point whose source was computed later in an earlier pass gets
    ''' resolved in the next pass. Points still pending after five passes stay uncomputed.
    ''' setNotComputed must run beforehand, because finished containers and points are skipped.
    ''' </summary>
    Public Sub computePoints()
        Dim alldone As Boolean = True
        For Each item In side1
            item.computeSwaleBuildXY()
        Next
        For Each item In side2
            item.computeSwaleBuildXY()
        Next

        For i As Integer = 1 To 5
            alldone = True
            For Each item In pointsList
                If item.allDone Then
                    ' do nothings
                Else
                    computePoints(item)
                End If
                If item.allDone = False Then alldone = False
            Next
            If alldone Then Exit Sub
        Next
    End Sub

    ''' <summary>
    ''' Skips the repeated closing point of a closed list. A point without a Relation is given the
    ''' no-elevation value -1.0E+30 and counts as done; a relation that cannot resolve yet
    ''' (computezval False) leaves the point pending. The container is marked allDone only when
    ''' nothing is pending.
    ''' </summary>
    Private Sub computePoints(alist As clspointListContainer)
        Dim cnt As Integer = 0
        Dim pointB As Integer
        pointB = alist.points.Count - 1

        Dim closed As Boolean = False
        If alist.isClosed Then
            closed = True
            pointB = pointB - 1
        End If

        Dim a As Double
        For i As Integer = 0 To pointB
            Dim pt As clsPolylineLotsPoint0 = alist.points(i)
            If pt.hasBeenComputed = False Then
                If pt.Relation Is Nothing Then
                    pt.z = -1.0E+30
                    pt.hasBeenComputed = True
                Else
                    If pt.computezval() Then
                        pt.hasBeenComputed = True
                    Else
                        cnt = cnt + 1
                    End If
                End If

            End If
        Next

        If cnt = 0 Then alist.allDone = True
    End Sub

    ''' <summary>
    ''' Resets every container so that the next computePoints recomputes all points.
    ''' </summary>
    Public Sub setNotComputed()
        For Each alist In pointsList
            setNotComputed(alist)
        Next
    End Sub
    Public Sub setParent()
        For Each alist In pointsList
            setParent(alist)
        Next
    End Sub
    ''' <summary>
    ''' Points the parentPoly of each point back to this object, so relations can reach the other
    ''' points of this lot polyline.
    ''' </summary>
    Public Sub setParent(item As clspointListContainer)
        For Each x In item.points
            x.parentPoly = Me
        Next
    End Sub

    Public Sub setNotComputed(alist As clspointListContainer)
        ' An empty container is marked done right away so computePoints never visits it.
        If alist.points.Count = 0 Then
            alist.allDone = True
            Exit Sub
        End If
        alist.allDone = False
        For Each item In alist.points
            item.hasBeenComputed = False
        Next
    End Sub


    ''' <summary>
    ''' Writes the polyline header record first, then the alignment IPs, then the point records of
    ''' each list in container order.
    ''' </summary>
    Public Sub save(ByVal output As List(Of String))
        output.Add(makestring())
        polyalignment.saveIPs(output)
        addtoOutput(output, polypoints)
        addtoOutput(output, side1)
        addtoOutput(output, side2)
        addtoOutput(output, onside)
        addtoOutput(output, random)
    End Sub


    Public Sub addtoOutput(ByVal output As List(Of String), alist As List(Of clsPolylineLotsPoint0))
        For Each ll As clsPolylineLotsPoint0 In alist
            ll.makestring(output)
        Next

    End Sub

    ''' <summary>
    ''' Header fields in order: record id, name, handle, guid, plate number, last point number;
    ''' breakstring reads them back by the same positions.
    ''' </summary>
    Public Function makestring() As String
        Dim outstring As New StringBuilder
        appendItem(outstring, fid)
        appendItem(outstring, name)
        appendItem(outstring, polyHandle)
        appendItem(outstring, guid)
        appendItem(outstring, CStr(plateNo))
        appendItem(outstring, CStr(lastPointNo))
        Return outstring.ToString
    End Function

    ''' <summary>
    ''' Index 0 holds the record id and is skipped; at least six fields are needed. Val turns
    ''' non-numeric plate or point numbers into 0.
    ''' </summary>
    Public Sub breakstring(ByVal data As String)

        Dim sp() As String = Split(data, "|")
        name = sp(1)
        polyHandle = sp(2)
        guid = sp(3)
        plateNo = Val(sp(4))
        lastPointNo = Val(sp(5))

    End Sub

    ''' <summary>
    ''' Record id written first in the header line so the record can be recognised.
    ''' </summary>
    Public Function fid() As String
        Return CStr(3100)
    End Function

    ''' <summary>
    ''' One pair of consecutive polyline vertices, used by create3dpoly to track the segments
    ''' between side points.
    ''' </summary>
    Private Class segmentPts
        Public pt1 As clsPolylineLotsPoint0
        Public pt2 As clsPolylineLotsPoint0
    End Class

End Class

''' <summary>
''' Relation that gives a point a fixed user-entered elevation; the from coordinates are reset and
''' the error state is cleared on each evaluation.
''' </summary>
Public Class clsLotSpecifiedHt
    Implements IPolyLotRelate
    Public txtSpecifiedElevation As clsDataStorage
    Public chkOmit As clsDataStorage
    Public formvar As List(Of clsDataStorage)
    ''' <summary>
    ''' formvar holds the elevation then the omit flag; the form and the saved record use this
    ''' order.
    ''' </summary>
    Sub New()
        txtSpecifiedElevation = New clsDataStorage("txtSpecifiedElevation", "", controltype.textbox)
        txtSpecifiedElevation.fW = 12
        txtSpecifiedElevation.dp = 3
        formvar = New List(Of clsDataStorage)
        formvar.Add(txtSpecifiedElevation)
        chkOmit = New clsDataStorage("chkOmit", "", controltype.check)
        formvar.Add(chkOmit)
    End Sub

    ''' <summary>
    ''' Writes the record id, elevation text and omit flag as one record line.
    ''' </summary>
    Public Sub makestring(output As List(Of String)) Implements IPolyLotRelate.makestring
        Dim outstring As New StringBuilder
        appendItem(outstring, fid)
        appendItem(outstring, txtSpecifiedElevation.text)
        appendItem(outstring, chkOmit.text)
        output.Add(outstring.ToString)
    End Sub
    ''' <summary>
    ''' Older records with only the elevation field are accepted; chkOmit is then left unchanged.
    ''' </summary>
    Public Sub breakString(data As String) Implements IPolyLotRelate.breakString
        Dim sp() As String = Split(data, "|")
        txtSpecifiedElevation.setTextAndCompute(sp(1), 0)
        If UBound(sp) >= 2 Then chkOmit.setTextAndCompute(sp(2), 0)
    End Sub
    Public Function fid() As String Implements IPolyLotRelate.fid
        Return CStr(3105)
    End Function
    ''' <summary>
    ''' Ignores x and y and the other points, so it always resolves on the first pass.
    ''' </summary>
    Public Function zval(x As Double, y As Double, ByRef zv As Double, parent As clsPolylineLotsPoint0) As Boolean Implements IPolyLotRelate.zval
        parent.fromX = -1.0E+30 : parent.fromY = -1.0E+30
        parent.zValueCalculateError = False : parent.zerror = ERRORENUMS.enone
        zv = txtSpecifiedElevation.Value
        Return True
    End Function

    ''' <summary>
    ''' Text shown for the relation: the label followed by the elevation as entered.
    ''' </summary>
    Public Function formString() As String Implements IPolyLotRelate.formString
        Dim rv As String
        rv = GETTEXT(-9999, "Specified Elevation")
        rv = rv & " " & Trim(txtSpecifiedElevation.text)
        Return rv
    End Function

    Public Function returnFormControls() As System.Collections.Generic.List(Of clsDataStorage) Implements IPolyLotRelate.returnFormControls
        Return formvar
    End Function


End Class


''' <summary>
''' Relation that grades a point from its lot's back point using a percent slope over horizontal
''' distance plus a fixed height change.
''' </summary>
Public Class clsLotBack
    Implements IPolyLotRelate
    Public txtBackSlope As clsDataStorage
    Public txtBackDeltaz As clsDataStorage
    Public chkOmit As clsDataStorage
    Public formvar As List(Of clsDataStorage)

    Public Function returnFormControls() As System.Collections.Generic.List(Of clsDataStorage) Implements IPolyLotRelate.returnFormControls
        Return formvar
    End Function

    Sub New()
        txtBackSlope = New clsDataStorage("txtBackSlope", "", controltype.textbox)
        txtBackDeltaz = New clsDataStorage("txtBackDeltaz", "", controltype.textbox)
        formvar = New List(Of clsDataStorage)
        formvar.Add(txtBackSlope)
        formvar.Add(txtBackDeltaz)
        chkOmit = New clsDataStorage("chkOmit", "", controltype.check)
        formvar.Add(chkOmit)

    End Sub

    ''' <summary>
    ''' Writes the record id and then every formvar value in order: slope, height change, omit flag.
    ''' </summary>
    Public Sub makestring(output As List(Of String)) Implements IPolyLotRelate.makestring
        Dim outstring As New StringBuilder
        appendItem(outstring, fid)
        For Each dat As clsDataStorage In formvar
            appendItem(outstring, dat.text)
        Next
        output.Add(outstring.ToString)
    End Sub
    ''' <summary>
    ''' Fields are read by position; trailing fields missing from shorter records leave those
    ''' controls unchanged.
    ''' </summary>
    Public Sub breakString(data As String) Implements IPolyLotRelate.breakString
        Dim sp() As String = Split(data, "|")
        For i As Integer = 0 To formvar.Count - 1
            If i + 1 <= UBound(sp) Then
                formvar(i).setTextAndCompute(sp(i + 1), 0)
            End If
        Next

    End Sub
    Public Function fid() As String Implements IPolyLotRelate.fid
        Return CStr(3111)
    End Function
    Public Function zval(x As Double, y As Double, ByRef zv As Double, parent As clsPolylineLotsPoint0) As Boolean Implements IPolyLotRelate.zval
        parent.fromX = -1.0E+30 : parent.fromY = -1.0E+30
        parent.zValueCalculateError = False : parent.zerror = ERRORENUMS.enone
        zv = -1.0E+30
        ' With no back point the error is recorded and True is returned, so the point counts as
        ' computed with the no-elevation value instead of being retried.
        If parent.backPoint Is Nothing Then
            parent.zValueCalculateError = True : parent.zerror = ERRORENUMS.nobackpoint
            Return True
        End If
        ' Returning False keeps the point pending so computePoints tries again in a later pass
        ' once the back point has an elevation.
        If parent.backPoint.hasBeenComputed = False Then Return False
        Dim d As Double = myutilities.distance(parent.backPoint.x, parent.backPoint.y, x, y)
        ' The slope is a percent, hence the 0.01. Example: back z 10.0, height change 0.2,
        ' distance 15, slope 2 gives 10.0 + 0.2 + 15 × 0.01 × 2 = 10.5.
        zv = parent.backPoint.z + txtBackDeltaz.Value + d * 0.01 * txtBackSlope.Value

        Return True
    End Function

    ''' <summary>
    ''' Shows the slope with two decimals and a % sign, then the height change with three decimals.
    ''' </summary>
    Public Function formString() As String Implements IPolyLotRelate.formString
        Dim rv As String
        rv = GETTEXT(-9999, "From back") ' "From back"
        rv = rv & " " & Trim(myutilities.fPbFormat(txtBackSlope.Value, 10, 2)) & "% " & Trim(myutilities.fPbFormat(txtBackDeltaz.Value, 10, 3))
        Return rv
    End Function

End Class

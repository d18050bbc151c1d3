' Keeps a numbered list of lot chainage labels, each tied to a tangent of a drawing polyline and
' to a named road alignment, and adds, redraws, moves, saves and deletes them. Each placement
' follows one path: build a temporary alignment from the polyline, locate a distance on it, take
' the tangent segment there, station tangent ends against the road alignment, and pass chainage,
' distance, bearing, offset and road name to a plot style that draws under the "XR-LOTCHAIN" key.
' listofitems, lastCounter and the scaling object's plotCounter are shared state that the add and
' plot paths change. writetofile and breakstring persist the header, and drawn objects go through
' zdat.myCache.
Option Compare Text
Option Explicit On
''' <summary>
''' Items are clsLabellingLotChainage0 entries holding the polyline handle, road name, distance
''' along the polyline, offset sign and a unique number; the IRedrawLabels members let generic
''' redraw code drive this list.
''' </summary>
Public Class clsLabellingLotChainage1
    Inherits clsBaseLabelling(Of clsLabellingLotChainage0)
    Implements IRedrawLabels

    ''' <summary>
    ''' Maximum offset kept as the fifth "|" field of the header line; in this class it is set only
    ''' by breakstring, and makestring writes it with G17 so the double reads back unchanged.
    ''' </summary>
    Public txtmaxoffset As Double

    ''' <summary>
    ''' Writes the header line first and then one line per item, replacing any file already at
    ''' filename; breakstring reads the header back.
    ''' </summary>
    Public Overrides Sub writetofile()
        Dim wdata As New List(Of String)
        wdata.Add(makestring)
        For Each j In listofitems
            wdata.Add(j.makeARDstring)
        Next
        IO.File.WriteAllLines(filename, wdata.ToArray)
    End Sub

    Public Overrides Function makestring() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append(MyBase.makestring())
        sb.Append(txtmaxoffset.ToString("G17"))
        sb.Append("|")
        ' The "\G#@" marker separates the label settings from the scaling text, which is where
        ' breakstring splits them.
        sb.Append("\G#@")
        sb.Append(Me.scaling.makeString)
        Return sb.ToString
    End Function

    Public Overrides Sub breakstring(data As String)
        Dim pdata() As String
        ' pdata(0) holds the base fields plus txtmaxoffset and pdata(1) the scaling; a header
        ' without the marker makes pdata(1) fail below and leaves the new default scaling in
        ' place.
        pdata = Split(data, "\G#@")
        Try
            ' Any error here is swallowed, so txtmaxoffset keeps its earlier value when the fifth
            ' field is missing or unreadable.
            MyBase.breakstring(pdata(0))

            Dim ldata() As String
            ldata = Split(pdata(0), "|")
            txtmaxoffset = myUVal(ldata(4))

        Catch ex As Exception
        End Try

        ' Scaling is replaced before parsing, so a failed parse leaves a fresh clsLabelsCanoScale
        ' rather than the previous one.
        Me.scaling = New clsLabelsCanoScale
        Try
            Me.scaling.breakstring(pdata(1))
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Deletes the cache XDATA entries that matchKeyListAlignAnnotate returns for this list's
    ''' "XR-LOTCHAIN" partial key built from listNumber.
    ''' </summary>
    Public Sub deleteXDATA() Implements IRedrawLabels.deleteXDATA
        Dim keysToDelete As New Dictionary(Of String, clsAutocadARDApplication)
        Dim keystring As String = garsaTor.randomEntriesPartial("XR-LOTCHAIN", listNumber)
        keysToDelete = zdat.myCache.matchKeyListAlignAnnotate(keystring)
        zdat.myCache.deleteXDATA(keysToDelete)

    End Sub
    ''' <summary>
    ''' Rebuilds every label from stored data. It first gathers the cache keys now belonging to this
    ''' list, replots each item, drops from that set each key that was plotted again, and deletes
    ''' what remains, so labels whose polyline, alignment or tangent is gone leave the drawing.
    ''' resetflag reaches the plot settings as resetEdits.
    ''' </summary>
    Public Overrides Sub redrawData(resetflag As Boolean)

        Dim keysToDelete As New Dictionary(Of String, clsAutocadARDApplication)
        Dim keystring As String = garsaTor.randomEntriesPartial("XR-LOTCHAIN", listNumber)
        keysToDelete = zdat.myCache.matchKeyListAlignAnnotate(keystring)


        Dim pst As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(Me.plotstyle)
        Dim myname As String = plotstyle

        Dim myData As New List(Of clsMyObjectCollection)


        pst = zdat.localPlotItems.getstyle(plotstyle)
        Dim myPlotSettings As New RoadsDrainsCommunicator.clsPlotSettings99
        myPlotSettings.resetEdits = resetflag

        If pst IsNot Nothing Then
            For Each j In listofitems
                pst.clearData()

                Dim b As BricscadDb.AcadLWPolyline
                ' Items whose polyline handle no longer resolves, whose road alignment index is 0
                ' or less, or whose stored point is not on a tangent ("T") segment are skipped,
                ' and their old keys are deleted at the end.
                If clsACW.returnLWPoly(j.polyid, b) Then
                    Dim lnidx As Integer: lnidx = myalign.findAlignment(j.roadname)
                    If lnidx <= 0 Then GoTo nextJ
                    Dim theFrame As New clsTempAlignmentFrame(b)
                    Dim theAlignment As New clsMyAlignment(False)
                    theFrame.setUpNewAlignment(theAlignment)
                    Dim num As Integer
                    ' The same makeAlign, expandAlign and pointLocation sequence runs in each
                    ' method here before returnSegment is read.
                    theAlignment.makeAlign(num)


                    theAlignment.expandAlign()
                    Dim x As Double, y As Double, z As Double
                    ' The label goes at the point lying at the stored distance along the polyline,
                    ' with zero offset.
                    theAlignment.pointLocation(j.distance, 0.0#, x, y, z)

                    Dim apt As AlignmentPtTYP
                    apt = theAlignment.returnSegment                                 'A
                    If apt.plotCode <> "T" Then GoTo nextJ
                    Dim np As New List(Of clsLotChainage)
                    Dim p As clsLotChainage
                    '
                    p = New clsLotChainage    ' find end closest to the alignment
                    np.Add(p)
                    ' Both candidates carry the same tangent ends; they differ only in which end
                    ' is stationed against the road alignment, x1,y1 here and x2,y2 in the second.
                    p.x1 = apt.InTanX : p.y1 = apt.InTanY
                    p.x2 = apt.OutTanX : p.y2 = apt.OutTanY
                    Try
                        myalign.stationOffset(lnidx, p.x1, p.y1, p.roadchainage, p.roadoffset, z)
                    Catch ex As Exception
                        ' A failed stationing leaves chainage -999 and offset 0, and is passed over
                        ' in the comparison below when the other end succeeds.
                        p.roadchainage = -999
                        p.roadoffset = 0
                    End Try

                    p = New clsLotChainage    ' find end closest to the alignment
                    np.Add(p)
                    p.x1 = apt.InTanX : p.y1 = apt.InTanY
                    p.x2 = apt.OutTanX : p.y2 = apt.OutTanY
                    Try
                        myalign.stationOffset(lnidx, p.x2, p.y2, p.roadchainage, p.roadoffset, z)
                    Catch ex As Exception
                        p.roadchainage = -999
                        p.roadoffset = 0
                    End Try

                    Dim lp As clsLotChainage
                    ' nearerEnd gives ties to the second entry. For example,
                    ' offsets 3.2 and -7.5 give the first entry, and 4 and -4 give the second.
                    lp = clsLotChainage.nearerEnd(np.Item(0), np.Item(1))

                    ' Rotation from the bearing: for a bearing of 0.5 rad, a negative offset gives
                    ' 1.0708 rad, while a zero or positive offset gives 1.0708 - pi = -2.0708 rad,
                    ' half a turn round.
                    Dim a As Double
                    If j.offset < 0 Then
                        a = (Math.PI / 2) - lp.bearing()
                    Else
                        a = (Math.PI / 2) - (lp.bearing() + Math.PI)
                    End If

                    With pst
                        .clearData()
                        ' The five plot variables set here are filled the same way in additem,
                        ' addALL, edit and updateOnePoint.
                        .addToPlotVarDouble("lotChain1", lp.roadchainage)
                        .addToPlotVarDouble("lotDist2", lp.distance)
                        .addToPlotVarString("lotBear3", fRadToDMS(lp.bearing, 2))
                        .addToPlotVarDouble("lotOffset4", lp.roadoffset)
                        .addToPlotVarString("lotRoadName5", j.roadname)
                    End With
                    pst.setsurfacevalues()

                    Dim scaling As Double = Me.scaling.returnScale
                    ' plotCounter goes up once for each label plotted through the scaling object.
                    Me.scaling.plotCounter += 1

                    ' transno joins the item number and the style id with "^", tying each drawn
                    ' label to its list entry.
                    Dim transno As String: transno = j.number & "^" & pst.internalID
                    pst.plot("XR-LOTCHAIN", myData, False, Me.listNumber, x, y, True, a, transno, scaling,
                    -1, Nothing, zdat.myCache, True, myPlotSettings)

                End If
nextJ:
            Next 'loop through objects in the list for this object type.
        End If
        For Each iitem In myData
            ' The first "\G#@" field of each new object's XDATA is its key; keys plotted again are
            ' kept, so only stale ones reach deleteKey.
            Dim newKeys() As String = Split(iitem.setOutXData, "\G#@")
            If keysToDelete.ContainsKey(newKeys(0)) Then
                keysToDelete.Remove(newKeys(0))
            End If
        Next

        ' clsIgnoreObjectModify is created before the cache draws and deletes and is reset after
        ' them, bracketing those changes.
        Dim acIgnore As New clsIgnoreObjectModify

        zdat.myCache.drawSetOutObjects(myData)
        zdat.myCache.deleteKey(keysToDelete)
        acIgnore.resetIgnoreSetting()


    End Sub


    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Adds one label at the picked point. The pick is projected onto the polyline to get its
    ''' distance and side, the tangent there is stationed, and the label is placed at the foot of
    ''' the projection. Returns 99 with a message when the pick is not on a tangent, otherwise 0
    ''' after appending the item and refreshing the drawing. The road alignment index is not tested
    ''' here, so a failed stationing falls back to the -999 values.
    ''' </summary>
    Public Overrides Function additem(plotstyle As clsPlotDrawAllItems,
            polyline As BricscadDb.AcadLWPolyline, roadname As String, point As Teigha.Geometry.Point3d) As Integer
        ' records the offset distance of the point to the alignment
        Dim p As New clsLabellingLotChainage0


        Dim lnidx As Integer
        lnidx = myalign.findAlignment(roadname)

        Dim theFrame As New clsTempAlignmentFrame(polyline)
        Dim theAlignment As New clsMyAlignment(False)
        theFrame.setUpNewAlignment(theAlignment)
        Dim num As Integer

        theAlignment.makeAlign(num)

        theAlignment.expandAlign()
        Dim dist As Double, offset As Double
        ' checkOffsetSeg gives the distance along the polyline and the signed offset of the pick;
        ' only the sign of the offset is stored.
        theAlignment.checkOffsetSeg(point.X, point.Y, dist, offset)
        Dim roadx As Double, roady As Double, roadz As Double

        theAlignment.pointLocation(dist, 0.0#, roadx, roady, roadz)

        Dim apt As AlignmentPtTYP
        apt = theAlignment.returnSegment                                 'A

        If apt.plotCode <> "T" Then
            MsgBox("Error. Need to pick a tangent", vbOKOnly, "Civil Site Design")
            Return 99
        End If

        Dim np As New List(Of clsLotChainage)
        Dim q As clsLotChainage
        '
        q = New clsLotChainage    ' find end closest to the alignment
        np.Add(q)
        q.x1 = apt.InTanX : q.y1 = apt.InTanY
        q.x2 = apt.OutTanX : q.y2 = apt.OutTanY
        Try
            myalign.stationOffset(lnidx, q.x1, q.y1, q.roadchainage, q.roadoffset, roadz)
        Catch ex As Exception
            q.roadchainage = -999
            q.roadoffset = 0
        End Try

        q = New clsLotChainage    ' find end closest to the alignment
        np.Add(q)
        q.x1 = apt.InTanX : q.y1 = apt.InTanY
        q.x2 = apt.OutTanX : q.y2 = apt.OutTanY
        Try
            myalign.stationOffset(lnidx, q.x2, q.y2, q.roadchainage, q.roadoffset, roadz)
        Catch ex As Exception
            q.roadchainage = -999
            q.roadoffset = 0
        End Try

        Dim lp As clsLotChainage
        lp = clsLotChainage.nearerEnd(np.Item(0), np.Item(1))

        Dim a As Double
        If offset < 0 Then
            a = (Math.PI / 2) - lp.bearing()
        Else
            a = (Math.PI / 2) - (lp.bearing() + Math.PI)
        End If


        With plotstyle
            .clearData()
            .addToPlotVarDouble("lotChain1", lp.roadchainage)
            .addToPlotVarDouble("lotDist2", lp.distance)
            .addToPlotVarString("lotBear3", fRadToDMS(lp.bearing, 2))
            .addToPlotVarDouble("lotOffset4", lp.roadoffset)
            .addToPlotVarString("lotRoadName5", roadname)
        End With
        plotstyle.setsurfacevalues()


        Dim myData As New List(Of clsMyObjectCollection)
        With p

            .polyid = polyline.Handle
            .roadname = roadname
            .distance = dist
            ' Math.Sign stores -1, 0 or 1; a 0 from a pick exactly on the line later takes the
            ' positive-side rotation, because every test uses offset < 0.
            p.offset = Math.Sign(offset)
            ' lastCounter is raised before it is used, so each new item gets a number one above
            ' the last one handed out.
            lastCounter += 1
            .number = lastCounter
        End With

        listofitems.Add(p)


        Dim scaling As Double = Me.scaling.returnScale
        Me.scaling.plotCounter += 1
        Dim pst As New RoadsDrainsCommunicator.clsPlotSettings99
        Dim transno As String
        transno = p.number & "^" & plotstyle.internalID
        plotstyle.plot("XR-LOTCHAIN", myData, False, Me.listNumber, roadx, roady, True, a, transno, scaling,
                       -1, Nothing, zdat.myCache, False, pst)
        zdat.myCache.drawSetOutObjects(myData)

        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()

        Return 0

    End Function
    ''' <summary>
    ''' Labels every tangent of the polyline in one pass. The picked spot must itself lie on a
    ''' tangent. Then each segment's start vertex is labelled, and the last segment's end vertex
    ''' too, with only that vertex stationed against the road instead of choosing the nearer end.
    ''' Vertices farther than maxoffset from the road are skipped, and all labels take the side of
    ''' the original pick. Returns 99 or 0 as additem does.
    ''' </summary>
    Public Function addALL(plotstyle As clsPlotDrawAllItems,
            polyline As BricscadDb.AcadLWPolyline, roadname As String, point As Teigha.Geometry.Point3d, maxoffset As Double) As Integer
        ' records the offset distance of the point to the alignment
        Dim p As New clsLabellingLotChainage0


        Dim lnidx As Integer
        lnidx = myalign.findAlignment(roadname)

        Dim theFrame As New clsTempAlignmentFrame(polyline)
        Dim theAlignment As New clsMyAlignment(False)
        theFrame.setUpNewAlignment(theAlignment)
        Dim num As Integer

        theAlignment.makeAlign(num)

        theAlignment.expandAlign()
        Dim dist As Double, offset As Double
        theAlignment.checkOffsetSeg(point.X, point.Y, dist, offset)
        Dim roadx As Double, roady As Double, roadz As Double
        Dim a As Double
        theAlignment.pointLocation(dist, 0.0#, roadx, roady, roadz)

        Dim apt As AlignmentPtTYP
        apt = theAlignment.returnSegment                                 'A

        If apt.plotCode <> "T" Then
            MsgBox("Error. Need to pick a tangent", vbOKOnly, "Civil Site Design")
            Return 99
        End If

        Dim myData As New List(Of clsMyObjectCollection)


        Dim reversed As Boolean = False
        Dim pst1 As New RoadsDrainsCommunicator.clsPlotSettings99
        ' Runs numSegments + 1 times, and the extra pass reuses the last segment with its ends
        ' swapped. With 3 segments, q = 1, 2 and 3 label segment starts, and q = 4 labels the end
        ' of segment 3 with reversed set.
        For q = 1 To theAlignment.numSegments + 1

            If q > theAlignment.numSegments Then reversed = True
            If reversed Then
                apt = theAlignment.returnSegment(q - 1)                                 'A
            Else
                apt = theAlignment.returnSegment(q)                                 'A
            End If


            If apt.plotCode <> "T" Then GoTo nextq

            Dim np As New List(Of clsLotChainage)
            Dim r As clsLotChainage
            '
            r = New clsLotChainage    ' find end closest to the alignment
            np.Add(r)
            If Not reversed Then
                r.x1 = apt.InTanX : r.y1 = apt.InTanY
                r.x2 = apt.OutTanX : r.y2 = apt.OutTanY
            Else
                ' Swapping the ends makes x1,y1 the segment's end point, which is the point
                ' stationed and labelled in the reversed pass.
                r.x2 = apt.InTanX : r.y2 = apt.InTanY
                r.x1 = apt.OutTanX : r.y1 = apt.OutTanY
            End If
            Try
                myalign.stationOffset(lnidx, r.x1, r.y1, r.roadchainage, r.roadoffset, roadz)
            Catch ex As Exception
                ' A failed stationing leaves offset 0, which passes the maxoffset test, so that
                ' vertex is still labelled with chainage -999.
                r.roadchainage = -999
                r.roadoffset = 0
            End Try

            Dim lp As clsLotChainage
            lp = np.Item(0)
            roadx = lp.x1
            roady = lp.y1
            ' Uses the absolute offset: with maxoffset 20, a vertex at -25.3 is skipped, while one
            ' at 12.0 or exactly 20 is kept.
            If Math.Abs(lp.roadoffset) > maxoffset Then GoTo nextq

            ' The reversed pass swaps the two rotation branches to match its swapped ends.
            If Not reversed Then
                If offset < 0 Then
                    a = (Math.PI / 2) - lp.bearing()
                Else
                    a = (Math.PI / 2) - (lp.bearing() + Math.PI)
                End If
            Else
                If offset < 0 Then
                    a = (Math.PI / 2) - (lp.bearing() + Math.PI)
                Else
                    a = (Math.PI / 2) - lp.bearing()
                End If
            End If

            With plotstyle
                .clearData()
                .addToPlotVarDouble("lotChain1", lp.roadchainage)
                .addToPlotVarDouble("lotDist2", lp.distance)
                .addToPlotVarString("lotBear3", fRadToDMS(lp.bearing, 2))
                .addToPlotVarDouble("lotOffset4", lp.roadoffset)
                .addToPlotVarString("lotRoadName5", roadname)
            End With
            plotstyle.setsurfacevalues()


            p = New clsLabellingLotChainage0
            Dim offset1 As Double
            ' The vertex is projected back onto the polyline, so the stored distance points at
            ' this vertex; the stored side is still that of the original pick.
            theAlignment.checkOffsetSeg(roadx, roady, dist, offset1)

            With p

                .polyid = polyline.Handle
                .roadname = roadname
                .distance = dist
                p.offset = Math.Sign(offset)
                lastCounter += 1
                .number = lastCounter
            End With

            listofitems.Add(p)


            Dim scaling As Double = Me.scaling.returnScale
            Me.scaling.plotCounter += 1
            Dim transno As String
            transno = p.number & "^" & plotstyle.internalID
            ' Labels build up in myData and are drawn together after the loop.
            plotstyle.plot("XR-LOTCHAIN", myData, False, Me.listNumber, roadx, roady, True, a, transno, scaling,
                       -1, Nothing, zdat.myCache, False, pst1)


nextq:
        Next 'q

        zdat.myCache.drawSetOutObjects(myData)

        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()

        Return 0

    End Function



    ''' <summary>
    ''' Removes this list's file; a missing file or any other error is ignored.
    ''' </summary>
    Public Sub delete()
        Try
            My.Computer.FileSystem.DeleteFile(filename)
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Each list number gets its own file; for list 7 the path ends in Labelling\LotChain\7.txt.
    ''' </summary>
    Public Overrides Function filename() As String
        filename = pbFixed(zdat.filePaths.baseFolder) &
                           "Labelling\LotChain\" & listNumber.ToString & ".txt"
    End Function
    ''' <summary>
    ''' Returns the folder path and also tries to create the folder, ignoring any error.
    ''' </summary>
    Public Overrides Function directory() As String
        directory = pbFixed(zdat.filePaths.baseFolder) & "Labelling\LotChain\"
        Try
            My.Computer.FileSystem.CreateDirectory(directory)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Replots one label after a drawn entity carrying its XDATA was moved. The third "|" field of
    ''' the XDATA gives the item number and the fourth a text pointer. With no moved entity, or a
    ''' moved entity that is not the label's insert, the label is recomputed from stored data. When
    ''' the insert itself moved, computeInsert works from its new position. Codes 90, 91 and 92 from
    ''' either compute call end the method with a message.
    ''' </summary>
    Public Overrides Sub updateOnePoint(xdataRandom As RoadsDrainsCommunicator.clsRandomMoveEntity)
        Dim udata() As String = Split(xdataRandom.xdata, "\G#@")
        Dim a As Double
        Dim udlist() As String = Split(udata(0), "|")
        Dim newData As New List(Of clsMyObjectCollection)

        Dim pst As clsPlotDrawAllItems 'plot style structure list.
        Dim ei As RoadsDrainsCommunicator.clsAutocadEntityReturn
        Dim txtptr As Integer

        Dim splitData As New clsSplitLabelling
        splitData.breakstring(xdataRandom.xdata)


        Dim textFound As Boolean = False

        Dim myPlotSettings As New RoadsDrainsCommunicator.clsPlotSettings99

        Dim mydata As clsLotChainage
        Dim x As Double, y As Double

        For Each j In listofitems
            ' Compares against Val of the trimmed field; only the first item with that number is
            ' replotted, and then the loop ends.
            If j.number = Val(Trim(udlist(2))) Then

                pst = zdat.localPlotItems.getstyle(plotstyle)
                If pst IsNot Nothing Then
                    ei = xdataRandom.entityXYFound
                    If ei Is Nothing Then
                        Select Case j.computeExisting(mydata, x, y)
                            Case 90
                                MsgBox("Error. Alignment deleted", vbOKOnly, "Civil Site Design")
                                Exit Sub
                            Case 91
                                MsgBox("Error. Polyline deleted", vbOKOnly, "Civil Site Design")
                                Exit Sub
                            Case 92
                                MsgBox("Error. Need to pick a tangent", vbOKOnly, "Civil Site Design")
                                Exit Sub
                        End Select
                    ElseIf pst.movedEntityIsInsert(splitData.textID) Then
                        Select Case j.computeInsert(mydata, ei.x, ei.y, x, y)
                            Case 90
                                MsgBox("Error. Alignment deleted", vbOKOnly, "Civil Site Design")
                                Exit Sub
                            Case 91
                                MsgBox("Error. Polyline deleted", vbOKOnly, "Civil Site Design")
                                Exit Sub
                            Case 92
                                MsgBox("Error. Need to pick a tangent", vbOKOnly, "Civil Site Design")
                                Exit Sub
                            Case Else
                                ' Only this branch sets textFound, which the second plot call
                                ' passes on in place of True.
                                textFound = True
                        End Select
                    Else
                        Select Case j.computeExisting(mydata, x, y)
                            Case 90
                                MsgBox("Error. Alignment deleted", vbOKOnly, "Civil Site Design")
                                Exit Sub
                            Case 91
                                MsgBox("Error. Polyline deleted", vbOKOnly, "Civil Site Design")
                                Exit Sub
                            Case 92
                                MsgBox("Error. Need to pick a tangent", vbOKOnly, "Civil Site Design")
                                Exit Sub
                        End Select
                    End If

                    With pst
                        .clearData()
                        .addToPlotVarDouble("lotChain1", mydata.roadchainage)
                        .addToPlotVarDouble("lotDist2", mydata.distance)
                        .addToPlotVarString("lotBear3", fRadToDMS(mydata.bearing, 2))
                        .addToPlotVarDouble("lotOffset4", mydata.roadoffset)
                        .addToPlotVarString("lotRoadName5", j.roadname)
                    End With
                    pst.setsurfacevalues()

                    txtptr = Val(udlist(3))
                    If j.offset < 0 Then
                        a = (Math.PI / 2) - mydata.bearing()
                    Else
                        a = (Math.PI / 2) - (mydata.bearing() + Math.PI)
                    End If

                    Dim scaling As Double = Me.scaling.returnScale
                    Me.scaling.plotCounter += 1

                    Dim transno As String: transno = j.number & "^" & pst.internalID
                    ' Without a moved entity the plot call matches redrawData; with one, the text
                    ' pointer and the entity are passed on.
                    If ei Is Nothing Then
                        pst.plot("XR-LOTCHAIN", newData, False, Me.listNumber, x, y, True, a, transno, scaling,
                                 -1, Nothing, zdat.myCache, True, myPlotSettings)
                    Else
                        pst.plot("XR-LOTCHAIN", newData, False, Me.listNumber, x, y, textFound, a, transno, scaling,
                                 txtptr, ei, zdat.myCache, True, myPlotSettings)
                    End If

                    Exit For
                End If
            End If 'found the point in the list
        Next

        ' newData stays empty when no item number matched, and then the cache is left untouched.
        If newData.Count > 0 Then
            Dim acIgnore As New clsIgnoreObjectModify

            zdat.myCache.drawSetOutObjects(newData)

            acIgnore.resetIgnoreSetting()
        End If

    End Sub

    ''' <summary>
    ''' Gives the label's anchor: the point at the item's stored distance along its polyline, at
    ''' zero offset. Returns False with a message when the polyline handle or the road alignment no
    ''' longer resolves.
    ''' </summary>
    Public Overrides Function returnOriginalCoords(linenum As Integer, ByRef xold As Double, ByRef yold As Double) As Boolean
        Dim pt As clsLabellingLotChainage0
        pt = listofitems.item(linenum)

        Dim b As BricscadDb.AcadLWPolyline
        If clsACW.returnLWPoly(pt.polyid, b) Then
            Dim lnidx As Integer: lnidx = myalign.findAlignment(pt.roadname)
            If lnidx <= 0 Then
                MsgBox("Error. Alignment has been deleted", vbOKOnly, "Civil Site Design")
                Return False
            Else
                Dim theFrame As New clsTempAlignmentFrame(b)
                Dim theAlignment As New clsMyAlignment(False)
                theFrame.setUpNewAlignment(theAlignment)
                Dim num As Integer
                theAlignment.makeAlign(num)

                theAlignment.expandAlign()
                Dim x As Double, y As Double, z As Double
                theAlignment.pointLocation(pt.distance, 0.0#, x, y, z)

                xold = x : yold = y : Return True
            End If
        Else
            MsgBox("Error. This polyline has been deleted", vbOKOnly, "Civil Site Design")
            Return False
        End If

    End Function
    ''' <summary>
    ''' Moves an item to a new pick. It projects (xnew, ynew) onto the item's polyline and needs a
    ''' tangent there. It then labels the nearer tangent end, updates the item's distance and side,
    ''' and draws the new label. Returns 99 on every path, success included.
    ''' </summary>
    Public Overrides Function edit(plotstyle As clsPlotDrawAllItems, linenum As Integer, ByRef xnew As Double, ByRef ynew As Double) As Integer

        Dim pt As clsLabellingLotChainage0
        pt = listofitems.item(linenum)
        Dim myPlotSettings As New RoadsDrainsCommunicator.clsPlotSettings99
        Dim x As Double, y As Double, z As Double
        Dim b As BricscadDb.AcadLWPolyline
        If clsACW.returnLWPoly(pt.polyid, b) Then
            Dim lnidx As Integer: lnidx = myalign.findAlignment(pt.roadname)
            If lnidx <= 0 Then
                MsgBox("Error. Alignment has been deleted", vbOKOnly, "Civil Site Design")
                Return 99
            Else
                Dim theFrame As New clsTempAlignmentFrame(b)
                Dim theAlignment As New clsMyAlignment(False)
                theFrame.setUpNewAlignment(theAlignment)
                Dim num As Integer
                theAlignment.makeAlign(num)

                theAlignment.expandAlign()
                theAlignment.pointLocation(pt.distance, 0.0#, x, y, z)
                Dim dist As Double, offset As Double
                theAlignment.checkOffsetSeg(xnew, ynew, dist, offset)
                ' The label point is the foot of the new pick on the polyline.
                theAlignment.pointLocation(dist, 0.0#, x, y, z)
                Dim apt As AlignmentPtTYP
                apt = theAlignment.returnSegment                                 'A

                If apt.plotCode <> "T" Then
                    MsgBox("Error. Need to pick a tangent", vbOKOnly, "Civil Site Design")
                    Return 99
                End If

                Dim np As New List(Of clsLotChainage)

                Dim p As clsLotChainage
                '
                p = New clsLotChainage    ' find end closest to the alignment
                np.Add(p)
                p.x1 = apt.InTanX : p.y1 = apt.InTanY
                p.x2 = apt.OutTanX : p.y2 = apt.OutTanY
                Try
                    myalign.stationOffset(lnidx, p.x1, p.y1, p.roadchainage, p.roadoffset, z)
                Catch ex As Exception
                    p.roadchainage = -999
                    p.roadoffset = 0
                End Try
                '
                p = New clsLotChainage    ' find start closest to the alignment
                np.Add(p)
                p.x1 = apt.InTanX : p.y1 = apt.InTanY
                p.x2 = apt.OutTanX : p.y2 = apt.OutTanY
                Try
                    myalign.stationOffset(lnidx, p.x2, p.y2, p.roadchainage, p.roadoffset, z)
                Catch ex As Exception
                    p.roadchainage = -999
                    p.roadoffset = 0
                End Try

                Dim lp As clsLotChainage
                lp = clsLotChainage.nearerEnd(np.Item(0), np.Item(1))

                Dim a As Double
                If offset < 0 Then
                    a = (Math.PI / 2) - lp.bearing()
                Else
                    a = (Math.PI / 2) - (lp.bearing() + Math.PI)
                End If


                With plotstyle
                    .clearData()
                    .addToPlotVarDouble("lotChain1", lp.roadchainage)
                    .addToPlotVarDouble("lotDist2", lp.distance)
                    .addToPlotVarString("lotBear3", fRadToDMS(lp.bearing, 2))
                    .addToPlotVarDouble("lotOffset4", lp.roadoffset)
                    .addToPlotVarString("lotRoadName5", pt.roadname)
                End With
                plotstyle.setsurfacevalues()
                Dim newData As New List(Of clsMyObjectCollection)

                ' The item is changed in place in listofitems, so later redraws use the new
                ' distance and side.
                pt.distance = dist
                pt.offset = Math.Sign(offset)

                Dim scaling As Double = Me.scaling.returnScale
                Me.scaling.plotCounter += 1
                Dim transno As String
                transno = pt.number & "^" & plotstyle.internalID
                plotstyle.plot("XR-LOTCHAIN", newData, False, Me.listNumber, x, y, True, a, transno, scaling,
                               -1, Nothing, zdat.myCache, True, myPlotSettings)
                zdat.myCache.drawSetOutObjects(newData)
                clsACW.SetUpdateFlag()
                clsACW.updateDrawing()

                Return 99
            End If
        Else
            MsgBox("Error. This polyline has been deleted", vbOKOnly, "Civil Site Design")
            Return 99
        End If
    End Function
    ''' <summary>
    ''' Bounding box of the tangent segment at the item's stored distance, widened by 4 units each
    ''' way. Ends (10,20) and (30,5) give xmin 6, ymin 1, xmax 34, ymax 24. Returns False only when
    ''' the polyline handle no longer resolves.
    ''' </summary>
    Public Overrides Function returnExtents(lineNum As Integer, ByRef xmin As Double, ByRef ymin As Double, ByRef xmax As Double, ByRef ymax As Double) As Boolean
        Dim pcn As clsLabellingLotChainage0
        pcn = listofitems.item(lineNum)
        Dim b As BricscadDb.AcadLWPolyline
        If clsACW.returnLWPoly(pcn.polyid, b) Then
            Dim theFrame As New clsTempAlignmentFrame(b)
            Dim theAlignment As New clsMyAlignment(False)
            theFrame.setUpNewAlignment(theAlignment)
            Dim num As Integer
            theAlignment.makeAlign(num)

            theAlignment.expandAlign()
            Dim x As Double, y As Double, z As Double
            theAlignment.pointLocation(pcn.distance, 0.0#, x, y, z)
            Dim apt As AlignmentPtTYP
            apt = theAlignment.returnSegment
            Dim extra As Double: extra = 4.0#
            Dim db As New clsMaxMinVals
            db.maxMin(apt.InTanX, apt.InTanY)
            db.maxMin(apt.OutTanX, apt.OutTanY)

            xmin = db.xmin - extra : ymin = db.ymin - extra : xmax = db.xMax + extra : ymax = db.ymax + extra
            Return True
        Else
            Return False
        End If

    End Function


    ''' <summary>
    ''' Goes through directory, so asking for it also tries to create the folder.
    ''' </summary>
    Public Function labelsDirectory() As String Implements IRedrawLabels.labelsDirectory
        Return directory()
    End Function

    ''' <summary>
    ''' Read-write pass-through to listNumber, which names both the file and the XDATA keys.
    ''' </summary>
    Public Property LabelslistNumber As Integer
        Get
            Return listNumber
        End Get
        Set(value As Integer)
            listNumber = value
        End Set
    End Property

    Public Sub Labelsreadfile()
        readfile()
    End Sub

    ''' <summary>
    ''' Redraws without resetting edits, passing False as resetflag.
    ''' </summary>
    Public Sub redrawLabels() Implements IRedrawLabels.redrawLabels
        redrawData(False)
    End Sub

    ''' <summary>
    ''' Always returns an empty string and ignores assignment; hasAlignment and NOxData follow the
    ''' same pattern with False.
    ''' </summary>
    Public Property alignmentName As String Implements IRedrawLabels.alignmentName
        Get
            Return ""
        End Get
        Set(value As String)

        End Set
    End Property

    Public Property descriptionINT As String Implements IRedrawLabels.descriptionINT
        Get
            Return description
        End Get
        Set(value As String)
            description = value
        End Set
    End Property

    Public Property hasAlignment As Boolean Implements IRedrawLabels.hasAlignment
        Get
            Return False
        End Get
        Set(value As Boolean)

        End Set
    End Property

    Public Property NOxData As Boolean Implements IRedrawLabels.NOxData
        Get
            Return False
        End Get
        Set(value As Boolean)

        End Set
    End Property
End Class

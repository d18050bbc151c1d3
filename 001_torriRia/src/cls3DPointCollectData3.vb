Option Compare Text
''' <summary>
''' Holds the collections and a sequence counter saved alongside them; the constructor loads the
''' default file at once.
''' </summary>
Public Class cls3DPointCollectData3
    Public sequenceNo As Integer
    Public datafiles As List(Of cls3DPointCollectData2)
    Public Sub New()
        datafiles = New List(Of cls3DPointCollectData2)
        read()
    End Sub
    Public Function finditem(ByVal cboCOllectionname As String) As cls3DPointCollectData2

        ' Both sides are trimmed and upper-cased, so surrounding spaces and case never stop a
        ' match; the first match wins, and Nothing comes back when none match.
        cboCOllectionname = Trim(UCase(cboCOllectionname))

        For Each p In datafiles
            If Trim(UCase(p.cboCOllectionName)) = cboCOllectionname Then
                Return p
            End If
        Next
        Return Nothing
    End Function
    Public Function filename() As String
        Dim fn As String
        fn = pbFixed(zdat.filePaths.datafolder) & "3DPointMaker.3DP"
        Return fn
    End Function
    Public Sub read(Optional ByVal specFile As String = "")
        ' A blank or all-space argument falls back to the default file.
        If Trim(specFile) = "" Then specFile = Me.filename
        ' Cleared before the existence check, so a missing file leaves an empty list rather than
        ' stale collections.
        datafiles.Clear()

        If Not PBFileExists(specFile) Then Exit Sub

        Dim items() = IO.File.ReadAllLines(specFile), ty() As String
        Dim tc As cls3DPointCollectData2, tp As cls3DPointCollectData1
        For Each s In items
            If Trim(s) <> "" Then
                ty = Split(s, "/*\")
                ' Val reads the leading number, so a non-numeric type becomes 0.
                Dim ty0 As SundryItems = Val(ty(0))
                Select Case ty0
                    Case SundryItems.ThreeDPointCollectionName
                        tc = New cls3DPointCollectData2
                        tc.parentClass = Me
                        datafiles.Add(tc)
                        tc.breakstring(ty(1))
                    ' Heading and point records go to tc, the collection made by the last name
                    ' record, so a name record must come before them in the file.
                    Case SundryItems.ThreeDPointCollection
                        tc.headingdata.breakString(ty(1))

                    Case SundryItems.ThreeDPointSinglePt
                        tp = New cls3DPointCollectData1
                        tc.list.Add(tp)
                        tp.breakString(ty(1))

                    ' The counter record restores sequenceNo; its position in the file does not
                    ' matter.
                    Case SundryItems.ThreePointCOunter
                        Me.breakstring(ty(1))
                End Select
            End If

        Next
    End Sub


    Public Sub breakstring(ByVal data As String)
        Dim ty() As String = Split(data, "|")
        ' Only the first "|" field is used; Val turns an empty field into 0.
        sequenceNo = Val(ty(0))

    End Sub
    Public Sub save(ByVal specfile As String)

        If Trim(specfile) = "" Then specfile = filename()
        Dim data As New List(Of String)

        ' The counter line goes first, then each collection adds its own lines in list order,
        ' using the record types that read() splits back apart.
        data.Add(makestring)
        For Each p In datafiles
            p.addToOutput(data)
        Next
        IO.File.WriteAllLines(specfile, data)
    End Sub
    Public Function makestring() As String
        Dim s As New Text.StringBuilder
        s.Append(SundryItems.ThreePointCOunter)
        s.Append("/*\")

        appendItem(s, sequenceNo)
        Return s.ToString
    End Function
    ''' <summary>
    ''' The combo lists the collection names in the same order as datafiles.
    ''' </summary>
    Public Sub fillCombo(ByVal cbo As ComboBox)
        cbo.Items.Clear()
        For Each p In datafiles
            cbo.Items.Add(p.cboCOllectionName)
        Next
    End Sub
    Public Sub draw()
        Dim outList As New List(Of clsMyObjectCollection)
        Dim keyString As String = "X3D|"
        Dim setNameHash As New Dictionary(Of String, clsAutocadARDApplication)
        ' Cached objects whose keys match "X3D|" are looked up first and handed to every
        ' collection's draw. The matched keys are then deleted and the newly collected objects
        ' drawn, so redrawing replaces the earlier 3D point objects rather than stacking copies.
        setNameHash = zdat.myCache.matchKeyListAlignAnnotate(keyString)

        For Each d In datafiles
            d.draw(outList, setNameHash)
        Next
        zdat.myCache.deleteKey(setNameHash)
        zdat.myCache.drawSetOutObjects(outList)
        SetUpdateFlag()
        updateDrawing()
    End Sub
End Class

''' <summary>
''' One layer-to-code pair, stored as a single "layer|code" line.
''' </summary>
Public Class cls3dpolytoxsect0
    Public layername As String
    Public code As String
    Public Sub New()

    End Sub
    Public Function makestring() As String
        Return layername & "|" & code
    End Function
    ''' <summary>
    ''' The data must contain a "|", because ty(1) is read unconditionally.
    ''' </summary>
    Public Sub breakstring(ByVal data As String)
        Dim ty() As String
        ty = Split(data, "|")
        layername = ty(0)
        code = ty(1)
    End Sub
End Class

''' <summary>
''' One chainage band: its integer index, its centre chainage (index times indexrange), and every
''' bucket whose chainage range reaches it.
''' </summary>
Public Class clsBucketChIndex
    Public listofbuckets As List(Of cls3dpolybuckets)
    Public chainageIndex As Double
    Public chainage As Double
    Public Sub New()
        listofbuckets = New List(Of cls3dpolybuckets)
    End Sub
End Class
''' <summary>
''' A run of consecutive vertices from one 3D polyline, with its layer code, plan bounding box and
''' chainage range along an alignment.
''' </summary>
Public Class cls3dpolybuckets
    Public code As String
    ''' <summary>
    ''' The very large start value stays only if computechainages never runs or exits before
    ''' measuring.
    ''' </summary>
    Public startchainage As Double = 1.0E30
    Public startoffset As Double
    Public endchainage As Double = 1.0E30
    Public endOffset As Double
    Public maxmin As clsMaxMinVals
    Public outsideAlignmentBox As Boolean
    Public alignmentName As String
    Public coords As List(Of clsXyzPoint) 'contains X and Y and Z
    Public Sub New()
        coords = New List(Of clsXyzPoint)
    End Sub
    ''' <summary>
    ''' Returns True for the first segment of coords crossed by the section line (x1,y1)-(x2,y2).
    ''' The offset magnitude is the crossing's distance from the centre (xc,yc). Its sign comes from
    ''' the test point, which lies testoffset toward the right end. For example, with testoffset 0.1
    ''' a crossing 5 to the right gives d2 5 and dtest 4.9, so +5. A crossing 5 to the left gives
    ''' dtest 5.1, so -5. A crossing within testoffset of the test point counts as positive.
    ''' </summary>
    Public Function computeoffsetandlevel(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal xc As Double, ByVal yc As Double, _
                                          ByVal xtest As Double, ByVal ytest As Double, ByVal testoffset As Double, ByRef offset As Double, ByRef z5 As Double) As Boolean
        Dim outx As Double, outy As Double
        Dim d2 As Double, dtest As Double

        With myUtility
            For n1 As Integer = 0 To coords.Count - 2

                If .LineIntersectPts(x1, y1, x2, y2, coords(n1).x, coords(n1).y, coords(n1 + 1).x, coords(n1 + 1).y, outx, outy, False, 0.0001) Then
                    d2 = myUtility.distance(xc, yc, outx, outy)
                    dtest = myUtility.distance(xtest, ytest, outx, outy)
                    If dtest >= testoffset Then
                        If d2 > dtest Then
                            offset = d2
                        Else
                            offset = -d2
                        End If
                    Else
                        offset = d2


                    End If

                    ' The level is interpolated along the crossed segment at the crossing point.
                    ' Later crossings are ignored, and with no crossing offset and z5 are left
                    ' untouched.
                    .computeLevel(coords(n1).x, coords(n1).y, coords(n1).z, coords(n1 + 1).x, coords(n1 + 1).y, coords(n1 + 1).z, outx, outy, z5, Nothing)
                    Return True
                End If
            
            Next
        End With

        Return False

    End Function
    ''' <summary>
    ''' maxmin is always set afterwards, as an empty box when there are no vertices, so the
    ''' lineCrossesBoundingBox calls that come later find an object.
    ''' </summary>
    Public Sub computemaxmin()
        If coords.Count > 0 Then
            maxmin = New clsMaxMinVals
            For Each p In coords
                maxmin.maxMin(p.x, p.y)
            Next
        Else
            maxmin = New clsMaxMinVals
        End If
    End Sub
    ''' <summary>
    ''' Only polylines whose box crosses the alignment box are measured. The forward loop takes the
    ''' first vertex within maximumoffset of the alignment as the start, and stationOffset errors
    ''' are swallowed so vertices beyond the alignment are skipped. If no vertex qualifies, the
    ''' bucket is flagged outside and left out of the index.
    ''' </summary>
    Public Sub computechainages(ByVal alignmentnum As Integer, ByVal alignboundingbox As clsMaxMinVals, ByVal maximumoffset As Double)
        If coords.Count < 1 Then Exit Sub
        alignmentName = myalign.get_name(alignmentnum)
        Dim xsectoffset As Double

        If alignboundingbox.lineCrossesBoundingBox(maxmin.xmin, maxmin.ymin, maxmin.xMax, maxmin.ymax) Then
            Dim ok As Boolean = False
            Dim i As Integer, colock As Integer
            For i = 0 To coords.Count - 1
                Try
                    myalign.stationOffset(alignmentnum, coords(i).x, coords(i).y, startchainage, startoffset, xsectoffset)
                    If Math.Abs(startoffset) < maximumoffset Then
                        ok = True
                        colock = i
                        Exit For
                    End If
                Catch ex As Exception

                End Try
            Next
            If Not ok Then
                outsideAlignmentBox = True
                Exit Sub
            End If

            ok = False
            ' Searches back from the last vertex to the start vertex for the end chainage; it can
            ' stop at the start vertex itself, giving a zero-length range.
            For i = coords.Count - 1 To colock Step -1
                Try
                    myalign.stationOffset(alignmentnum, coords(i).x, coords(i).y, endchainage, endOffset, xsectoffset)
                    If Math.Abs(endOffset) < maximumoffset Then
                        Exit For
                    End If
                Catch ex As Exception

                End Try
            Next

        Else
            outsideAlignmentBox = True
        End If
    End Sub
End Class

''' <summary>
''' Per-alignment settings: the layer-to-code map and left and right section widths, stored in
''' "&lt;alignment&gt;.3dxsect" in the data folder.
''' </summary>
Public Class cls3dpolytoxsect1
    Public layerlist As Dictionary(Of String, cls3dpolytoxsect0)
    Public _alignmentname As String
    Private bucket As List(Of cls3dpolybuckets) 'bucket
    Public bucksetSize As Integer
    Public indexrange As Double
    Public txtdleftwidth As Double
    Public txtdrightwidth As Double
    Public index As Dictionary(Of Integer, clsBucketChIndex)
    ''' <summary>
    ''' The header line holds the widths; readindata expects it as the first line.
    ''' </summary>
    Public Function makestring() As String
        Return txtdleftwidth & "|" & txtdrightwidth
    End Function

    Public Function filename() As String
        Return zdat.filePaths.datafolder & _alignmentname & ".3dxsect"
    End Function
    Public Sub New(ByVal alignmentname As String)
        layerlist = New Dictionary(Of String, cls3dpolytoxsect0)
        _alignmentname = alignmentname
        Me.readindata()

    End Sub
    ''' <summary>
    ''' The file must have at least one line, and its header needs a "|". Later lines are layer|code
    ''' pairs keyed by upper-cased layer, and only the first entry is kept when a layer repeats.
    ''' </summary>
    Public Sub readindata()
        layerlist = New Dictionary(Of String, cls3dpolytoxsect0)
        If Not PBFileExists(Me.filename) Then Exit Sub
        Dim items = IO.File.ReadAllLines(filename)

        Dim pa() As String
        Dim nd As cls3dpolytoxsect0

        pa = Split(items(0), "|")
        txtdleftwidth = Val(pa(0))
        txtdrightwidth = Val(pa(1))

        ' The upper-cased keys let scanforobjectids match them against UCase of each entity's
        ' layer.
        For n = 1 To UBound(items)
            nd = New cls3dpolytoxsect0
            nd.breakstring(items(n))
            If Not layerlist.ContainsKey(UCase(nd.layername)) Then
                layerlist.Add(UCase(nd.layername), nd)
            End If

        Next
    End Sub
    Public Sub writeoutdata()

        Dim st As New List(Of String)

        st.Add(makestring)
        For Each p In layerlist
            st.Add(p.Value.makestring)
        Next
        IO.File.WriteAllLines(filename, st.ToArray)
    End Sub
    ''' <summary>
    ''' Rows with a blank layer cell are skipped; the rest are trimmed and keyed by upper-cased
    ''' layer, with the first occurrence kept.
    ''' </summary>
    Public Sub readfromflex(ByVal flex As DataGridView)

        Dim nn As cls3dpolytoxsect0
        layerlist = New Dictionary(Of String, cls3dpolytoxsect0)
        For n = 0 To flex.Rows.Count - 1
            If Trim(flex.Rows(n).Cells(0).Value) <> "" Then
                nn = New cls3dpolytoxsect0
                nn.layername = Trim(flex.Rows(n).Cells(0).Value)
                nn.code = Trim(flex.Rows(n).Cells(1).Value)
                If Not layerlist.ContainsKey(UCase(nn.layername)) Then
                    layerlist.Add(UCase(nn.layername), nn)
                End If
            End If
        Next
    End Sub
    Public Sub writetoflex(ByVal flex As DataGridView)
        clearFlex(flex, False)

        ' n counts rows from 0 in step with the dictionary order.
        Dim n As Integer = -1
        For Each p In layerlist
            n = n + 1
            addrowtoflexIfNeeded(n, flex)
            flex.Rows(n).Cells(0).Value = p.Value.layername
            flex.Rows(n).Cells(1).Value = p.Value.code

        Next

    End Sub


    Public Sub computeSections(ByVal chlist As List(Of clsSection2))

        Dim index As Integer, bucketitem As clsBucketChIndex, esoffset As Double, elevel As Double
        ' Widths are made positive, so the sign typed in for either side has no effect.
        txtdleftwidth = Math.Abs(txtdleftwidth)
        txtdrightwidth = Math.Abs(txtdrightwidth)
        Dim testoffset As Double = 0.1
        Dim x1 As Double, y1 As Double, x2 As Double, y2 As Double, xc As Double, yc As Double, xtest As Double, ytest As Double
        Dim tsects As List(Of sectionTYPEQZ), tsect As sectionTYPEQZ
        Dim res As New List(Of String)
        For Each c In chlist
            ' Sections whose chainage band has no buckets produce no output.
            index = Me.indexchainage(c.gch.chainage)
            If Me.index.ContainsKey(index) Then
                bucketitem = Me.index(index)
                xc = c.gch.x : yc = c.gch.y
                ' The section line runs from the left width on one side of the centre point to the
                ' right width on the other, using sinSq and cosSq as its direction; the test point
                ' sits 0.1 toward the right end.
                x1 = xc - c.gch.sinSq * txtdleftwidth : y1 = yc - c.gch.cosSq * txtdleftwidth
                x2 = xc + c.gch.sinSq * txtdrightwidth : y2 = yc + c.gch.cosSq * txtdrightwidth
                xtest = xc + c.gch.sinSq * testoffset : ytest = yc + c.gch.cosSq * testoffset
                tsects = New List(Of sectionTYPEQZ)
                For Each b In bucketitem.listofbuckets
                    ' The cheap bounding-box test filters buckets before the segment-by-segment
                    ' intersection.
                    If b.maxmin.lineCrossesBoundingBox(x1, y1, x2, y2) Then
                        If b.computeoffsetandlevel(x1, y1, x2, y2, c.gch.x, c.gch.y, xtest, ytest, testoffset, esoffset, elevel) Then
                            tsect = New sectionTYPEQZ
                            sectCheck(103) = 1
                            tsect.offsetQZ = esoffset
                            tsect.levelQZ = elevel
                            tsect.desLabelQZ = b.code
                            tsects.Add(tsect)
                        End If
                    End If
                Next

                ' Only sections with at least one hit are written: a chainage line, a count line,
                ' then one "offset,level,code" line per hit, in the order set by sectionTYPEQZ's
                ' own comparison.
                If tsects.Count > 0 Then
                    tsects.Sort()
                    res.Add(c.gch.chainage)
                    res.Add(tsects.Count)
                    For Each t In tsects
                        res.Add(t.offsetQZ & "," & t.levelQZ & "," & t.desLabelQZ)
                    Next
                End If
            End If
        Next

        Dim filnm As String = zdat.filePaths.datafolder & _alignmentname & ".xsectfrom3dpoly"
        IO.File.WriteAllLines(filnm, res.ToArray)

    End Sub

    ''' <summary>
    ''' Each bucket holds at most 101 vertices, and each band spans 20 of chainage. The steps depend
    ''' on each other in order: boxes need the vertices, chainages need the boxes, and the index
    ''' needs the chainages and outside flags.
    ''' </summary>
    Public Sub createCoordBuckets()
        bucket = New List(Of cls3dpolybuckets)
        bucksetSize = 100
        indexrange = 20

        Me.scanforobjectids()
        Me.computemaxminetc()
        Me.computeChainages()
        Me.computeindexlist()

    End Sub

    Public Sub computeindexlist()
        index = New Dictionary(Of Integer, clsBucketChIndex)
        Dim indexb1 As Integer, indexb2 As Integer, tbucketchindex As clsBucketChIndex

        For Each b In bucket
            If Not b.outsideAlignmentBox Then
                ' The 0.001 margins push a range that ends on a band edge into the neighbouring
                ' band as well. With indexrange 20, chainages 35 to 78 give 34.999/20 → 2 and
                ' 78.001/20 → 4, so bands 2, 3 and 4.
                indexb1 = Me.indexchainage(Math.Min(b.startchainage, b.endchainage) - 0.001)
                indexb2 = Me.indexchainage(Math.Max(b.startchainage, b.endchainage) + 0.001)
                For i As Integer = indexb1 To indexb2
                    If index.ContainsKey(i) Then
                        tbucketchindex = index(i)
                    Else
                        tbucketchindex = New clsBucketChIndex
                        tbucketchindex.chainageIndex = i
                        tbucketchindex.chainage = i * indexrange
                        index.Add(i, tbucketchindex)
                    End If
                    tbucketchindex.listofbuckets.Add(b)
                Next
            End If
        Next
    End Sub
    Public Function indexchainage(ByVal chainage As Double) As Integer
        Dim index As Integer
        ' Assigning the Double to an Integer rounds to nearest, halves to even. Band i therefore
        ' covers roughly (i-0.5)·indexrange to (i+0.5)·indexrange: chainage 35 gives 1.75 → 2, and
        ' 29 gives 1.45 → 1.
        index = chainage / indexrange
        Return index
    End Function
    Public Sub computeChainages()
        Dim alignnm As Integer = myalign.findAlignment(_alignmentname)
        Dim alignmentboundingbox As New clsMaxMinVals
        ' The larger width goes both to the alignment box and as the largest offset a vertex may
        ' have to count toward a bucket's chainage range.
        myalign.returnBoundingBox(alignnm, alignmentboundingbox.xmin, alignmentboundingbox.ymin, alignmentboundingbox.xMax, alignmentboundingbox.ymax, Math.Max(txtdleftwidth, txtdrightwidth))
        For Each p In bucket
            p.computechainages(alignnm, alignmentboundingbox, Math.Max(txtdleftwidth, txtdrightwidth))
        Next
    End Sub
    Public Sub computemaxminetc()
        For Each p In bucket
            p.computemaxmin()
        Next
    End Sub

    ''' <summary>
    ''' Locks the active drawing and walks model space, turning each 3D polyline on a mapped layer
    ''' into one or more buckets tagged with that layer's code.
    ''' </summary>
    Private Sub scanforobjectids()

        Dim myLock As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim ignoreobject As New clsIgnoreObjectModify

        Dim ln As String, c2d As cls3dpolytoxsect0
        Dim db As Teigha.DatabaseServices.Database

        Try
            Dim myDoc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            myLock = myDoc.LockDocument
            db = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
            Try

                Dim acDoc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

                Using myt As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction

                    ' Open the Block table for read
                    Dim acBlkTbl As Teigha.DatabaseServices.BlockTable
                    acBlkTbl = myt.GetObject(acDoc.Database.BlockTableId, Teigha.DatabaseServices.OpenMode.ForRead)
                    Dim roadsys As Teigha.DatabaseServices.BlockTableRecord


                    ' Open the Block table record Model space for write
                    roadsys = myt.GetObject(acBlkTbl(Teigha.DatabaseServices.BlockTableRecord.ModelSpace), Teigha.DatabaseServices.OpenMode.ForWrite)
                    Dim bb As Boolean
                    Dim cn As Integer = 0

                    For Each bid As Teigha.DatabaseServices.ObjectId In roadsys
                        ' Errors from a single entity are swallowed, so one unreadable entity does
                        ' not end the scan.
                        Try
                            Dim tentity As Teigha.DatabaseServices.Entity = myt.GetObject(bid, Teigha.DatabaseServices.OpenMode.ForRead)

                            ' Option Compare Text makes this comparison case-insensitive, so it
                            ' matches the Polyline3d type name.
                            If tentity.GetType.Name = "PolyLine3D" Then
                                Dim p3d As Teigha.DatabaseServices.Polyline3d = tentity
                                Dim v3d As Teigha.DatabaseServices.PolylineVertex3d
                                bb = False
                                ln = UCase(tentity.Layer)
                                If layerlist.ContainsKey(ln) Then
                                    bb = True
                                    c2d = layerlist(ln)
                                    Dim n As Integer
                                    Dim tbuck As New cls3dpolybuckets()
                                    bucket.Add(tbuck)
                                    tbuck.code = c2d.code
                                    n = 0
                                    For Each pId As Teigha.DatabaseServices.ObjectId In p3d
                                        v3d = myt.GetObject(pId, Teigha.DatabaseServices.OpenMode.ForRead)
                                        Dim b As Teigha.Geometry.Point3d = v3d.Position
                                        Dim tpoint As New clsXyzPoint(b.X, b.Y, b.Z)

                                        n = n + 1
                                        tbuck.coords.Add(tpoint)

                                        ' When a bucket passes bucksetSize vertices, a new bucket
                                        ' starts with that same vertex, so neighbouring buckets
                                        ' share an end point and no segment is lost. For example,
                                        ' 250 vertices give buckets of 101, 101 and 50.
                                        If n > bucksetSize Then
                                            tbuck = New cls3dpolybuckets()
                                            bucket.Add(tbuck)
                                            n = 1
                                            tbuck.coords.Add(tpoint)
                                            tbuck.code = c2d.code
                                        End If
                                    Next

                                End If
                            End If
                        Catch ex As Exception

                        End Try
                    Next
                    myt.Commit()
                End Using
            Catch ex As Exception
                debugPrintException(ex)

            End Try

        Catch ex As Exception
            debugPrintException(ex)

        Finally
            ' The document lock is released here whatever happened inside the transaction.
            myLock.Dispose()
        End Try

        ignoreobject.resetIgnoreSetting()

    End Sub
End Class

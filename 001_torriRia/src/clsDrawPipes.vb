' Draws a run of pipes, or the ground surface along them, as one polyline entity in a vertical
' profile viewport, with optional depth-offset and stored-surface lines and rotated invert labels.
' createdata must run first: it stores the pipes and chains their chainages end to end. draw
' scales levels into control coordinates and pushes them into entities that are created once and
' afterwards only get new vertices. Labels and extra lines are pooled, so repeat draws reuse them
' and hide leftovers. computeTranslationAndScaling and translate then shift and rescale the main
' path relative to the insertPoint and lastScale that draw records.
Option Compare Text

Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports torriRia.modenumsVGE
Imports Drawing = System.Drawing
Imports torriRia.modStandardRoutines
Imports torriRia.clsCSDProfileStuff
Imports subEyeShot

Public Class clsDrawPipes
    Implements IDrawVGE

    ' Variables (instance) for the class
    ' "dataToDraw" should have all the stuff that needs drawing - each entry is the pipes defined, or the surface points defined (if not pipes)
    Private lastScale As New clsXYPoint
    ''' <summary>
    ''' Pipes in chainage order, replaced wholesale by createdata.
    ''' </summary>
    Public dataToDraw As New List(Of clsPipe)
    ''' <summary>
    ''' The single polyline entity holding every point of the last draw; it is created on the first
    ''' draw, added to the viewport once and afterwards only has its vertices replaced.
    ''' </summary>
    Public linear As clsMyLinearPath
    ''' <summary>
    ''' Pool of depth-offset lines, one slot per active depth setting; slots are reused across
    ''' draws, and unused ones keep idNumber -1 and stay hidden.
    ''' </summary>
    Public cover As New List(Of clsVGECover)
    ''' <summary>
    ''' Same pooling as cover, but each slot draws a stored surface profile from
    ''' drawingdata.surfaceData instead of the pipe's own surface points.
    ''' </summary>
    Public SURFACES As New List(Of clsVGECover)
    ''' <summary>
    ''' Control-space position of the first pipe's downstream invert at the last draw or move; also
    ''' the fixed point that translate scales about.
    ''' </summary>
    Public insertPoint As Point3D
    Public drawingtype As VGEDrawingENTITY
    Private IDSTuff As New clsIDStuff
    ''' <summary>
    ''' Pool of label entities reused by index on each draw; textcounter is the index of the last
    ''' one used in the current pass, starting from -1.
    ''' </summary>
    Private textlist As New List(Of Text)
    Private textcounter As Integer

    ''' <summary>
    ''' Scans in list order and returns the first pipe whose downstream-to-upstream chainage span
    ''' contains the value, as judged by inBetweenWithTolerance with tolerance 0.001; when none does
    ''' it returns Nothing, and no nearest-pipe search is made.
    ''' </summary>
    Public Function findbychainage(chainage As Double) As clsPipe
        ' returns ptr to the pipe at or nearest to chainage
        ' returns nearest pipe if no exact match - may return nothing
        For Each thePipe As clsPipe In dataToDraw
            If inBetweenWithTolerance(chainage, thePipe.dsChainage, thePipe.usChainage, 0.001) Then Return thePipe
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Splits pipes between two drawers: in currentSelectedPipe mode only the current pipe passes,
    ''' in any other mode every pipe except the current one passes, so no pipe is drawn by both.
    ''' </summary>
    Public Function checkcurrentpipe(apipe As clsPipe) As Boolean
        If drawingtype = VGEDrawingENTITY.currentSelectedPipe Then ' only do current pipe
            Return apipe.isCurrentPipe
        Else ' dont do current pipe
            Return Not apipe.isCurrentPipe
        End If
    End Function

    ''' <summary>
    ''' Rebuilds every point list from scratch on each call; drawingtype picks pipe outlines or
    ''' surface lines. Points are always appended to plotlist in pairs, a start and an end.
    ''' </summary>
    Public Sub draw(picVertPlot As myViewPort, scaling As clsVGEScaling) Implements IDrawVGE.draw
        ' method to draw pipes 
        '
        ' uses a generic list of points (must be x,y not entity values) for each pipe (if more than one entity)
        Dim temppt As New clsXYPoint
        Dim plotlist As List(Of Point3D) = New List(Of Point3D)
        Dim plotpt As Point3D
        Dim doPipe As Boolean
        Dim depthadjustment As Double
        Dim colour As Drawing.Color

        ' On an empty list nothing is touched, so earlier entities and labels stay as they were.
        If dataToDraw.Count = 0 Then Exit Sub

        ' Resets the label pool index so the first addtext call this pass reuses textlist(0).
        textcounter = -1
        Dim texty As String ' text for depth of pipe end at junction

        ' Default label offset is 0.5% of the control extent, replaced below by the percentage
        ' from the network settings.
        Dim textOffsetx As Double = (scaling.control.xmax - scaling.control.xmin) * 0.005
        Dim textOffsety As Double = (scaling.control.ymax - scaling.control.ymin) * 0.005
        Dim fontsize As Integer = 12
        Dim showpipeInvertText As Boolean = True
        Dim vgedepths As clsVGEDpeths1 = Nothing
        Dim vgeSurface As clsVGESurface1 = Nothing
        Dim vgenetwork As clsDrainNetwork1
        Dim COVERS As New List(Of clsVGECover)

        If dataToDraw.Count < 1 Then Exit Sub
        ' Font size, offsets, the invert-label switch and the depth and surface lists are read
        ' only from the first pipe's network.
        vgenetwork = dataToDraw(0).csdpipe.network
        If dataToDraw.Count > 0 Then
            fontsize = CInt(dataToDraw(0).csdpipe.network.VGESettings.cboFOntSize.text)
            ' The font size is clamped to at least 1, so a zero or negative setting still gives
            ' visible text.
            If fontsize < 1 Then fontsize = 1
            textOffsetx = (scaling.control.xmax - scaling.control.xmin) * dataToDraw(0).csdpipe.network.VGESettings.txtdOffsetPercen.Value
            textOffsety = (scaling.control.ymax - scaling.control.ymin) * dataToDraw(0).csdpipe.network.VGESettings.txtdOffsetPercen.Value
            If dataToDraw(0).csdpipe.network.VGESettings.chkShowPipeInverts.text = "1" Then showpipeInvertText = True Else showpipeInvertText = False
            vgedepths = dataToDraw(0).csdpipe.network.vgeDepths
            vgeSurface = dataToDraw(0).csdpipe.network.vgeSUrfaces
        End If
        ' Hide and reset every pooled line first; the loops below then reclaim slots by position
        ' for active entries only. Example: with 3 pooled covers and 2 active depths, slots 0 and
        ' 1 get idNumber 1 and 2, while slot 2 keeps -1 and stays hidden.
        CLEAReXTRAS(cover)
        CLEAReXTRAS(SURFACES)
        Dim count As Integer = 0
        If Not vgedepths Is Nothing Then
            For Each thedepth As clsVGEDpeths0 In vgedepths.list
                If thedepth.active.text = "1" Then
                    count += 1
                    Dim newcover As clsVGECover
                    ' A new slot is added only when active entries outnumber existing slots, so
                    ' the pool never shrinks.
                    If count > cover.Count Then
                        newcover = New clsVGECover
                        cover.Add(newcover)
                    End If
                    cover(count - 1).idNumber = count
                    cover(count - 1).COLOUR = Color.FromArgb(Val(thedepth.red.text), Val(thedepth.green.text), Val(thedepth.blue.text))
                    cover(count - 1).depthadjustment = thedepth.depth.Value
                End If
            Next
        End If
        ' count restarts because SURFACES is numbered independently of cover.
        count = 0
        If Not vgeSurface Is Nothing Then
            For Each surface As clsVGESurface0 In vgeSurface.list
                If surface.active.text = "1" Then
                    count += 1
                    Dim newcover As clsVGECover
                    If count > SURFACES.Count Then
                        newcover = New clsVGECover
                        SURFACES.Add(newcover)
                    End If
                    SURFACES(count - 1).idNumber = count
                    SURFACES(count - 1).COLOUR = Color.FromArgb(Val(surface.red.text), Val(surface.green.text), Val(surface.blue.text))
                    SURFACES(count - 1).surfacelist = surface
                End If
            Next
        End If

        For Each apipe As clsPipe In dataToDraw
            ' Pipes with a zero pit ID at either end are skipped entirely.
            If apipe.csdpipe.ds1Pit.globalPitID = 0 Or apipe.csdpipe.us2Pit.globalPitID = 0 Then Continue For
            ' Only pipes whose chainage span overlaps the visible data range are drawn.
            If overLap(apipe.dsChainage, apipe.usChainage, scaling.dataMin.x, scaling.dataMax.x) Then
                Select Case drawingtype
                    Case VGEDrawingENTITY.designPipes, VGEDrawingENTITY.currentSelectedPipe
                        doPipe = checkcurrentpipe(apipe)
                        If doPipe = True Then
                            ' Labels sit near the bottom edge of the control, not at the invert:
                            ' the downstream one is offset right of the pipe's downstream end with
                            ' TopLeft alignment, and the upstream one offset left of the upstream
                            ' end with BottomLeft alignment.
                            If showpipeInvertText Then
                                temppt.x = apipe.dsChainage
                                temppt.y = apipe.getLevel(pipelevellocations.dsInvert)
                                plotpt = scaling.scaleToControl(temppt)
                                texty = Trim(myUtility.fPbFormat(temppt.y, 10, 3))
                                addtext(plotpt.X + textOffsetx, textOffsety + scaling.control.ymin, texty, picVertPlot, textAlignment.TopLeft, fontsize)
                                temppt.x = apipe.usChainage
                                temppt.y = apipe.getLevel(pipelevellocations.usInvert)
                                plotpt = scaling.scaleToControl(temppt)
                                texty = Trim(myUtility.fPbFormat(temppt.y, 10, 3))
                                addtext(plotpt.X - textOffsetx, textOffsety + scaling.control.ymin, texty, picVertPlot, textAlignment.BottomLeft, fontsize)
                            End If

                            ' Four segments along the pipe, namely bottom, invert, obvert and top,
                            ' each running from downstream to upstream chainage.
                            makeALine(temppt, apipe.dsChainage, pipelevellocations.dsBottom, apipe.usChainage, pipelevellocations.usBottom, plotlist, scaling, apipe)
                            makeALine(temppt, apipe.dsChainage, pipelevellocations.dsInvert, apipe.usChainage, pipelevellocations.usInvert, plotlist, scaling, apipe)
                            makeALine(temppt, apipe.dsChainage, pipelevellocations.dsObvert, apipe.usChainage, pipelevellocations.usObvert, plotlist, scaling, apipe)
                            makeALine(temppt, apipe.dsChainage, pipelevellocations.dsTop, apipe.usChainage, pipelevellocations.usTop, plotlist, scaling, apipe)
                            ' Each end line starts at whichever is higher, the pipe top or the
                            ' profile level, and runs down to elevation -10000.
                            Dim level As Double = apipe.getLevel(pipelevellocations.dsTop)
                            level = Math.Max(level, apipe.dsProfileLevel)
                            makeALine(temppt, apipe.dsChainage, level, apipe.dsChainage, -10000, plotlist, scaling, apipe)
                            level = apipe.getLevel(pipelevellocations.usTop)
                            level = Math.Max(level, apipe.usProfileLevel)
                            makeALine(temppt, apipe.usChainage, level, apipe.usChainage, -10000, plotlist, scaling, apipe)
                        End If
                    Case VGEDrawingENTITY.pipeDefaultSUrface
                        ' Surface points go in as consecutive pairs, so n points give n-1
                        ' segments, and fewer than 2 points give none.
                        For k As Integer = 0 To apipe.surface.Count - 2
                            plotlist.Add(scaling.scaleToControl(apipe.surface(k)))
                            plotlist.Add(scaling.scaleToControl(apipe.surface(k + 1)))
                        Next
                        ' COVERS is rebuilt for each pipe from the same active pool entries, so
                        ' after the loop it lists each active entry once. If no pipe reaches this
                        ' case it stays empty, and the cover lines hidden by CLEAReXTRAS stay
                        ' hidden.
                        COVERS.Clear()
                        If Not vgedepths Is Nothing Then
                            For Each covercl As clsVGECover In cover
                                If covercl.idNumber < 0 Then Continue For
                                COVERS.Add(covercl)
                                For k As Integer = 0 To apipe.surface.Count - 2
                                    ' Each active cover gets its own copy of the surface, passed
                                    ' to scaleToControl with that cover's depthadjustment.
                                    covercl.plotlist.Add(scaling.scaleToControl(apipe.surface(k), covercl.depthadjustment))
                                    covercl.plotlist.Add(scaling.scaleToControl(apipe.surface(k + 1), covercl.depthadjustment))
                                Next
                            Next
                        End If
                        If Not vgeSurface Is Nothing Then
                            For Each surfacecl As clsVGECover In SURFACES
                                If surfacecl.idNumber < 0 Then Continue For
                                Dim pitnum As Integer
                                ' The downstream pit number selects this pipe's stored profile
                                ' entry.
                                pitnum = apipe.pitNumber(pipelevellocations.dsInvert)
                                COVERS.Add(surfacecl)
                                Dim newsurface As clsPipeProfileSTored = drawingdata.surfaceData.getpipeentry(surfacecl.surfacelist.surface1.text, surfacecl.surfacelist.surface2.text, CInt(vgenetwork.networkNumber.text), apipe.csdpipe, pitnum, apipe.dsChainage)
                                Dim level As New List(Of Double)
                                ' Up to three depths are taken and blank ones are skipped; each
                                ' non-blank depth adds a full copy of the stored surface. Example:
                                ' depth1 0.5, depth2 blank and depth3 1.2 give two copies, at 0.5
                                ' and 1.2.
                                If Trim(surfacecl.surfacelist.depth1.text) <> "" Then level.Add(Val(surfacecl.surfacelist.depth1.text))
                                If Trim(surfacecl.surfacelist.depth2.text) <> "" Then level.Add(Val(surfacecl.surfacelist.depth2.text))
                                If Trim(surfacecl.surfacelist.depth3.text) <> "" Then level.Add(Val(surfacecl.surfacelist.depth3.text))
                                For Each depth As Double In level
                                    For k As Integer = 0 To newsurface.surface.Count - 2
                                        surfacecl.plotlist.Add(scaling.scaleToControl(newsurface.surface(k), depth))
                                        surfacecl.plotlist.Add(scaling.scaleToControl(newsurface.surface(k + 1), depth))
                                    Next
                                Next
                            Next
                        End If
                End Select
            End If
        Next

        ' Hides pooled labels left over from an earlier draw that used more labels than this one.
        makeTextInvisible()
        Dim colourDefault As Drawing.Color
        Select Case drawingtype
            Case VGEDrawingENTITY.currentSelectedPipe
                colourDefault = Drawing.Color.Cyan
            Case VGEDrawingENTITY.designPipes
                colourDefault = Drawing.Color.LightBlue
            Case VGEDrawingENTITY.pipeDefaultSUrface
                colourDefault = Drawing.Color.Green
        End Select
        ' The entity is created once and registered with the viewport; later draws replace its
        ' vertex array, so the same entity stays in the viewport.
        If linear Is Nothing Then
            Dim temp As New LinearPath(plotlist.ToArray)
            linear = New clsMyLinearPath(temp)
            picVertPlot.Entities.Add(linear, 0, colourDefault)
        Else
            linear.Vertices = plotlist.ToArray
        End If

        ' Only entries collected this pass are shown. Each is added with the default colour, then
        ' made visible again, because CLEAReXTRAS hid it, and given its own colour.
        For Each covercl As clsVGECover In COVERS
            If covercl.idNumber < 0 Then Continue For
            If covercl.linear Is Nothing Then
                Dim temp As New LinearPath(covercl.plotlist.ToArray)
                covercl.linear = New clsMyLinearPath(temp)
                picVertPlot.Entities.Add(covercl.linear, 0, colourDefault)
            Else
                covercl.linear.Vertices = covercl.plotlist.ToArray
            End If
            covercl.linear.Visible = True
            covercl.linear.Color = covercl.COLOUR
        Next


        ' Records the first pipe's downstream invert in control space and the current scale, as
        ' the baseline for computeTranslationAndScaling.
        If plotlist.Count > 0 Then
            temppt.x = dataToDraw(0).dsChainage
            temppt.y = dataToDraw(0).getLevel(pipelevellocations.dsInvert)
            insertPoint = scaling.scaleToControl(temppt)
        End If
        lastScale.x = scaling.xscaling
        lastScale.y = scaling.yscaling

    End Sub

    ''' <summary>
    ''' idNumber -1 marks a slot as unused; draw skips such slots when collecting and showing lines,
    ''' and their lines stay hidden until an active entry reclaims the slot.
    ''' </summary>
    Public Sub CLEAReXTRAS(EXTRAlIST As List(Of clsVGECover))
        ' goes through all the items and clears them
        ' setting idnumbers to -1
        For Each extra As clsVGECover In EXTRAlIST
            If Not extra.linear Is Nothing Then extra.linear.Visible = False
            extra.plotlist.Clear()
            extra.idNumber = -1
            extra.depthadjustment = 0
        Next
    End Sub

    ''' <summary>
    ''' Appends two points: the levels at location1 and location2, read through getLevel and each
    ''' scaled to control space. temppt is scratch storage that is overwritten on every call.
    ''' </summary>
    Public Sub makeALine(temppt As clsXYPoint, chainage1 As Double, location1 As pipelevellocations, _
                         chainage2 As Double, location2 As pipelevellocations, _
                         plotlist As List(Of Point3D), scaling As clsVGEScaling, t As clsPipe)
        Dim plotpt As Point3D
        temppt.x = chainage1
        temppt.y = t.getLevel(location1)
        plotpt = scaling.scaleToControl(temppt)
        plotlist.Add(plotpt)
        temppt.x = chainage2
        temppt.y = t.getLevel(location2)
        plotpt = scaling.scaleToControl(temppt)
        plotlist.Add(plotpt)
    End Sub

    ''' <summary>
    ''' Same as the other overload, but takes elevations directly; draw uses it for the vertical end
    ''' lines, whose lower end is a fixed elevation.
    ''' </summary>
    Public Sub makeALine(temppt As clsXYPoint, chainage1 As Double, elev1 As Double, _
                         chainage2 As Double, elev2 As Double, _
                     plotlist As List(Of Point3D), scaling As clsVGEScaling, t As clsPipe)
        Dim plotpt As Point3D
        temppt.x = chainage1
        temppt.y = elev1
        plotpt = scaling.scaleToControl(temppt)
        plotlist.Add(plotpt)
        temppt.x = chainage2
        temppt.y = elev2
        plotpt = scaling.scaleToControl(temppt)
        plotlist.Add(plotpt)
    End Sub

    ''' <summary>
    ''' Reuses the pooled Text at index textcounter if there is one. Otherwise it creates a new one,
    ''' rotates it a quarter turn about its insertion point and adds it to the viewport. The counter
    ''' advances even when a NaN y skips the label.
    ''' </summary>
    Public Sub addtext(x As Double, y As Double, text As String, picVertPlot As myViewPort, align As textAlignment, fontSize As Integer)
        textcounter += 1
        Dim colour As Drawing.Color = Drawing.Color.Green
        Dim textpt As Point3D = New Point3D(x, y, 0)
        If Double.IsNaN(textpt.Y) Then Exit Sub
        If textlist.Count - 1 < textcounter Then
            Dim atext As Text
            ' Any exception while creating the label is swallowed, and no label is added.
            Try
                atext = New Text(textpt, text, fontSize)
                textlist.Add(atext)
                atext.Rotate(Math.PI / 2, devDept.Geometry.Vector3D.AxisZ, textpt)
                atext.Alignment = align
                picVertPlot.Entities.Add(atext, 0, colour)
            Catch ex As Exception
            End Try
        Else
            Dim atext As Text = textlist(textcounter)
            atext.TextString = text
            atext.Height = fontSize
            atext.InsertionPoint = textpt
            atext.Alignment = align
            atext.Visible = True
            atext = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Steps past the last used index and hides every pooled label from there on. Example: with 5
    ''' pooled and 3 used (textcounter 2), indices 3 and 4 are hidden.
    ''' </summary>
    Public Sub maketextInvisible()
        textcounter += 1
        For t As Integer = textcounter To textlist.Count - 1
            textlist(t).Visible = False
        Next
    End Sub

    Public Sub amendPoint(scaling As clsVGEScaling, newVal As Point3D, pointID As Integer)
        ' used to amend pipe entity - amends pipe draining to use this point as pitID
        ' ideally should be used by drawdata pipe only
    End Sub

    ''' <summary>
    ''' The move is the distance between where the first pipe's downstream invert now plots and
    ''' insertPoint from the last draw or move. Scale factors are ratios to the last scale, e.g. xscaling 2
    ''' then 3 gives sx = 1.5. Throws if dataToDraw is empty.
    ''' </summary>
    Public Sub computeTranslationAndScaling(scaling As clsVGEScaling, ByRef transx As Double, _
                                            ByRef transy As Double, ByRef sx As Double, ByRef sy As Double) _
                                            Implements IDrawVGE.computeTranslationAndScaling
        Dim temppt As New clsXYPoint
        Dim plotpt As Point3D
        ' note that we use the node bit for the translation control because we assume a pit is moved if the first node is moved
        temppt.x = dataToDraw(0).dsChainage
        temppt.y = dataToDraw(0).getLevel(pipelevellocations.dsInvert)
        plotpt = scaling.scaleToControl(temppt)
        transx = plotpt.X - insertPoint.X
        transy = plotpt.Y - insertPoint.Y
        ' Storing the new position and scale makes the next call report only the change since this
        ' one.
        insertPoint = plotpt
        ' we do scaling on first data point if more than 1.
        sx = scaling.xscaling / lastScale.x
        sy = scaling.yscaling / lastScale.y
        lastScale.x = scaling.xscaling
        lastScale.y = scaling.yscaling
    End Sub

    ''' <summary>
    ''' Moves and rescales only the main path entity; cover lines and labels are left as they are.
    ''' linear must already exist from draw.
    ''' </summary>
    Public Sub translate(x As Double, y As Double, sx As Double, sy As Double) _
             Implements IDrawVGE.translate
        ' A move smaller than 0.0001 in both directions is ignored.
        If Math.Abs(x) > 0.0001 Or Math.Abs(y) > 0.0001 Then
            Dim point1, point0 As Point3D
            point1 = New Point3D(x, y, 0)
            point0 = New Point3D(0, 0, 0)
            Dim translateVector As Vector3D = Vector3D.Subtract(point1, point0)
            linear.Translate(translateVector)
        End If
        ' Factors at or below 0.0001 are treated as 1, and scaling is skipped when both are within
        ' 0.0001 of 1. Scaling is about insertPoint, which computeTranslationAndScaling has
        ' already moved to the new position.
        If sx <= 0.0001 Then sx = 1
        If sy <= 0.0001 Then sy = 1
        If Math.Abs(sx - 1) < 0.0001 And Math.Abs(sy - 1) < 0.0001 Then Exit Sub
        linear.Scale(insertPoint, sx, sy, 1)
    End Sub

    ''' <summary>
    ''' With computeXmaxMin, each pipe's full extent is applied to minpt and maxpt. Otherwise the x
    ''' range is fixed and only y is fitted: pipes wholly inside use all their data, pipes partly
    ''' inside use range-limited levels plus surface, and pipes outside are ignored.
    ''' </summary>
    Public Sub maxMin(minpt As clsXYPoint, maxpt As clsXYPoint, computeXmaxMin As Boolean) Implements IDrawVGE.maxMin
        If computeXmaxMin Then
            For Each pipe In dataToDraw
                pipe.maxminWholePipeXandY(minpt, maxpt)
            Next
        Else ' only check y and then only if pipe in x range
            For Each pipe In dataToDraw
                If inRange(pipe.dsChainage, minpt.x, maxpt.x) AndAlso inRange(pipe.usChainage, minpt.x, maxpt.x) Then
                    pipe.maxminNoXUseAllData(minpt, maxpt)
                Else
                    If overLap(minpt.x, maxpt.x, pipe.dsChainage, pipe.usChainage) Then
                        pipe.pipeMaxMinFromXRange(minpt, maxpt)
                        pipe.surfaceMaxMin(minpt, maxpt)
                    End If
                End If
            Next
        End If
    End Sub

    Public Sub createdata(newpipes As List(Of clsPipe), startChainage As Double, ddrawingtype As modenumsVGE.VGEDrawingENTITY)
        ' creates internal working data
        ' newpipes only contain data defined by this pipe
        ' if this is first pipe to be drawn then startChainage = -1.9999999e43 and we should set to first cahinage value in newpipes(0)
        ' if not we adjust all chainages to add on offset of startchainage

        If startChainage < -1.0E+43 Then ' value not yet set
            ' With no start set and no pipes, it exits before replacing dataToDraw or drawingtype,
            ' so the previous data remains.
            If newpipes.Count = 0 Then Exit Sub ' nothing to do
            startChainage = newpipes(0).dsChainage
        End If

        dataToDraw.Clear()
        drawingtype = ddrawingtype
        ' The caller's list is kept by reference, not copied, so later changes to it show up here.
        dataToDraw = newpipes

        ' we have to append data to add in any missing bits
        If dataToDraw.Count = 0 Then Exit Sub
        ' Chainages are chained: the first pipe uses startChainage as its base, and each later
        ' pipe uses the previous pipe's adjusted usChainage, so the loop must run in list order.
        dataToDraw(0).adjustChainages(startChainage)
        For pno As Integer = 1 To dataToDraw.Count - 1
            dataToDraw(pno).adjustChainages(dataToDraw(pno - 1).usChainage)
        Next
    End Sub

    ReadOnly Property identifier As clsIDStuff Implements IDrawVGE.identifier
        Get
            Return IDSTuff
        End Get
    End Property
End Class

' Keeps a list of bearing-and-distance labels attached to tangent segments of lightweight
' polylines, storing for each label the polyline handle, a position along the alignment rebuilt
' from that polyline, and a side sign. Whenever a label is placed, measured or redrawn, the code
' rebuilds a temporary alignment from the polyline, locates the point, checks that the segment
' there is a tangent, and then passes that segment's length and bearing to the plot style before
' plotting at an angle chosen by side. Creating, editing, dragging and redrawing all share the
' same plot cache and the same key scheme, so stale entities can be matched and removed. The list
' is saved to one text file per list number as a header line followed by one line per label, and
' it is read back in that same order.
Option Compare Text

Imports BricscadDb
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Public Class clsLabellingLotBearAndDistance
    Inherits clsBaseLabelling(Of clsLabellingLotBearAndDist0)
    Implements IRedrawLabels


    ''' <summary>
    ''' Forwards to the inherited description, so the interface and the base class always see the
    ''' same text.
    ''' </summary>
    Public Property descriptionINT As String Implements IRedrawLabels.descriptionINT
        Get
            Return description
        End Get
        Set(value As String)
            description = value
        End Set
    End Property

    ''' <summary>
    ''' Prefix used both to build the key list of this list's cached entities and as the tag passed
    ''' to every plot call, so the two must stay identical for redraw and delete to find earlier
    ''' labels.
    ''' </summary>
    Const savePrefix As String = "XR-LOTLINE"

    Public Overrides Sub writetofile()
        Dim writeArr As New List(Of String)

        writeArr.Add(makestring)
        For Each nd As clsLabellingLotBearAndDist0 In listofitems
            writeArr.Add(nd.makeARDstring)
        Next
        System.IO.File.WriteAllLines(filename, writeArr.ToArray)
    End Sub

    ''' <summary>
    ''' Builds the key list for this prefix and list number, matches it against the entity cache,
    ''' and deletes the extended data of every cached entity it finds.
    ''' </summary>
    Public Sub deleteXDATA() Implements IRedrawLabels.deleteXDATA
        Dim keyDict As New Dictionary(Of String, clsAutocadARDApplication)
        Dim keyList As String = garsaTor.randomEntriesPartial(savePrefix, listNumber)
        keyDict = zdat.myCache.matchKeyListAlignAnnotate(keyList)
        zdat.myCache.deleteXDATA(keyDict)

    End Sub
    ''' <summary>
    ''' Replots every stored label. It first collects the cached entities that carry this list's
    ''' keys, then removes from that set each key that gets redrawn. Whatever is left belongs to
    ''' labels that are no longer in the list, and it is deleted at the end.
    ''' </summary>
    Public Overrides Sub redrawData(resetflag As Boolean)       'plots multiple labels along a line or polyline

        ' This snapshot must be taken before plotting, so that keys written by this redraw can
        ' later be struck from it.
        Dim keyDict As New Dictionary(Of String, clsAutocadARDApplication)
        Dim keyList As String = garsaTor.randomEntriesPartial(savePrefix, listNumber)
        keyDict = zdat.myCache.matchKeyListAlignAnnotate(keyList)

        Dim plotItem As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(plotstyle)
        Dim theKey As String = plotstyle
        Dim plotting As New List(Of clsMyObjectCollection)   'plotting stuff
        Dim globalCache As clsAutocadEntities
        Dim interNal As Boolean = False

        plotItem = zdat.localPlotItems.getstyle(plotstyle)      'gets the template


        ' With no matching style, nothing is plotted, and the deleteKey call at the end then
        ' removes every existing cached entity for this list.
        If Not (plotItem Is Nothing) Then
            Dim moreSettings As New RoadsDrainsCommunicator.clsPlotSettings99
            moreSettings.resetEdits = resetflag
            For Each Labels In listofitems

                With plotItem
                    .clearData()
                End With
                Dim polyl As AcadLWPolyline
                Dim alAlign As clsTempAlignmentFrame
                Dim chg As clsMyAlignment
                Dim us As Integer
                Dim x As Double
                Dim y As Double
                Dim z As Double


                ' A label whose polyline handle no longer resolves is skipped without a message,
                ' so its key stays in keyDict and its old entities are deleted at the end.
                If clsACW.returnLWPoly(Labels.polyid, polyl) Then
                    alAlign = New clsTempAlignmentFrame(polyl)
                    chg = New clsMyAlignment(False)

                    alAlign.setUpNewAlignment(chg)
                    chg.makeAlign(us)
                    chg.expandAlign()

                    ' The stored distance is a position along the alignment; a zero offset puts
                    ' the label point on the line itself.
                    chg.pointLocation(Labels.distance, 0.0#, x, y, z)

                Else
                    Continue For
                End If
                Dim segall As AlignmentPtTYP = chg.returnSegment
                ' Only tangent segments can carry this label; a stored position that now falls on
                ' another segment type is skipped and its old entities are later deleted.
                If segall.plotCode = "T" Then
                Else
                    Continue For
                End If
                Dim listofChain As New List(Of clsLotChainage)
                Dim newChain As clsLotChainage

                newChain = New clsLotChainage
                listofChain.Add(newChain)
                newChain.x1 = segall.InTanX
                newChain.y1 = segall.InTanY
                newChain.x2 = segall.OutTanX
                newChain.y2 = segall.OutTanY
                newChain.roadchainage = -999
                newChain.roadoffset = 0.0#

                newChain = New clsLotChainage
                listofChain.Add(newChain)
                newChain.x1 = segall.InTanX
                newChain.y1 = segall.InTanY
                newChain.x2 = segall.OutTanX
                newChain.y2 = segall.OutTanY
                newChain.roadchainage = -999
                newChain.roadoffset = 0.0#

                ' Only the first chainage entry is read; it provides the segment length and
                ' bearing used below.
                Dim chain As clsLotChainage = listofChain(0)
                Dim plotInsertAngle As Double
                ' Side picks the text direction. For a bearing of 0.5 rad, a negative side gives
                ' pi/2 - 0.5 = 1.0708, while a zero or positive side adds pi first, giving 1.5708
                ' - 3.6416 = -2.0708, which turns the text half a turn.
                If Labels.offset < 0 Then
                    plotInsertAngle = pi / 2.0 - chain.bearing
                Else
                    plotInsertAngle = pi / 2.0 - (chain.bearing + pi)
                End If

                With plotItem
                    .clearData()
                    .addToPlotVarDouble("lotLDist1", chain.distance)        ' calcs and adds variables to plotting
                    ' The bearing is narrowed to Single before the degrees-minutes-seconds
                    ' conversion, with 2 passed as the precision argument.
                    .addToPlotVarString("lotLBear2", fRadToDMS(CSng(chain.bearing), 2))

                End With
                plotItem.setsurfacevalues()
                Dim scaleValue As Double = scaling.returnScale
                scaling.plotCounter += 1
                ' Entity key is label number, a caret, then the style's internal ID; label 7 with
                ' style 12 gives "7^12".
                Dim myKey As String = Labels.number & "^" & plotItem.internalID
                If interNal = True Then
                    noXdataPlot(x, y, plotInsertAngle, listNumber, Labels.number, scaleValue, plotting, moreSettings, globalCache, plotItem)
                Else
                    ' The True before moreSettings differs from additem, which passes False here
                    ' for a first-time plot.
                    plotItem.plot(savePrefix, plotting, False, listNumber, x, y, True, plotInsertAngle, myKey, scaleValue, -1, Nothing, zdat.myCache, True, moreSettings)
                End If
            Next


        End If
        If interNal = True Then
            globalCache.drawWithDictionary(plotting)                          'draws the label without xdata
        Else

            For Each plt As clsMyObjectCollection In plotting
                ' The first field of each plotted object's set-out data, split on "\G#@", is the
                ' key matched against the cache snapshot.
                Dim StOut() As String = Split(plt.setOutXData, "\G#@")
                ' Keys that were redrawn are dropped here so that deleteKey below does not remove
                ' the labels just drawn.
                If keyDict.ContainsKey(StOut(0)) = True Then
                    keyDict.Remove(StOut(0))
                End If
            Next
            zdat.myCache.drawSetOutObjects(plotting)                    'draws the label
        End If
        ' Deletes cached entities whose keys were not redrawn, for example labels removed from the
        ' list or labels whose polyline was deleted.
        zdat.myCache.deleteKey(keyDict)

    End Sub


    ''' <summary>
    ''' Header line: base settings, then "\G#@", then the scale settings; breakstring splits on the
    ''' same separator.
    ''' </summary>
    Public Overrides Function makestring() As String

        Dim internalString As New System.Text.StringBuilder

        internalString.Append(MyBase.makestring)
        internalString.Append("\G#@")

        internalString.Append(scaling.makeString)


        Return internalString.ToString


    End Function
    ''' <summary>
    ''' Each half is parsed in its own Try, so a damaged base part does not stop the scale part from
    ''' loading.
    ''' </summary>
    Public Overrides Sub breakstring(data As String)

        Dim internalStr() As String = Split(data, "\G#@")

        Try
            MyBase.breakstring(internalStr(0))
        Catch ex As Exception
        End Try


        Try
            ' Scaling is replaced before parsing; if the line has no second field, for example an
            ' older header with no separator, internalStr(1) throws and a default scale object is
            ' left in place.
            scaling = New clsLabelsCanoScale()
            scaling.breakstring(internalStr(1))
        Catch ex As Exception

        End Try


    End Sub

    Sub New()
        MyBase.New()
        ' Scaling must exist before any plot, because every plot path reads returnScale and
        ' increments plotCounter.
        scaling = New clsLabelsCanoScale

    End Sub
    ''' <summary>
    ''' Adds one label at the picked point. It returns 99 and adds nothing if the pick is not on a
    ''' tangent, and otherwise stores the label, plots it and returns 0.
    ''' </summary>
    Public Overrides Function additem(plotstyle As clsPlotDrawAllItems, polyline As AcadLWPolyline, roadname As String, point As Point3d) As Integer      'adds a line to the textline labeller, handles all additions to the alignment

        Dim labels As New clsLabellingLotBearAndDist0
        Dim us As Integer
        Dim alAlign As clsTempAlignmentFrame
        Dim chg As clsMyAlignment

        alAlign = New clsTempAlignmentFrame(polyline)
        chg = New clsMyAlignment(False)

        alAlign.setUpNewAlignment(chg)
        chg.makeAlign(us)
        chg.expandAlign()

        Dim offs As Double
        Dim dist As Double
        Dim x As Double
        Dim y As Double
        Dim z As Double

        ' The first value returned here is stored as the label's position along the alignment and
        ' passed back to pointLocation with zero offset; only the sign of the second value is
        ' kept, as the side.
        chg.checkOffsetSeg(point.X, point.Y, offs, dist)
        chg.pointLocation(offs, 0.0#, x, y, z)

        Dim seg As AlignmentPtTYP = chg.returnSegment
        'verify that this is a tangent
        Dim globalCache As clsAutocadEntities

        Dim interNal As Boolean = False

        ' The segment read here is the one at the point just located; every method here reads it
        ' right after locating.
        If seg.plotCode = "T" Then

        Else
            MsgBox("Error. Need to pick a tangent", vbOKOnly, "Civil Site Design")
            Return 99
        End If

        Dim listofChain As New List(Of clsLotChainage)
        Dim newChain As clsLotChainage

        newChain = New clsLotChainage
        listofChain.Add(newChain)
        newChain.x1 = seg.InTanX
        newChain.y1 = seg.InTanY
        newChain.x2 = seg.OutTanX
        newChain.y2 = seg.OutTanY
        newChain.roadchainage = -999
        newChain.roadoffset = 0.0#

        newChain = New clsLotChainage
        listofChain.Add(newChain)
        newChain.x1 = seg.InTanX
        newChain.y1 = seg.InTanY
        newChain.x2 = seg.OutTanX
        newChain.y2 = seg.OutTanY
        newChain.roadchainage = -999
        newChain.roadoffset = 0.0#


        Dim chain As clsLotChainage = listofChain(0)
        Dim plotInsertAngle As Double
        If dist < 0 Then
            plotInsertAngle = pi / 2.0 - chain.bearing
        Else
            plotInsertAngle = pi / 2.0 - (chain.bearing + pi)
        End If

        With plotstyle
            .clearData()
            .addToPlotVarDouble("lotLDist1", chain.distance)        ' calcs and adds variables to plotting
            .addToPlotVarString("lotLBear2", fRadToDMS(CSng(chain.bearing), 2))

        End With
        ' Must follow the variable setup, since clearData above wipes the style's data for each
        ' label.
        plotstyle.setsurfacevalues()            'sets the surface height for drawing the label


        Dim plotting As New List(Of clsMyObjectCollection)


        With labels
            .polyid = polyline.Handle
            .distance = offs
            ' Math.Sign stores -1, 0 or 1; a pick exactly on the line gives 0, which the angle
            ' tests treat like the positive side.
            .offset = Math.Sign(dist)
            ' The counter is incremented before it is assigned, so numbers start at 1 after
            ' readfile resets it and stay unique within this session's list.
            lastCounter += 1
            .number = lastCounter
        End With
        listofitems.Add(labels)                 'unique index for the label

        Dim scaleValue As Double = scaling.returnScale
        scaling.plotCounter += 1
        Dim myKey As String = labels.number & "^" & plotstyle.internalID
        Dim moreSettings As New RoadsDrainsCommunicator.clsPlotSettings99

        If interNal = True Then

            noXdataPlot(x, y, plotInsertAngle, listNumber, labels.number, scaleValue, plotting, moreSettings, globalCache, plotstyle)
            globalCache.drawWithDictionary(plotting)

        Else
            plotstyle.plot(savePrefix, plotting, False, listNumber, x, y, True, plotInsertAngle, myKey, scaleValue, -1, Nothing, zdat.myCache, False, moreSettings)
            ' Each single add draws its own plotting list, then the update calls refresh the
            ' drawing.
            zdat.myCache.drawSetOutObjects(plotting)

        End If

        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()

        Return 0

    End Function

    ''' <summary>
    ''' Fills a draw dictionary with the group ID, label number, insertion point and style ID, and
    ''' has the style add the label to the plotting list through the given entity cache, rather than
    ''' through the set-out path used elsewhere.
    ''' </summary>
    Public Sub noXdataPlot(x As Double, y As Double, bear As Double, groupid As Integer, lineNumber As Integer, scale As Double, plotting As List(Of clsMyObjectCollection), moreSettings As RoadsDrainsCommunicator.clsPlotSettings99,
                           thecache As clsAutocadEntities, plotstyle As clsPlotDrawAllItems)
        Dim newDic As New clsDictionaryDraw(DictionaryDraw.randLotBear10)

        newDic._planObjectType4.text = groupid
        newDic._randomLabelItemNumber21.text = lineNumber

        newDic.insertPt50.x = x
        newDic.insertPt50.y = y
        newDic.labelStyleID12 = plotstyle.internalID

        Dim dangle As Double = bear

        plotstyle.addLabel(plotting, x, y, dangle, scale, newDic, thecache, moreSettings)

    End Sub

    ''' <summary>
    ''' Labels every tangent of the picked polyline at its midpoint. The pick itself must lie on a
    ''' tangent, and the side of the pick is applied to all the labels. It returns 99 on a bad pick
    ''' and 0 otherwise.
    ''' </summary>
    Public Function addAll(plotstyle As clsPlotDrawAllItems, polyline As AcadLWPolyline, roadname As String, point As Point3d) As Integer      'adds a label to every tangent of the polyline

        Dim labels As New clsLabellingLotBearAndDist0
        Dim us As Integer
        Dim alAlign As clsTempAlignmentFrame
        Dim chg As clsMyAlignment

        alAlign = New clsTempAlignmentFrame(polyline)
        chg = New clsMyAlignment(False)

        alAlign.setUpNewAlignment(chg)
        chg.makeAlign(us)
        chg.expandAlign()

        Dim offs As Double
        Dim dist As Double
        Dim x As Double
        Dim y As Double
        Dim z As Double

        ' Only the sign of dist from this first pick is used later; the per-segment call below
        ' writes its second value into distAlong instead.
        chg.checkOffsetSeg(point.X, point.Y, offs, dist)
        chg.pointLocation(offs, 0.0#, x, y, z)

        Dim globalCache As clsAutocadEntities
        Dim interNal As Boolean = False

        Dim seg As AlignmentPtTYP = chg.returnSegment
        'verify that this is a tangent


        If seg.plotCode = "T" Then

        Else
            MsgBox("Error. Need to pick a tangent", vbOKOnly, "Civil Site Design")
            Return 99
        End If

        Dim numofsegs As Integer
        Dim segnum As Integer
        Dim distAlong As Double

        Dim plotting As New List(Of clsMyObjectCollection)   'plotting stuff
        Dim moreSettings As New RoadsDrainsCommunicator.clsPlotSettings99

        numofsegs = chg.numSegments
        ' Segments are numbered from 1 to numSegments; segments that are not tangents are passed
        ' over without a label.
        For segnum = 1 To numofsegs

            seg = chg.returnSegment(segnum)

            If seg.plotCode = "T" Then

                Dim listofChain As New List(Of clsLotChainage)
                Dim newChain As clsLotChainage

                newChain = New clsLotChainage
                listofChain.Add(newChain)
                newChain.x1 = seg.InTanX
                newChain.y1 = seg.InTanY
                newChain.x2 = seg.OutTanX
                newChain.y2 = seg.OutTanY
                newChain.roadchainage = -999
                newChain.roadoffset = 0.0#

                newChain = New clsLotChainage
                listofChain.Add(newChain)
                newChain.x1 = seg.InTanX
                newChain.y1 = seg.InTanY
                newChain.x2 = seg.OutTanX
                newChain.y2 = seg.OutTanY
                newChain.roadchainage = -999
                newChain.roadoffset = 0.0#


                Dim chain As clsLotChainage = listofChain(0)
                Dim plotInsertAngle As Double
                ' The side test uses the original pick for every segment, so all labels turn the
                ' same way relative to their own bearing.
                If dist < 0 Then
                    plotInsertAngle = pi / 2.0 - chain.bearing
                Else
                    plotInsertAngle = pi / 2.0 - (chain.bearing + pi)
                End If

                Dim lotBearing As Double

                lotBearing = chain.bearing


                ' Moves x and y to the segment midpoint, then finds that point's along-alignment
                ' position, which becomes the stored distance.
                chain.halfway(x, y)
                chg.checkOffsetSeg(x, y, offs, distAlong)

                With plotstyle
                    .clearData()
                    .addToPlotVarDouble("lotLDist1", chain.distance)        ' calcs and adds variables to plotting
                    .addToPlotVarString("lotLBear2", fRadToDMS(CSng(chain.bearing), 2))


                End With
                plotstyle.setsurfacevalues()

                ' A fresh label object is needed for each segment; reusing one would add the same
                ' reference to the list several times.
                labels = New clsLabellingLotBearAndDist0
                With labels
                    .polyid = polyline.Handle
                    .distance = offs
                    .offset = Math.Sign(dist)
                    lastCounter += 1
                    .number = lastCounter
                End With
                listofitems.Add(labels)                 'unique index for the label

                Dim scaleValue As Double = scaling.returnScale
                scaling.plotCounter += 1
                Dim myKey As String = labels.number & "^" & plotstyle.internalID
                If interNal = True Then

                    noXdataPlot(x, y, plotInsertAngle, listNumber, labels.number, scaleValue, plotting, moreSettings, globalCache, plotstyle)

                Else
                    plotstyle.plot(savePrefix, plotting, False, listNumber, x, y, True, plotInsertAngle, myKey, scaleValue, -1, Nothing, zdat.myCache, False, moreSettings)

                End If
            End If
        Next

        If interNal = True Then

            globalCache.drawWithDictionary(plotting)

        Else
            ' Plotted objects from every segment accumulate in one list and are drawn together
            ' after the loop.
            zdat.myCache.drawSetOutObjects(plotting)

        End If

        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()

        Return 0

    End Function
    ''' <summary>
    ''' Removes this list's save file; any error, such as a missing file, is ignored.
    ''' </summary>
    Public Sub delete()
        Try
            My.Computer.FileSystem.DeleteFile(filename)
        Catch ex As Exception
        End Try
    End Sub

    Public Overrides Function filename() As String


        Dim myfilename As String
        ' Builds the path from the base folder, the "Labelling\LotLabel\" subfolder and the list
        ' number; list 3 maps to ...\Labelling\LotLabel\3.txt.
        myfilename = pbFixed(zdat.filePaths.baseFolder) & "Labelling\LotLabel\" & listNumber.ToString & ".txt"
        Return myfilename
    End Function
    Public Overrides Function directory() As String
        Dim myfilename As String
        myfilename = pbFixed(zdat.filePaths.baseFolder) & "Labelling\LotLabel\"

        ' Creates the folder if needed; failures are swallowed and the path is returned
        ' regardless.
        Try
            My.Computer.FileSystem.CreateDirectory(myfilename)
        Catch ex As Exception
        End Try

        Return myfilename
    End Function

    ''' <summary>
    ''' Redraws one label after its entity is modified or dragged. The label is found by the number
    ''' in the third "|" field of the xdata's first "\G#@" part, and the fourth field is read as the
    ''' offset passed to a drag plot.
    ''' </summary>
    Public Overrides Sub updateOnePoint(xdataRandom As RoadsDrainsCommunicator.clsRandomMoveEntity) 'used to implement animate drag of the label
        Dim valueStore As clsLotChainage
        Dim x As Double
        Dim y As Double

        Dim recordString() As String
        Dim recordID() As String

        recordString = Split(xdataRandom.xdata, "\G#@")
        Dim lotAngle As Double

        recordID = Split(recordString(0), "|")

        Dim plotItem As clsPlotDrawAllItems
        Dim plotting As New List(Of clsMyObjectCollection)   'plotting stuff
        Dim scaleValue As Double

        Dim calcOffset As Integer

        Dim nowDraggingEntity As RoadsDrainsCommunicator.clsAutocadEntityReturn
        ' Every exit from this method calls resetIgnoreSetting on this object, including the early
        ' exits; a new exit path needs the same call.
        Dim ignoreModify As New clsIgnoreObjectModify

        Dim sLab As New clsSplitLabelling
        sLab.breakstring(xdataRandom.xdata)

        Dim shiftedPosition As Boolean = False
        Dim moreSettings As New RoadsDrainsCommunicator.clsPlotSettings99
        For Each labels In listofitems
            ' Compared by label number, not by list position, so it still matches after labels are
            ' removed from the list.
            If labels.number = Val(Trim(recordID(2))) Then
                plotItem = zdat.localPlotItems.getstyle(plotstyle)          'styles
                If plotItem Is Nothing Then
                    ignoreModify.resetIgnoreSetting()
                    Exit Sub
                End If

                nowDraggingEntity = xdataRandom.entityXYFound
                If nowDraggingEntity Is Nothing Then
                    ' With no dragged entity, the label is recomputed from its stored position;
                    ' codes 90, 91 and 92 report a missing alignment, a missing polyline or a
                    ' position that is no longer on a tangent.
                    Select Case labels.computeExisting(valueStore, x, y)
                        Case 90
                            MsgBox("Error. Alignment deleted", vbOKOnly, "Civil Site Design")
                            ignoreModify.resetIgnoreSetting()
                            Exit Sub
                        Case 91
                            MsgBox("Error. Polyline deleted", vbOKOnly, "Civil Site Design")
                            ignoreModify.resetIgnoreSetting()
                            Exit Sub
                        Case 92
                            MsgBox("Error. Need to pick a tangent", vbOKOnly, "Civil Site Design")
                            ignoreModify.resetIgnoreSetting()
                            Exit Sub

                    End Select
                    GoTo drawing      'the label hasn't been moved
                End If
                ' Only when the moved entity is the label's insert is the new drag position used
                ' to recompute the label, and shiftedPosition is then set for the plot.
                If plotItem.movedEntityIsInsert(sLab.textID) = True Then

                    Select Case labels.computeInsert(valueStore, nowDraggingEntity.x, nowDraggingEntity.y, x, y)
                        Case 90
                            MsgBox("Error. Alignment deleted", vbOKOnly, "Civil Site Design")
                            ignoreModify.resetIgnoreSetting()
                            Exit Sub
                        Case 91
                            MsgBox("Error. Polyline deleted", vbOKOnly, "Civil Site Design")
                            ignoreModify.resetIgnoreSetting()
                            Exit Sub
                        Case 92
                            MsgBox("Error. Need to pick a tangent", vbOKOnly, "Civil Site Design")
                            ignoreModify.resetIgnoreSetting()
                            Exit Sub

                    End Select
                    shiftedPosition = True
                Else

                    Select Case labels.computeExisting(valueStore, x, y)
                        Case 90
                            MsgBox("Error. Alignment deleted", vbOKOnly, "Civil Site Design")
                            ignoreModify.resetIgnoreSetting()
                            Exit Sub
                        Case 91
                            MsgBox("Error. Polyline deleted", vbOKOnly, "Civil Site Design")
                            ignoreModify.resetIgnoreSetting()
                            Exit Sub
                        Case 92
                            MsgBox("Error. Need to pick a tangent", vbOKOnly, "Civil Site Design")
                            ignoreModify.resetIgnoreSetting()
                            Exit Sub

                    End Select
                End If
drawing:
                With plotItem
                    .clearData()
                    ' valueStore, x and y are read here after whichever compute call ran, so every
                    ' path into this label must fill them.
                    .addToPlotVarDouble("lotLDist1", valueStore.distance())        ' calcs and adds variables to plotting
                    .addToPlotVarString("lotLBear2", fRadToDMS(CSng(valueStore.bearing), 2))


                End With
                plotItem.setsurfacevalues()
                ' Val reads leading digits only, so a non-numeric field gives 0.
                calcOffset = CInt(Val(recordID(3)))
                If labels.offset < 0 Then
                    lotAngle = pi / 2.0 - valueStore.bearing
                Else
                    lotAngle = pi / 2.0 - (valueStore.bearing + pi)

                End If
                scaleValue = scaling.returnScale
                scaling.plotCounter += 1
                Dim myKey As String = labels.number & "^" & plotItem.internalID
                If nowDraggingEntity Is Nothing Then

                    plotItem.plot(savePrefix, plotting, False, listNumber, x, y, True, lotAngle, myKey, scaleValue, -1, Nothing, zdat.myCache, True, moreSettings)

                Else

                    ' A drag plot passes the found entity, the offset from the xdata and whether
                    ' the insert was moved, unlike the fixed -1 and Nothing used on other paths.
                    plotItem.plot(savePrefix, plotting, False, listNumber, x, y, shiftedPosition, lotAngle, myKey, scaleValue, calcOffset, nowDraggingEntity, zdat.myCache, True, moreSettings)
                End If

                Exit For

            End If
        Next

        ' Draws only when a label matched; the ignore setting is reset either way.
        If plotting.Count > 0 Then zdat.myCache.drawSetOutObjects(plotting)                    'draws the label
        ignoreModify.resetIgnoreSetting()


    End Sub

    ''' <summary>
    ''' linenum is a zero-based index into the list, not a label number. It returns the on-line
    ''' point at the stored position, or False with a message when the polyline handle no longer
    ''' resolves.
    ''' </summary>
    Public Overrides Function returnOriginalCoords(linenum As Integer, ByRef xold As Double, ByRef yold As Double) As Boolean
        Dim valueStore As clsLabellingLotBearAndDist0

        valueStore = listofitems.Item(linenum)
        Dim polyl As AcadLWPolyline = Nothing

        If clsACW.returnLWPoly(valueStore.polyid, polyl) Then
            Dim us As Integer
            Dim alAlign As clsTempAlignmentFrame
            Dim chg As clsMyAlignment

            alAlign = New clsTempAlignmentFrame(polyl)
            chg = New clsMyAlignment(False)

            alAlign.setUpNewAlignment(chg)
            chg.makeAlign(us)
            chg.expandAlign()

            Dim x As Double
            Dim y As Double
            Dim z As Double

            chg.pointLocation(valueStore.distance, 0.0#, x, y, z)

            xold = x
            yold = y
            Return True
        Else
            MsgBox("Error. This polyline has been deleted", vbOKOnly, "Civil Site Design")
            Return False

        End If

    End Function
    ''' <summary>
    ''' Moves an existing label to a new pick on its own polyline, keeping its number but replacing
    ''' its position and side; a pick that is not on a tangent leaves the label unchanged.
    ''' </summary>
    Public Overrides Function edit(plotstyle As clsPlotDrawAllItems, linenum As Integer, ByRef xnew As Double, ByRef ynew As Double) As Integer
        Dim valueStore As clsLabellingLotBearAndDist0

        valueStore = listofitems.Item(linenum)
        Dim polyl As AcadLWPolyline = Nothing
        Dim moreSettings As New RoadsDrainsCommunicator.clsPlotSettings99
        If clsACW.returnLWPoly(valueStore.polyid, polyl) Then
            Dim us As Integer
            Dim alAlign As clsTempAlignmentFrame
            Dim chg As clsMyAlignment

            alAlign = New clsTempAlignmentFrame(polyl)
            chg = New clsMyAlignment(False)

            alAlign.setUpNewAlignment(chg)
            chg.makeAlign(us)
            chg.expandAlign()

            Dim offs As Double
            Dim dist As Double
            Dim x As Double
            Dim y As Double
            Dim z As Double

            chg.checkOffsetSeg(xnew, ynew, offs, dist)
            chg.pointLocation(offs, 0.0#, x, y, z)


            Dim seg As AlignmentPtTYP = chg.returnSegment
            'verify that this is a tangent


            If seg.plotCode = "T" Then

            Else
                MsgBox("Error. Need to pick a tangent", vbOKOnly, "Civil Site Design")
                Return 99
            End If

            Dim listofChain As New List(Of clsLotChainage)
            Dim newChain As clsLotChainage

            newChain = New clsLotChainage
            listofChain.Add(newChain)
            newChain.x1 = seg.InTanX
            newChain.y1 = seg.InTanY
            newChain.x2 = seg.OutTanX
            newChain.y2 = seg.OutTanY
            newChain.roadchainage = -999
            newChain.roadoffset = 0.0#

            newChain = New clsLotChainage
            listofChain.Add(newChain)
            newChain.x1 = seg.InTanX
            newChain.y1 = seg.InTanY
            newChain.x2 = seg.OutTanX
            newChain.y2 = seg.OutTanY
            newChain.roadchainage = -999
            newChain.roadoffset = 0.0#


            Dim chain As clsLotChainage = listofChain(0)
            Dim plotInsertAngle As Double
            If dist < 0 Then
                plotInsertAngle = pi / 2.0 - chain.bearing
            Else
                plotInsertAngle = pi / 2.0 - (chain.bearing + pi)
            End If

            With plotstyle
                .clearData()
                .addToPlotVarDouble("lotLDist1", chain.distance)        ' calcs and adds variables to plotting
                .addToPlotVarString("lotLBear2", fRadToDMS(CSng(chain.bearing), 2))


            End With
            plotstyle.setsurfacevalues()
            Dim plotting As New List(Of clsMyObjectCollection)   'plotting stuff

            With valueStore
                .distance = offs
                ' Only position and side are updated; polyid and number stay, so the key
                ' "number^styleID" stays the same as before.
                .offset = Math.Sign(dist)
            End With

            Dim scaleValue As Double = scaling.returnScale
            scaling.plotCounter += 1
            Dim myKey As String = valueStore.number & "^" & plotstyle.internalID
            Dim globalCache As clsAutocadEntities
            Dim interNal As Boolean = False
            If interNal = True Then

                noXdataPlot(x, y, plotInsertAngle, listNumber, valueStore.number, scaleValue, plotting, moreSettings, globalCache, plotstyle)
                globalCache.drawWithDictionary(plotting)

            Else
                plotstyle.plot(savePrefix, plotting, False, listNumber, x, y, True, plotInsertAngle, myKey, scaleValue, -1, Nothing, zdat.myCache, True, moreSettings)

                zdat.myCache.drawSetOutObjects(plotting)

            End If
            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
            Return 99

        Else
            MsgBox("Error. This polyline has been deleted", vbOKOnly, "Civil Site Design")
            Return 99 ' deleted
        End If

    End Function


    ''' <summary>
    ''' The extents box covers the tangent at the label's stored position, not the text. Each side
    ''' is padded by 4 units, so ends at (10,20) and (30,5) give xmin 6, ymin 1, xmax 34 and ymax
    ''' 24.
    ''' </summary>
    Public Overrides Function returnExtents(lineNum As Integer, ByRef xmin As Double, ByRef ymin As Double, ByRef xmax As Double, ByRef ymax As Double) As Boolean
        Dim valueStore As clsLabellingLotBearAndDist0

        valueStore = listofitems.Item(lineNum)
        Dim polyl As AcadLWPolyline = Nothing

        If clsACW.returnLWPoly(valueStore.polyid, polyl) Then
            Dim us As Integer
            Dim alAlign As clsTempAlignmentFrame
            Dim chg As clsMyAlignment

            alAlign = New clsTempAlignmentFrame(polyl)
            chg = New clsMyAlignment(False)

            alAlign.setUpNewAlignment(chg)
            chg.makeAlign(us)
            chg.expandAlign()

            Dim x As Double
            Dim y As Double
            Dim z As Double

            chg.pointLocation(valueStore.distance, 0.0#, x, y, z)
            Dim seg As AlignmentPtTYP = chg.returnSegment
            Dim padding As Double = 4.0#
            Dim maxMin As New clsMaxMinVals
            maxMin.maxMin(seg.InTanX, seg.InTanY)
            maxMin.maxMin(seg.OutTanX, seg.OutTanY)
            With maxMin
                xmin = .xmin - padding
                ymin = .ymin - padding
                xmax = .xMax + padding
                ymax = .ymax + padding
            End With
            Return True
        Else
            Return False

        End If

    End Function
    ''' <summary>
    ''' Replaces the list and resets lastCounter to 0 before loading, so calling it twice does not
    ''' duplicate labels. If the file is missing, the result is an empty list.
    ''' </summary>
    Public Shadows Sub readfile()
        listofitems = New List(Of clsLabellingLotBearAndDist0)
        lastCounter = 0
        Dim filesArr() As String
        Dim i As Integer
        Dim ubitems As Integer
        If PBFileExists(filename) = False Then Exit Sub
        filesArr = System.IO.File.ReadAllLines(filename)

        breakstring(filesArr(0))
        ubitems = UBound(filesArr)
        Dim labels As clsLabellingLotBearAndDist0

        For i = 1 To ubitems

            labels = New clsLabellingLotBearAndDist0
            labels.breakstring(filesArr(i))
            listofitems.Add(labels)

        Next

    End Sub
    Public Function labelsDirectory() As String Implements IRedrawLabels.labelsDirectory
        Return directory()

    End Function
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
    ''' Redraws with resetflag False, which is passed to the plot settings as resetEdits.
    ''' </summary>
    Public Sub redrawLabels() Implements IRedrawLabels.redrawLabels
        redrawData(False)

    End Sub

    ''' <summary>
    ''' Always reports False, and its setter discards any value, so callers always get the
    ''' extended-data drawing mode.
    ''' </summary>
    Public Property NOxData As Boolean Implements IRedrawLabels.NoXdata
        Get
            Return False
        End Get
        Set(value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Always reports True, and its setter discards any value.
    ''' </summary>
    Public Property hasAlignment As Boolean Implements IRedrawLabels.hasAlignment
        Get
            Return True
        End Get
        Set(value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Returns a constant; assignments are discarded, because labels here are tied to polylines by
    ''' handle rather than to a named alignment.
    ''' </summary>
    Public Property alignmentName As String Implements IRedrawLabels.alignmentName
        Get
            Return ""
        End Get
        Set(value As String)
        End Set
    End Property

End Class

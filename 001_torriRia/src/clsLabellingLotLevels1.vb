' Places and maintains level labels on the tangent segments of drawing polylines, each label
' showing existing and design surface heights with cut, fill and depth. Each stored item holds a
' polyline handle, a chainage along the polyline, a vertex number and an offset sign. Every
' drawing path rebuilds a temporary alignment from the live polyline and finds the label point at
' the stored chainage. It then samples both surfaces at the chosen vertex end through getlevels
' and loads those values into the plot style before plotting. getSurfaces must run before
' getlevels, and getlevels before the style variables are filled, because results pass between
' them through private fields. The list is saved as one text file per list number: a header line
' from makestring, then one line per item, which readfile reads back.
Option Compare Text
Imports System.Text
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Teigha.Geometry
Imports BricscadDb
Imports RoadsDrainsCommunicator
Imports ardAssemblyOne

''' <summary>
''' Takes the item list, counter, list number, description, style name and scaling from
''' clsBaseLabelling, typed to clsLabellingLotLevels0 items, and exposes redraw and folder hooks
''' through IRedrawLabels.
''' </summary>
Public Class clsLabellingLotLevels1
    Inherits clsBaseLabelling(Of clsLabellingLotLevels0)
    Implements IRedrawLabels

    ''' <summary>
    ''' Surface names chosen for the existing and design levels; they are saved in the header line
    ''' and turned into surface numbers by getSurfaces.
    ''' </summary>
    Public cboExistingSurface As String
    Public cboDesignSurface As String

    ''' <summary>
    ''' Used both to build the cache lookup keys and as the prefix on every plot call, so labels
    ''' drawn by one method are found and replaced by the others.
    ''' </summary>
    Const savePrefix As String = "XR-LOTLEVELS"
    ''' <summary>
    ''' Scratch results of getlevels, read straight after it by whichever caller fills the style
    ''' variables; each call overwrites all five.
    ''' </summary>
    Private existingLevel As Double
    Private designlevel As Double
    Private cut As Double
    Private fill As Double
    Private depth As Double

    ''' <summary>
    ''' Surface numbers filled by getSurfaces; they keep their old values after the surface names
    ''' change until getSurfaces runs again.
    ''' </summary>
    Private existSurfNo As Integer
    Private designSUrfaceNo As Integer

    ''' <summary>
    ''' Collects the cached drawing entries whose keys match this list's prefix and number, then
    ''' deletes their extended data.
    ''' </summary>
    Public Sub deleteXDATA() Implements IRedrawLabels.deleteXDATA
        Dim matchingList As New Dictionary(Of String, clsAutocadARDApplication)
        Dim id As String = garsaTor.randomEntriesPartial(savePrefix, CStr(Me.listNumber))
        matchingList = zdat.myCache.matchKeyListAlignAnnotate(id)
        '
        zdat.myCache.deleteXDATA(matchingList)
    End Sub


    ''' <summary>
    ''' Redraws every stored label from its polyline, then deletes previously drawn labels that were
    ''' not redrawn in this pass. resetflag reaches every plot call as resetEdits.
    ''' </summary>
    Public Overrides Sub redrawData(ByVal resetflag As Boolean)
        Dim matchingList As New Dictionary(Of String, clsAutocadARDApplication)
        Dim id As String = garsaTor.randomEntriesPartial(savePrefix, CStr(Me.listNumber))
        matchingList = zdat.myCache.matchKeyListAlignAnnotate(id)
        Dim labelStyle As clsPlotDrawAllItems = getstyle()
        Dim plotstyleItem As String = plotstyle
        '
        '
        Dim plotting As New List(Of clsMyObjectCollection)
        ' Fetches the style straight from the style list by name. If it is Nothing, no labels are
        ' drawn, plotting stays empty, and the cleanup at the end deletes every matching entry.
        labelStyle = zdat.localPlotItems.getstyle(plotstyle)
        '
        '
        Call getSurfaces() 'finds the surfaces
        '
        '
        Dim pline As AcadLWPolyline
        Dim tempFrame As clsTempAlignmentFrame
        Dim tempAlignment As clsMyAlignment
        Dim vertexNumber As Integer
        '
        '

        Dim segment As AlignmentPtTYP
        Dim plotPt As clsLotChainage
        Dim bear As Double
        Dim x As Double
        Dim y As Double
        Dim offset As Double
        '
        Dim moreSettings As New RoadsDrainsCommunicator.clsPlotSettings99
        moreSettings.resetEdits = resetflag
        '
        Dim Cache As clsAutocadEntities
        '
        Dim isInset As Boolean = False
        Dim idStr As String
        Dim otherStuff As clsLabellingLotLevels0
        Dim scale As Double
        Dim iditems As clsPlotDrawAllItems
        'rename data
        'store extra labelStyle values
        ' for each labelStyle in list
        If labelStyle IsNot Nothing Then
            '
            For Each otherStuff In listofitems
                ' Every item reuses the same style object, so its plot variables are cleared and
                ' refilled for each item.
                iditems = labelStyle
                'extra code here to find plotting location of label
                With iditems
                    .clearData()

                End With
                'get the pline

                If clsACW.returnLWPoly(otherStuff.polyid, pline) Then
                    'move pline code here
                    tempFrame = New clsTempAlignmentFrame(pline)
                    ' A fresh alignment is built for each item from the current polyline shape, so
                    ' edits to the polyline move its labels on redraw.
                    tempAlignment = New clsMyAlignment(False)
                    tempFrame.setUpNewAlignment(tempAlignment)
                    '
                    Call tempAlignment.makeAlign(vertexNumber)
                    Call tempAlignment.expandAlign()
                    '
                    ''need to know which points are the start and end of the line that needs to used
                    Call tempAlignment.pointLocation(otherStuff.distance, 0, x, y, offset)

                Else
                    ' Items whose polyline handle no longer resolves are skipped; their old
                    ' entities stay in matchingList and are deleted at the end.
                    Continue For
                End If
                segment = tempAlignment.returnSegment()
                ' Picks the tangent line that ends at the stored vertex; its first point is where
                ' both surfaces are sampled.
                Dim themline As clsLotChainage = getlinetouse(tempAlignment, otherStuff.distance, otherStuff.vertex)
                ' Turns the line's bearing into a drawing rotation: a bearing of gcdbPI/2 gives 0,
                ' and a bearing of 0 gives gcdbPI/2.
                Dim rotation As Double = gcdbPI / 2 - themline.bearing
                '
                '
                '
                Call getlevels(themline.x1, themline.y1)
                Call getstyle()
                With iditems
                    .clearData()

                    .addToPlotVarDouble("lotSurfLev1", existingLevel)
                    .addToPlotVarDouble("lotSurfLev2", designlevel)
                    .addToPlotVarDouble("lotSurf-Cut-3", cut)
                    .addToPlotVarDouble("lotSurf-Fill-4", fill)
                    .addToPlotVarDouble("lotSurfDepth5", depth)
                End With
                Call labelStyle.setsurfacevalues()
                scale = scaling.returnScale
                scaling.plotCounter += 1
                ' The key joins the item number and the style ID with a caret, so item 7 drawn
                ' with style ID 12 gives "7^12".
                idStr = otherStuff.number & "^" & iditems.internalID
                If isInset Then Call noXdataPlot(x, y, rotation, Me.listNumber, otherStuff.number, scale, plotting, moreSettings, Cache, labelStyle) Else iditems.plot(Me.savePrefix, plotting, False, CStr(Me.listNumber), x, y, True, rotation, idStr, scale, -1, Nothing, zdat.myCache, True, moreSettings)

                iditems = Nothing
            Next
        End If
        If isInset Then
            Call Cache.drawWithDictionary(plotting)
        Else
            ' Removes from matchingList every key redrawn in this pass, taking the part of each
            ' object's set-out data before the first "\G#@". What is left are entities that no
            ' longer have a drawable item.
            For Each obj As clsMyObjectCollection In plotting
                Dim objArr() As String = Split(obj.setOutXData, "\G#@")
                If (matchingList.ContainsKey(objArr(0))) Then Call matchingList.Remove(objArr(0))
            Next
            Call zdat.myCache.drawSetOutObjects(plotting)
        End If


        ' The leftover keys are deleted only after the new objects are drawn, so stale labels go
        ' while the current ones are already in place.
        Call zdat.myCache.deleteKey(matchingList)
    End Sub
    ''' <summary>
    ''' Builds a dictionary-draw record holding the group, item number, insert point and style ID,
    ''' then has the style add the label to plotting through the given entity cache rather than the
    ''' shared one.
    ''' </summary>
    Public Sub noXdataPlot(ByVal x As Double, ByVal y As Double, ByVal bear As Double, ByVal groupid As Integer, ByVal lineNumber As Integer, ByVal scale As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal moreSettings As RoadsDrainsCommunicator.clsPlotSettings99, ByVal thecache As clsAutocadEntities, ByVal plotstyle As clsPlotDrawAllItems)
        Dim moreItems As New clsDictionaryDraw(DictionaryDraw.randLotLevels9)
        moreItems._planObjectType4.Text = groupid
        moreItems._randomLabelItemNumber21.Text = lineNumber
        moreItems.insertPt50.x = x
        moreItems.insertPt50.y = y
        ''
        moreItems.labelStyleID12 = CStr(plotstyle.internalID)
        '
        Dim rotationAngle = bear
        plotstyle.addLabel(plotting, x, y, rotationAngle, scale, moreItems, thecache, moreSettings)
    End Sub

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Cache for getstyle: the last style name looked up and the style found for it.
    ''' </summary>
    Private lastStyleName As String = ""
    Private lastStyle As clsPlotDrawAllItems = Nothing
    ''
    Public Overrides Function additem(ByVal plotstyle As clsPlotDrawAllItems, ByVal polyline As AcadLWPolyline, ByVal roadname As String, ByVal sidepoint As Point3d) As Integer 'like additemVertex
        '
    End Function


    ''' <summary>
    ''' Adds one label for a picked polyline. It is placed where sidepoint projects onto the
    ''' polyline and bound to the vertex nearest the picked vertex point. Returns 99 without adding
    ''' anything if that spot is not on a tangent, and 0 otherwise.
    ''' </summary>
    Public Function additemVertex(ByVal plotstyle As clsPlotDrawAllItems, ByVal polyline As AcadLWPolyline, ByVal roadname As String, ByVal vertex As Point3d, ByVal sidepoint As Point3d) As Integer
        Dim newData As New clsLabellingLotLevels0
        'first need to know if this is an offset from a road
        ' move pline code here
        Dim tempFrame As New clsTempAlignmentFrame(polyline)
        Dim tempAlignment As New clsMyAlignment(False)
        tempFrame.setUpNewAlignment(tempAlignment)
        Dim vertexNumber As Integer
        Call tempAlignment.makeAlign(vertexNumber)
        Call tempAlignment.expandAlign()
        ''
        ''need to know which points are the start and end of the line that needs to used
        Dim x As Double
        Dim y As Double
        Dim offset As Double
        Dim chainage As Double
        Dim lineOffset As Double
        Dim nearestVertex As Integer
        ' Projects the side point onto the alignment, giving its chainage and its signed offset
        ' from the line.
        Call tempAlignment.checkOffsetSeg(sidepoint.X, sidepoint.Y, chainage, offset)
        Call tempAlignment.findNearestIP(vertex.X, vertex.Y, nearestVertex)
        ' The label's insertion point is the point on the line at that chainage, with zero offset.
        Call tempAlignment.pointLocation(chainage, 0, x, y, lineOffset)

        ' Read right after pointLocation, so the tangent check below depends on it giving the
        ' segment at that chainage.
        Dim segment = tempAlignment.returnSegment()
        '
        Call getSurfaces() 'finds the surfaces
        '

        Dim isInset As Boolean = False
        ' Under Option Compare Text this comparison ignores case, so a code of "t" also passes.
        If segment.plotCode <> "T" Then

            MsgBox("Error. Need to pick a tangent", MsgBoxStyle.OkOnly, "Civil Site Design")
            Return 99
        End If
        '
        With newData
            .polyid = polyline.Handle
            .vertex = nearestVertex
            .distance = chainage

            ' Only the side is kept: an offset of -2.3 stores -1, 4.0 stores 1, and 0 stores 0.
            .offset = Math.Sign(offset)

            ' The counter rises only after the tangent check passes, so a rejected pick uses up no
            ' item number.
            lastCounter += 1
            .number = lastCounter
        End With
        '

        Dim plotPt As clsLotChainage = getlinetouse(tempAlignment, newData.distance, newData.vertex)
        '
        Call getlevels(plotPt.x1, plotPt.y1)

        Call getstyle()
        Dim rotation As Double = gcdbPI / 2 - plotPt.bearing
        ''extra code here to find plotting location of label
        Dim iditems As clsPlotDrawAllItems = plotstyle
        With iditems
            .clearData()
            .addToPlotVarDouble("lotSurfLev1", existingLevel)
            .addToPlotVarDouble("lotSurfLev2", designlevel)
            .addToPlotVarDouble("lotSurf-Cut-3", cut)
            .addToPlotVarDouble("lotSurf-Fill-4", fill)
            .addToPlotVarDouble("lotSurfDepth5", depth)
        End With
        Call plotstyle.setsurfacevalues()
        '
        Dim plotting As New List(Of clsMyObjectCollection)
        '

        Call listofitems.Add(newData)

        'move pline code here after
        Dim scale = scaling.returnScale
        scaling.plotCounter += 1
        Dim idstr As String = newData.number & "^" & iditems.internalID
        Dim moreSettings As New RoadsDrainsCommunicator.clsPlotSettings99
        Dim Cache As clsAutocadEntities
        If isInset Then
            Call noXdataPlot(x, y, rotation, Me.listNumber, newData.number, scale, plotting, moreSettings, Cache, plotstyle)
            Call Cache.drawWithDictionary(plotting)
        Else

            ' Plots and draws at once, then flags the drawing for update so the new label shows
            ' straight away.
            iditems.plot(Me.savePrefix, plotting, False, CStr(Me.listNumber), x, y, True, rotation, idstr, scale, -1, Nothing, zdat.myCache, False, moreSettings)
            Call zdat.myCache.drawSetOutObjects(plotting)
        End If

        Call clsACW.SetUpdateFlag()
        Call clsACW.updateDrawing()
        '
        Return 0

    End Function
    ''' <summary>
    ''' Adds a label at the start of every tangent segment of the polyline, plus one more label at
    ''' the end of the last segment.
    ''' </summary>
    Public Function additemAll(ByVal plotstyle As clsPlotDrawAllItems, ByVal polyline As AcadLWPolyline, ByVal roadname As String, ByVal vertex As Point3d, ByVal sidepoint As Point3d) As Integer
        Dim newData As New clsLabellingLotLevels0
        'first need to know if this is an offset from a road
        ' move pline code here
        Dim tempFrame As New clsTempAlignmentFrame(polyline)
        Dim tempAlignment As New clsMyAlignment(False)
        tempFrame.setUpNewAlignment(tempAlignment)
        Dim vertexNumber As Integer
        Call tempAlignment.makeAlign(vertexNumber)
        Call tempAlignment.expandAlign()
        ''
        ''need to know which points are the start and end of the line that needs to used
        Call getSurfaces() 'finds the surfaces
        '
        Dim x As Double
        Dim y As Double
        Dim offset As Double
        Dim chainage As Double
        Dim sideOffset As Double

        Dim segment As AlignmentPtTYP
        Dim plotting As New List(Of clsMyObjectCollection)
        Dim reversed As Boolean
        Dim moreSettings As New RoadsDrainsCommunicator.clsPlotSettings99
        Dim Cache As clsAutocadEntities
        Dim isInset As Boolean = False

        '
        For i = 1 To tempAlignment.numSegments + 1
            Dim bear As Double
            ' Only the extra final pass is reversed. With 3 segments, passes 1 to 3 use segments 1
            ' to 3, and pass 4 reuses segment 3.
            If i > tempAlignment.numSegments Then reversed = True
            If reversed Then
                segment = tempAlignment.returnSegment(i - 1)

            Else
                segment = tempAlignment.returnSegment(i)
            End If
            ' Arcs and other non-tangent segments get no label; in the last pass this means no end
            ' label when the final segment is not a tangent.
            If segment.plotCode <> "T" Then Continue For
            '
            Dim plotPt As New clsLotChainage
            ' In the reversed pass the segment's end point becomes x1,y1, so both the label and
            ' the level sample sit at the polyline's far end.
            If reversed Then
                With plotPt
                    .x2 = segment.InTanX
                    .y2 = segment.InTanY
                    .x1 = segment.OutTanX
                    .y1 = segment.OutTanY
                End With
            Else
                '
                With plotPt
                    .x1 = segment.InTanX
                    .y1 = segment.InTanY
                    .x2 = segment.OutTanX
                    .y2 = segment.OutTanY
                End With
            End If
            newData = New clsLabellingLotLevels0
            ' The stored chainage comes from projecting x1,y1 back onto the alignment.
            Call tempAlignment.checkOffsetSeg(plotPt.x1, plotPt.y1, chainage, sideOffset)
            x = plotPt.x1
            y = plotPt.y1
            With newData
                .polyid = polyline.Handle
                ' The stored vertex is the loop index, so the end label gets one more than the
                ' last segment number.
                .vertex = i

                ' Moves the chainage 0.01 into the segment so that later pointLocation calls land
                ' inside it rather than on the shared end point. For example, an end chainage of
                ' 120 stores 119.99, and a start chainage of 40 stores 40.01.
                If reversed Then
                    .distance = chainage - 0.01
                Else
                    .distance = chainage + 0.01
                End If

                .offset = Math.Sign(offset)

                lastCounter += 1
                .number = lastCounter
            End With


            '

            Call getlevels(plotPt.x1, plotPt.y1)
            Call getstyle()

            ' Adding gcdbPI turns the end label half a turn compared with a start label on the
            ' same line.
            If reversed Then
                bear = gcdbPI / 2 - plotPt.bearing + gcdbPI

            Else
                bear = gcdbPI / 2 - plotPt.bearing
            End If
            ''extra code here to find plotting location of label
            Dim iditems As clsPlotDrawAllItems = plotstyle

            With iditems
                .clearData()
                .addToPlotVarDouble("lotSurfLev1", existingLevel)
                .addToPlotVarDouble("lotSurfLev2", designlevel)
                .addToPlotVarDouble("lotSurf-Cut-3", cut)
                .addToPlotVarDouble("lotSurf-Fill-4", fill)
                .addToPlotVarDouble("lotSurfDepth5", depth)
            End With
            Call plotstyle.setsurfacevalues()

            Call listofitems.Add(newData)

            'move pline code here after
            Dim scale = scaling.returnScale
            scaling.plotCounter += 1
            Dim idstr As String = newData.number & "^" & iditems.internalID
            If isInset Then Call noXdataPlot(x, y, bear, Me.listNumber, newData.number, scale, plotting, moreSettings, Cache, plotstyle) Else iditems.plot(Me.savePrefix, plotting, False, CStr(Me.listNumber), x, y, True, bear, idstr, scale, -1, Nothing, zdat.myCache, False, moreSettings)
        Next
        ' All labels are drawn in one call after the loop, and the drawing is updated once.
        If isInset Then
            Call Cache.drawWithDictionary(plotting)
        Else
            Call zdat.myCache.drawSetOutObjects(plotting)
        End If
        Call clsACW.SetUpdateFlag()
        Call clsACW.updateDrawing()

    End Function

    ''' <summary>
    ''' Removes this list's text file; any failure, such as a missing file, is ignored.
    ''' </summary>
    Public Sub delete()
        'delete the file
        Try
            My.Computer.FileSystem.DeleteFile(filename)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' One file per list, named after the list number: list 3 gives the base folder followed by
    ''' Labelling\LotLevel\3.txt.
    ''' </summary>
    Public Overrides Function filename() As String
        Dim extendbaseFolder As String = pbFixed(zdat.filePaths.baseFolder) & "Labelling\LotLevel\"

        filename = extendbaseFolder & Me.listNumber.ToString & ".txt"
    End Function
    ''' <summary>
    ''' Creates the LotLevel folder if needed and returns its path; a failed create is ignored and
    ''' the path is still returned.
    ''' </summary>
    Overrides Function directory() As String
        Dim extendbaseFolder As String = pbFixed(zdat.filePaths.baseFolder) & "Labelling\LotLevel\"
        Try
            My.Computer.FileSystem.CreateDirectory(extendbaseFolder)
        Catch ex As Exception

        End Try
        Return extendbaseFolder
    End Function

    ''' <summary>
    ''' Redraws the label hit by a move. The item is found by the number in the third "|" field of
    ''' the first "\G#@" section of the moved entity's xdata.
    ''' </summary>
    Public Overrides Sub updateOnePoint(ByVal xdataRandom As RoadsDrainsCommunicator.clsRandomMoveEntity)
        Dim xdataArr() As String = Split(xdataRandom.xdata, "\G#@")
        Dim rotation As Double
        '
        Dim pline As AcadLWPolyline
        Dim tempFrame As clsTempAlignmentFrame
        Dim tempAlignment As clsMyAlignment
        Dim vertexNumber As Integer
        Dim chainage As Double
        Dim sideOffset As Double
        Dim offset As Double
        Dim segment As AlignmentPtTYP
        ' Fields of the first xdata section: index 2 is the item number, and index 3 is read below
        ' as distanceNeeded.
        Dim temp() As String = Split(xdataArr(0), "|")
        '
        Dim plotstyle1 As clsPlotDrawAllItems
        Dim plotting As New List(Of clsMyObjectCollection)
        Dim keyworkString As String
        Dim xyToDraw As RoadsDrainsCommunicator.clsAutocadEntityReturn
        Dim ignoreObjects As New clsIgnoreObjectModify
        Dim distanceNeeded As Integer
        Dim idsection As New clsSplitLabelling
        Call idsection.breakstring(xdataRandom.xdata)
        '
        Dim plotPt As clsLotChainage
        '
        Dim x As Double
        Dim y As Double
        '
        Dim xData99 As Boolean = False
        '
        Call getSurfaces() 'finds the surfaces
        Dim moveOutput As New RoadsDrainsCommunicator.clsPlotSettings99
        For Each otherstuff As clsLabellingLotLevels0 In listofitems
            ' Val of the trimmed field, so " 7" matches item 7.
            If otherstuff.number = Val(Trim(temp(2))) Then
                'extra code here to find plotting location of label
                'get the pline

                If Not clsACW.returnLWPoly(otherstuff.polyid, pline) Then
                    ignoreObjects.resetIgnoreSetting()
                    Exit Sub
                End If
                'move pline code here
                plotstyle1 = zdat.localPlotItems.getstyle(plotstyle)
                xyToDraw = xdataRandom.entityXYFound
                ' If no style exists under the stored name, this item is skipped.
                If plotstyle1 Is Nothing Then Continue For
                ' No position came with the move, so the label is rebuilt at its stored chainage.
                If xyToDraw Is Nothing Then
                    tempFrame = New clsTempAlignmentFrame(pline)
                    tempAlignment = New clsMyAlignment(False)
                    tempFrame.setUpNewAlignment(tempAlignment)
                    Call tempAlignment.makeAlign(vertexNumber)
                    Call tempAlignment.expandAlign()
                    Call tempAlignment.pointLocation(otherstuff.distance, 0, x, y, offset)
                    segment = tempAlignment.returnSegment()
                    xData99 = True
                    plotPt = getlinetouse(tempAlignment, otherstuff.distance, otherstuff.vertex)
                ElseIf plotstyle1.movedEntityIsInsert(idsection.textID) Then
                    tempFrame = New clsTempAlignmentFrame(pline)
                    tempAlignment = New clsMyAlignment(False)
                    tempFrame.setUpNewAlignment(tempAlignment)
                    Call tempAlignment.makeAlign(vertexNumber)
                    Call tempAlignment.expandAlign()
                    Call tempAlignment.checkOffsetSeg(xyToDraw.x, xyToDraw.y, chainage, sideOffset)
                    Call tempAlignment.pointLocation(chainage, 0, x, y, offset)
                    otherstuff.distance = chainage
                    segment = tempAlignment.returnSegment()

                    xData99 = True
                    plotPt = getlinetouse(tempAlignment, chainage, otherstuff.vertex)
                Else

                    ' Any other moved entity keeps the stored chainage; the moved position and
                    ' distanceNeeded still go to plot below.
                    tempFrame = New clsTempAlignmentFrame(pline)
                    tempAlignment = New clsMyAlignment(False)
                    tempFrame.setUpNewAlignment(tempAlignment)
                    Call tempAlignment.makeAlign(vertexNumber)
                    Call tempAlignment.expandAlign()

                    Call tempAlignment.pointLocation(otherstuff.distance, 0, x, y, offset)
                    segment = tempAlignment.returnSegment()
                    xData99 = True
                    plotPt = getlinetouse(tempAlignment, otherstuff.distance, otherstuff.vertex)
                End If
                Call getlevels(plotPt.x1, plotPt.y1)
                '
                Call getstyle()
                ''extra code here to find plotting location of label
                Dim iditems As clsPlotDrawAllItems = plotstyle1
                With iditems
                    .clearData()

                    .addToPlotVarDouble("lotSurfLev1", existingLevel)
                    .addToPlotVarDouble("lotSurfLev2", designlevel)
                    .addToPlotVarDouble("lotSurf-Cut-3", cut)
                    .addToPlotVarDouble("lotSurf-Fill-4", fill)
                    .addToPlotVarDouble("lotSurfDepth5", depth)
                End With

                Call plotstyle1.setsurfacevalues()
                '
                distanceNeeded = CInt(Val(temp(3)))
                rotation = gcdbPI / 2 - plotPt.bearing

                Dim scale = scaling.returnScale
                scaling.plotCounter += 1
                keyworkString = otherstuff.number & "^" & iditems.internalID
                If xyToDraw Is Nothing Then
                    plotstyle1.plot(Me.savePrefix, plotting, False, CStr(Me.listNumber), x, y, True, rotation, keyworkString, scale, -1, Nothing, zdat.myCache, True, moveOutput)
                Else
                    plotstyle1.plot(Me.savePrefix, plotting, False, CStr(Me.listNumber), x, y, xData99, rotation, keyworkString, scale, distanceNeeded, xyToDraw, zdat.myCache, True, moveOutput)
                End If
            End If
        Next
        ' Draws only when a matching item was plotted.
        If plotting.Count > 0 Then Call zdat.myCache.drawSetOutObjects(plotting)
        ' Resets the ignore setting on the normal path as well, as the early exit does.
        Call ignoreObjects.resetIgnoreSetting()

    End Sub


    ''' <summary>
    ''' Gives the insertion point of item linenum, a zero-based index into listofitems, recomputed
    ''' from the current polyline at the stored chainage. Returns False with a message if the
    ''' polyline has been deleted.
    ''' </summary>
    Public Overrides Function returnOriginalCoords(ByVal linenum As Integer, ByRef xold As Double, ByRef yold As Double) As Boolean
        ''find the location of the label
        Dim otherstuff As clsLabellingLotLevels0 = listofitems(linenum)
        Dim pline As AcadLWPolyline
        'get the pline

        If clsACW.returnLWPoly(otherstuff.polyid, pline) Then
            'move pline code here
            Dim tempFrame = New clsTempAlignmentFrame(pline)
            Dim tempAlignment = New clsMyAlignment(False)
            tempFrame.setUpNewAlignment(tempAlignment)
            '
            Call tempAlignment.makeAlign(0)
            Call tempAlignment.expandAlign()
            '
            ''need to know which points are the start and end of the line that needs to used
            Dim x As Double
            Dim y As Double
            Dim offset As Double
            Call tempAlignment.pointLocation(otherstuff.distance, 0, x, y, offset)
            '
            xold = x
            yold = y
            Return True
        Else
            MsgBox("Error. This polyline has been deleted", MsgBoxStyle.OkOnly, "Civil Site Design")
            Return False
        End If
    End Function


    ''' <summary>
    ''' Moves item linenum to the point xnew, ynew projected onto its polyline, recomputes its
    ''' levels and redraws it. Returns 99 on every path, including success, a non-tangent pick and a
    ''' deleted polyline.
    ''' </summary>
    Public Overrides Function edit(ByVal plotstyle As clsPlotDrawAllItems, ByVal linenum As Integer, ByRef xnew As Double, ByRef ynew As Double) As Integer
        '
        ''find the location of the label
        Dim otherstuff As clsLabellingLotLevels0 = listofitems(linenum)
        Dim pline As AcadLWPolyline

        'get the pline

        If clsACW.returnLWPoly(otherstuff.polyid, pline) Then
            'first need to know if this is an offset from a road
            ' move pline code here
            Call getSurfaces() 'finds the surfaces
            '
            Dim tempFrame = New clsTempAlignmentFrame(pline)
            Dim tempAlignment = New clsMyAlignment(False)
            tempFrame.setUpNewAlignment(tempAlignment)
            Dim vertexNumber As Integer
            Call tempAlignment.makeAlign(vertexNumber)
            Call tempAlignment.expandAlign()
            '
            ''need to know which points are the start and end of the line that needs to used
            Dim x As Double
            Dim y As Double
            Dim offset As Double
            Dim z As Double
            Dim chainage As Double
            ' Locates the segment at the stored chainage before the move, so the code below can
            ' tell whether the label changed segment.
            Call tempAlignment.pointLocation(otherstuff.distance, 0, x, y, z)
            Dim oldSegment = tempAlignment.returnSegment()
            Call tempAlignment.checkOffsetSeg(xnew, ynew, chainage, offset)
            Call tempAlignment.pointLocation(chainage, 0, x, y, z)

            Dim segment = tempAlignment.returnSegment()
            '
            If segment.plotCode <> "T" Then
                MsgBox("Error. Need to pick a tangent", MsgBoxStyle.OkOnly, "Civil Site Design")
                Return 99
            End If
            '
            If oldSegment.InTanX <> segment.InTanX Or oldSegment.InTanY <> segment.InTanY Then
                Dim nearestVertex As Integer
                Call tempAlignment.findNearestIP(x, y, nearestVertex)
                otherstuff.vertex = nearestVertex
            End If
            ' Uses the new chainage with the possibly rebound vertex, so the levels come from that
            ' vertex end.
            Dim plotPt As clsLotChainage = getlinetouse(tempAlignment, chainage, otherstuff.vertex)
            Call getlevels(plotPt.x1, plotPt.y1)
            Dim rotation As Double = gcdbPI / 2 - plotPt.bearing
            ''extra code here to find plotting location of label

            Dim iditems As clsPlotDrawAllItems = plotstyle
            With iditems
                .clearData()

                .addToPlotVarDouble("lotSurfLev1", existingLevel)
                .addToPlotVarDouble("lotSurfLev2", designlevel)
                .addToPlotVarDouble("lotSurf-Cut-3", cut)
                .addToPlotVarDouble("lotSurf-Fill-4", fill)
                .addToPlotVarDouble("lotSurfDepth5", depth)
            End With
            Call plotstyle.setsurfacevalues()
            '
            Dim plotting As New List(Of clsMyObjectCollection)
            '

            otherstuff.distance = chainage
            ' The item changes in memory only after the tangent check, so a rejected pick leaves
            ' it as it was.
            otherstuff.offset = Math.Sign(offset)


            'move pline code here after
            Dim scale = scaling.returnScale
            scaling.plotCounter += 1
            Dim keyStr As String = otherstuff.number & "^" & iditems.internalID
            Dim moreSettings As New RoadsDrainsCommunicator.clsPlotSettings99
            iditems.plot(Me.savePrefix, plotting, False, CStr(Me.listNumber), x, y, True, rotation, keyStr, scale, -1, Nothing, zdat.myCache, True, moreSettings)
            Call zdat.myCache.drawSetOutObjects(plotting)
            '
            Call clsACW.SetUpdateFlag()
            Call clsACW.updateDrawing()
            Return 99
        Else
            MsgBox("Error. This polyline has been deleted", MsgBoxStyle.OkOnly, "Civil Site Design")
            Return 99
        End If
    End Function
    ''' <summary>
    ''' Returns a box around the segment under item lineNum's stored chainage, padded on every side;
    ''' it returns False when the polyline is gone.
    ''' </summary>
    Public Overrides Function returnExtents(ByVal lineNum As Integer, ByRef xmin As Double, ByRef ymin As Double, ByRef xmax As Double, ByRef ymax As Double) As Boolean
        ''find the location of the label
        Dim otherstuff As clsLabellingLotLevels0 = listofitems(lineNum)
        Dim pline As AcadLWPolyline
        'get the pline
        If clsACW.returnLWPoly(otherstuff.polyid, pline) Then
            'move pline code here
            Dim tempFrame = New clsTempAlignmentFrame(pline)
            Dim tempAlignment = New clsMyAlignment(False)
            tempFrame.setUpNewAlignment(tempAlignment)
            '
            Dim vertexNumber As Integer
            Call tempAlignment.makeAlign(vertexNumber)
            Call tempAlignment.expandAlign()
            '
            ''need to know which points are the start and end of the line that needs to used
            Dim x As Double
            Dim y As Double
            Dim offset As Double
            Call tempAlignment.pointLocation(otherstuff.distance, 0, x, y, offset)
            Dim segment = tempAlignment.returnSegment()
            ' Pad of 4 drawing units: a segment from (100,50) to (130,20) gives xmin 96, ymin 16,
            ' xmax 134 and ymax 54.
            Dim increase As Double = 4
            Dim mymax As New clsMaxMinVals
            Call mymax.maxMin(segment.InTanX, segment.InTanY)
            Call mymax.maxMin(segment.OutTanX, segment.OutTanY)
            With mymax
                xmin = .xmin - increase
                ymin = .ymin - increase
                xmax = .xMax + increase
                ymax = .ymax + increase
            End With
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Header line: the base fields, then each surface name followed by "|", then "\G#@" and the
    ''' scaling string. Names Existing and Design end the first part with "Existing|Design|".
    ''' </summary>
    Public Overrides Function makestring() As String
        Dim bf As New StringBuilder
        bf.Append(MyBase.makestring)
        bf.Append(cboExistingSurface)
        bf.Append("|")
        bf.Append(cboDesignSurface)
        bf.Append("|")
        bf.Append("\G#@")
        bf.Append(scaling.makeString())
        Return bf.ToString
    End Function
    ''' <summary>
    ''' Reads the header: fields 0 to 5 of the first section are the counter, list number,
    ''' description, style name and the two surface names. The second section is the scaling.
    ''' </summary>
    Public Overrides Sub breakstring(ByVal data As String)
        Dim temp() As String = Split(data, "\G#@")

        ' A missing field throws into the empty Catch, so fields not yet reached keep their
        ' earlier values.
        Try
            Dim bits() As String = Split(temp(0), "|")
            lastCounter = Val(bits(0))
            listNumber = Val(bits(1))
            description = Trim(bits(2))
            plotstyle = Trim(bits(3))

            cboExistingSurface = Trim(bits(4))
            cboDesignSurface = Trim(bits(5))
        Catch ex As Exception

        End Try
        Try
            ' Scaling is replaced before parsing, so a missing or bad second section leaves a
            ' fresh default scaling.
            scaling = New clsLabelsCanoScale
            scaling.breakstring(temp(1))
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Writes the header line first, then one line per item in list order, replacing the whole
    ''' file.
    ''' </summary>
    Public Overrides Sub writetofile()
        'stores text in the file
        'calls data.makeARDstring to write the text
        Dim textlines As New List(Of String)
        textlines.Add(makestring)
        For Each data As clsLabellingLotLevels0 In listofitems
            textlines.Add(data.makeARDstring())
        Next
        Call System.IO.File.WriteAllLines(filename, textlines.ToArray)


    End Sub

    ''' <summary>
    ''' Rebuilds the list from the file: the first line goes to breakstring, and each later line
    ''' becomes one item.
    ''' </summary>
    Public Overrides Sub readfile()
        Dim asection() As String
        'clear the collection
        listofitems = New List(Of clsLabellingLotLevels0)
        lastCounter = 0
        '
        If Not PBFileExists(filename) Then Exit Sub
        asection = System.IO.File.ReadAllLines(filename)

        Dim temp As clsLabellingLotLevels0

        '
        Call breakstring(asection(0))

        ' Lines after the header each become one item, in file order.
        For i = 1 To UBound(asection)
            temp = New clsLabellingLotLevels0
            Call temp.breakstring(asection(i))
            listofitems.Add(temp)

        Next
    End Sub
    ''' <summary>
    ''' Turns the two stored surface names into surface numbers for getlevels.
    ''' </summary>
    Public Sub getSurfaces()
        existSurfNo = zdat.mysurface.findSurface(cboExistingSurface)
        designSUrfaceNo = zdat.mysurface.findSurface(cboDesignSurface)
    End Sub
    ''' <summary>
    ''' Samples both surfaces at the given point. A height below -1.0E+29 is treated as no surface
    ''' there, and cut, fill and depth are then set to 0 instead of being computed.
    ''' </summary>
    Public Sub getlevels(ByVal ipx As Double, ByVal ipy As Double)
        'gets the levels every time the code is running
        existingLevel = zdat.mysurface.getHeight(existSurfNo, ipx, ipy)
        designlevel = zdat.mysurface.getHeight(designSUrfaceNo, ipx, ipy)
        '
        If existingLevel < -1.0E+29 Or
           designlevel < -1.0E+29 Then
            cut = 0
            fill = 0
            depth = 0
        Else
            ' Fill and depth take design minus existing, and cut takes existing minus design. For
            ' example, existing 10.25 and design 10.75 give fill 0.50 and cut -0.50.
            cut = existingLevel - designlevel
            fill = designlevel - existingLevel
            depth = designlevel - existingLevel
        End If
    End Sub
    ''' <summary>
    ''' styleName starts empty, so the lookup always falls back to the plotstyle name. A repeat of
    ''' the last name returns the cached style without a new lookup, and the name comparison ignores
    ''' case.
    ''' </summary>
    Public Function getstyle() As clsPlotDrawAllItems
        Dim styleName As String = ""

        If Trim(styleName) = "" Then styleName = Me.plotstyle
        If styleName = lastStyleName Then
            Return lastStyle
        End If
        lastStyleName = styleName
        lastStyle = zdat.localPlotItems.getstyle(styleName)
        Return lastStyle
    End Function
    ''' <summary>
    ''' Returns the tangent line at chainage dist, oriented so that x1,y1 is the end lying within
    ''' 0.01 of the IP numbered vertex.
    ''' </summary>
    Public Function getlinetouse(ByVal tempAlignment As clsMyAlignment, ByVal dist As Double, ByVal vertex As Integer) As clsLotChainage

        Dim x As Double
        Dim y As Double
        Dim offset As Double
        If Not tempAlignment.pointLocation(dist, 0, x, y, offset) Then
            ' get a point on the line at the chainage/distance

        Else
            Dim segment = tempAlignment.returnSegment()
            Dim ipx As Double
            Dim ipy As Double
            Dim R As Double
            Dim L As Double
            Dim T As Double
            Dim plotcode As Integer
            If Not tempAlignment.returnIP(vertex, ipx, ipy, R, L, T, plotcode, True) Then

            Else
                ' The vertex sits at the segment's start, so the line runs from start to end.
                Dim dist1 As Double = myUtility.distance(ipx, ipy, segment.InTanX, segment.InTanY)
                If dist1 < 0.01 Then
                    Dim plotPt As New clsLotChainage
                    plotPt.x1 = segment.InTanX
                    plotPt.y1 = segment.InTanY
                    plotPt.x2 = segment.OutTanX
                    plotPt.y2 = segment.OutTanY
                    Return plotPt
                Else
                    ' The vertex sits at the segment's end, so the points are swapped to keep
                    ' x1,y1 at the vertex end.
                    Dim dist2 As Double = myUtility.distance(ipx, ipy, segment.OutTanX, segment.OutTanY)
                    If dist2 < 0.01 Then

                        Dim plotPt As New clsLotChainage
                        plotPt.x2 = segment.InTanX
                        plotPt.y2 = segment.InTanY
                        plotPt.x1 = segment.OutTanX
                        plotPt.y1 = segment.OutTanY
                        Return plotPt
                    End If
                End If
            End If
        End If
        ' Fallback when the chainage or the vertex cannot be located, or when the vertex lies on
        ' neither end: the first segment as drawn.
        Dim segment99 = tempAlignment.returnSegment(1)
        Dim plotPtOnlyChainageLine As New clsLotChainage
        plotPtOnlyChainageLine.x1 = segment99.InTanX
        plotPtOnlyChainageLine.y1 = segment99.InTanY
        plotPtOnlyChainageLine.x2 = segment99.OutTanX
        plotPtOnlyChainageLine.y2 = segment99.OutTanY
        Return plotPtOnlyChainageLine
    End Function
    ''' <summary>
    ''' Redraws all labels without resetting edits.
    ''' </summary>
    Public Sub redrawLabels() Implements IRedrawLabels.redrawLabels
        Call redrawData(False)

    End Sub

    ''' <summary>
    ''' Returns the LotLevel folder, creating it first if needed.
    ''' </summary>
    Public Function labelsDirectory() As String Implements IRedrawLabels.labelsDirectory
        Return directory()
    End Function

    Public Sub Labelsreadfile()
        Call readfile()
    End Sub

    Public Property LabelslistNumber As Integer
        Get
            Return listNumber
        End Get
        Set(value As Integer)
            Me.listNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Always False; writes are ignored.
    ''' </summary>
    Public Property NOxData As Boolean Implements IRedrawLabels.NOxData
        Get
            Return False
        End Get
        Set(value As Boolean)

        End Set
    End Property

    ''' <summary>
    ''' Always True; writes are ignored.
    ''' </summary>
    Public Property hasAlignment As Boolean Implements IRedrawLabels.hasAlignment
        Get
            Return True
        End Get
        Set(value As Boolean)

        End Set
    End Property

    ''' <summary>
    ''' Always an empty string; writes are ignored.
    ''' </summary>
    Public Property alignmentName As String Implements IRedrawLabels.alignmentName
        Get
            Return ""
        End Get
        Set(value As String)

        End Set
    End Property


    ''' <summary>
    ''' Reads and writes the base description, which breakstring fills from the third header field.
    ''' </summary>
    Public Property descriptionINT As String Implements IRedrawLabels.descriptionINT
        Get
            Return description
        End Get
        Set(value As String)
            description = value
        End Set
    End Property


End Class

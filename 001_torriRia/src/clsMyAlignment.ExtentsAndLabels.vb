' Computes and uses the plan extents of an alignment, finds where it crosses another alignment,
' and builds and draws its chainage and geometry labels. doMaxMin grows a box for each segment and
' one for the whole alignment; the whole-alignment box (lowX..highY) then feeds zoomToExtents,
' inBoundingBox and returnBoundingBox. The per-segment boxes in expandPt let intersectWith skip
' segment pairs that cannot touch before it runs line and arc intersections. labelAlignment picks
' one of two labelling paths: createLabelData followed by cache drawing, or alignObjectLabels
' through the annotation form settings. Option Compare Text makes every string test here
' case-insensitive, including the "TANGENT", "CURVE" and "(Omit)" matches.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime

Partial Public Class clsMyAlignment

    ''' <summary>
    ''' Widens the box of segment pos and the whole-alignment box to include (x, y). With initialise
    ''' set, the segment box collapses to that one point, so the first point of each segment should
    ''' be passed with initialise True. The whole-alignment box is only ever widened here and starts
    ''' from whatever lowX..highY already hold.
    ''' </summary>
    Private Sub doMaxMin(ByVal x As Double, ByVal y As Double, ByVal pos As Integer, ByVal initialise As Boolean)
        If initialise Then
            expandPt(pos).lowX = x
            expandPt(pos).lowY = y
            expandPt(pos).hiX = x
            expandPt(pos).hiY = y
        Else
            ' Example: a segment box spanning 10..20 in X grows to 5..20 when x = 5, and stays
            ' unchanged when x = 15.
            expandPt(pos).lowX = Math.Min(x, expandPt(pos).lowX)
            expandPt(pos).lowY = Math.Min(y, expandPt(pos).lowY)
            expandPt(pos).hiX = Math.Max(x, expandPt(pos).hiX)
            expandPt(pos).hiY = Math.Max(y, expandPt(pos).hiY)
        End If
        lowX = Math.Min(lowX, x)
        highX = Math.Max(highX, x)
        lowY = Math.Min(lowY, y)
        highY = Math.Max(highY, y)
    End Sub

    ''' <summary>
    ''' Pads the alignment extents equally on every side by offsets and zooms the view to that
    ''' window. Example: X extents of 100..200 with offsets 5 give a window from 95 to 205.
    ''' </summary>
    Public Sub zoomToExtents(offsets As Double)
        ' Each array has three elements; only X and Y are set, so the Z slots keep their default
        ' of 0.
        Dim ll(2) As Double
        Dim ur(2) As Double

        ' boundingBox runs before lowX..highY are read, so the window uses the extents as they
        ' stand after that call.
        boundingBox()
        ll(0) = lowX - offsets
        ll(1) = lowY - offsets
        ur(0) = highX + offsets
        ur(1) = highY + offsets

        clsACW.ZoomWindow(ll, ur)
    End Sub

    ''' <summary>
    ''' Tests the point against the alignment extents enlarged by tolerance on all sides; Z is
    ''' ignored. Example: with highX = 200 and tolerance 0.5, a point at X = 200.4 passes and one at
    ''' X = 200.6 fails.
    ''' </summary>
    Public Function inBoundingBox(pt As Point3d, tolerance As Double) As Boolean
        If pt.X < lowX - tolerance Then Return False
        If pt.X > highX + tolerance Then Return False
        If pt.Y < lowY - tolerance Then Return False
        If pt.Y > highY + tolerance Then Return False

        Return True
    End Function
    ''' <summary>
    ''' Copies out the current extents without recomputing them; note the parameter order is low X,
    ''' low Y, high X, high Y.
    ''' </summary>
    Public Sub returnBoundingBox(ByRef xl As Double, ByRef yl As Double, ByRef xh As Double, ByRef yh As Double)
        xl = lowX
        xh = highX
        yl = lowY
        yh = highY
    End Sub

    ''' <summary>
    ''' An ID of 0 marks the alignment as temporary; any other value clears that flag, so the flag
    ''' follows every assignment.
    ''' </summary>
    Public Property alignid() As Integer
        Get
            Return _alignID
        End Get
        Set(Value As Integer)
            _alignID = Value
            If _alignID = 0 Then
                temporary = True
            Else
                temporary = False
            End If
        End Set
    End Property

    Public Property GUIDAL() As String
        Get
            Return _gUID
        End Get
        Set(Value As String)
            _gUID = Value
        End Set
    End Property


    ''' <summary>
    ''' Appends to finalList every point where this alignment's tangents and curves meet the
    ''' segments in oSegs. Both arrays are walked from index 1, so element 0 of each is never
    ''' tested. Segment codes other than TANGENT and CURVE match no Case and are skipped. finalList
    ''' is only appended to: it is neither cleared nor deduplicated here.
    ''' </summary>
    Public Overloads Sub intersectWith(ByVal oSegs() As modStructFromRoads.AlignmentPtTYP, finalList As List(Of clsXYPoint))
        Dim mySeg As modStructFromRoads.AlignmentPtTYP
        Dim i As Integer
        Dim px As Double
        Dim py As Double
        Dim myList As List(Of clsXYPoint)

        For i = 1 To UBound(expandPt)
            mySeg = expandPt(i)
            ' For each candidate pair, the cheap box test in overLap runs first, and the exact
            ' intersection is computed only when the boxes come near each other.
            Select Case mySeg.sequenceCode
                Case "TANGENT"
                    For j = 1 To UBound(oSegs)
                        Select Case oSegs(j).sequenceCode
                            Case "TANGENT"
                                If overLap(mySeg, oSegs(j)) Then
                                    Dim bCalc As Boolean = False
                                    With oSegs(j)
                                        ' Tangent against tangent: the two segments are passed as
                                        ' end-point pairs, and a point is added only when
                                        ' LineIntersectPts returns True.
                                        If LineIntersectPts(mySeg.InTanX, mySeg.InTanY, mySeg.OutTanX, mySeg.OutTanY, _
                                                                        .InTanX, .InTanY, .OutTanX, .OutTanY, _
                                                                        px, py, bCalc) Then
                                            Dim xy As New clsXYPoint
                                            xy.x = px
                                            xy.y = py
                                            finalList.Add(xy)
                                        End If

                                    End With
                                End If
                            Case "CURVE"
                                If overLap(mySeg, oSegs(j)) Then
                                    ' Tangent against curve: the line is intersected with the full
                                    ' circle, and each hit is then kept only if it lies within the
                                    ' tangent's end points and on the arc between its start and
                                    ' end, using the curve's hand.
                                    If modPublics.myUtility.lineCircleIntersect(mySeg.InTanX, mySeg.InTanY, mySeg.OutTanX, mySeg.OutTanY, _
                                                                   oSegs(j).CurveCentrex, oSegs(j).CurveCentreY, oSegs(j).curveRadius, myList) Then
                                        For Each pt In myList
                                            If fPBPointInRange(mySeg.InTanX, mySeg.InTanY, mySeg.OutTanX, mySeg.OutTanY, _
                                                               pt.x, pt.y) Then
                                                If modStandardRoutines.fPBPointInArc(oSegs(j).CurveCentrex, oSegs(j).CurveCentreY, _
                                                                        oSegs(j).StartCveX, oSegs(j).StartCveY, oSegs(j).EndCveX, oSegs(j).EndCveY, _
                                                                        oSegs(j).curveRadius, pt.x, pt.y, oSegs(j).iHand) Then
                                                    finalList.Add(pt)
                                                End If
                                            End If
                                        Next

                                    End If
                                End If
                        End Select
                    Next
                Case "CURVE"
                    For j = 1 To UBound(oSegs)
                        Select Case oSegs(j).sequenceCode
                            Case "TANGENT"
                                ' Curve against tangent: the roles are mirrored, so the other
                                ' alignment's tangent is tested against this alignment's arc.
                                ' overLap therefore receives the tangent first.
                                If overLap(oSegs(j), mySeg) Then
                                    If modPublics.myUtility.lineCircleIntersect(oSegs(j).InTanX, oSegs(j).InTanY, oSegs(j).OutTanX, oSegs(j).OutTanY, _
                                                                   mySeg.CurveCentrex, mySeg.CurveCentreY, mySeg.curveRadius, myList) Then
                                        For Each pt In myList
                                            If fPBPointInRange(oSegs(j).InTanX, oSegs(j).InTanY, oSegs(j).OutTanX, oSegs(j).OutTanY, _
                                                               pt.x, pt.y) Then
                                                If modStandardRoutines.fPBPointInArc(mySeg.CurveCentrex, mySeg.CurveCentreY, _
                                                                        mySeg.StartCveX, mySeg.StartCveY, mySeg.EndCveX, mySeg.EndCveY, _
                                                                        mySeg.curveRadius, pt.x, pt.y, mySeg.iHand) Then
                                                    finalList.Add(pt)
                                                End If
                                            End If
                                        Next

                                    End If
                                End If
                            Case "CURVE"
                                If overLap(oSegs(j), mySeg) Then
                                    ' Curve against curve: the two full circles are intersected,
                                    ' and a hit is kept only if it lies on both arcs.
                                    If modPublics.myUtility.circleCircleIntersect(mySeg.CurveCentrex, mySeg.CurveCentreY, mySeg.curveRadius, _
                                                                     oSegs(j).CurveCentrex, oSegs(j).CurveCentreY, oSegs(j).curveRadius, myList) Then
                                        For Each pt In myList
                                            If modStandardRoutines.fPBPointInArc(mySeg.CurveCentrex, mySeg.CurveCentreY, _
                                                                    mySeg.StartCveX, mySeg.StartCveY, mySeg.EndCveX, mySeg.EndCveY, _
                                                                    mySeg.curveRadius, pt.x, pt.y, mySeg.iHand) Then
                                                If modStandardRoutines.fPBPointInArc(oSegs(j).CurveCentrex, oSegs(j).CurveCentreY, _
                                                                    oSegs(j).StartCveX, oSegs(j).StartCveY, oSegs(j).EndCveX, oSegs(j).EndCveY, _
                                                                    oSegs(j).curveRadius, pt.x, pt.y, oSegs(j).iHand) Then
                                                    finalList.Add(pt)
                                                End If
                                            End If

                                        Next

                                    End If
                                End If
                            End Select

                    Next
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Box-separation test on the per-segment extents. It returns False when the boxes are clearly
    ''' apart and True otherwise. The margin is 0.1 on element1's high side but 0.01 on its low
    ''' side, so swapping the arguments can change the result. Example: element1.hiX = 10 and
    ''' element2.lowX = 10.05 still overlap because 10.1 is not less than 10.05, while element2.lowX
    ''' = 10.2 is rejected.
    ''' </summary>
    Public Function overLap(element1 As modStructFromRoads.AlignmentPtTYP, element2 As modStructFromRoads.AlignmentPtTYP) As Boolean
        Dim answer As Boolean

        answer = False
        ' Exit Function returns the function's default value, which is False.
        If element1.hiX + 0.1 < element2.lowX Then Exit Function
        If element1.hiY + 0.1 < element2.lowY Then Exit Function
        If element1.lowX - 0.01 > element2.hiX Then Exit Function
        If element1.lowY - 0.01 > element2.hiY Then Exit Function

        answer = True

        Return answer
    End Function

    ''' <summary>
    ''' Labels the alignment from the annotation form settings stored for its GUID in the current
    ''' drawing. It then plots the labels in model space and refreshes the display. Nothing is done
    ''' when the form's station list is blank.
    ''' </summary>
    Public Sub alignObjectLabels(useEdit As Boolean, removeTemp As Boolean, formID As Integer)
        Dim myLabeller As clsPlotAnnoByStyles
        Dim chainageList As String
        Dim drawingAlignID As Integer
        Dim atFooter As DATfrmAlignAnnoChainagesRange
        Dim myList As List(Of String)
        Dim cleanUp As String
        Dim labelSet As String
        Dim listOut As List(Of clsObjectPlotVariables)
        Dim dd As clsAutocadEntities
        Dim myPoints As clsDictDataAlignmentLabelOneRoad6
        Dim mDrawing As clsALLData
        Dim matchList As Dictionary(Of String, clsAutocadARDApplication)
        Dim zv As List(Of clsARDViewport)

        myLabeller = New clsPlotAnnoByStyles(GUIDAL, False)
        mDrawing = returnCurrentDrawing()
        myLabeller.callingObjectClass = mDrawing.alignAnnoBucket
        ' The drawing's annotation set list is indexed by GUIDAL, and the entry is cast to the
        ' form type that holds the station list, label set and range options.
        atFooter = CType(mDrawing.alignAnnoSetList(GUIDAL), DATfrmAlignAnnoChainagesRange)
        myLabeller.ALIGNlABELeNTRY = atFooter
        myLabeller.anAlign = Me
        myList = New List(Of String)
        zv = New List(Of clsARDViewport)
        ' A single default viewport is passed to applyAnnotations.
        zv.Add(New clsARDViewport)
        If Trim(atFooter.cboStationList.text) <> "" Then
            cleanUp = atFooter.chkRanges.text
            ' A blank label set forces the cleanup option to "0", whatever the ranges box says.
            If Trim(atFooter.cboLabelSet.text) = "" Then
                cleanUp = "0"
            End If
            chainageList = atFooter.cboStationList.text
            labelSet = atFooter.cboLabelSet.text
            ' The drawing-level alignment ID is looked up from the GUID and converted with CInt,
            ' so the lookup's data must be numeric.
            drawingAlignID = CInt(zdat.guidList.returnDrawingIDfromGUID(GUIDAL, modEnums.sourceForDictionary.alignment4, True).data)
            ' applyAnnotations returns the plot objects, and those objects are what
            ' drawOjectLabels draws below.
            listOut = myLabeller.applyAnnotations(chainageList, labelSet, cleanUp, zv, False, Nothing, drawingAlignID, myList, removeTemp)
            myPoints = New clsDictDataAlignmentLabelOneRoad6(modEnums.DictionaryDraw.planLabels16, formID, drawingAlignID)
            dd = zdat.dictionaryData.returnENtities("_MODEL_", "", False)
            'displayLabels
            matchList = dd.matchInheritedDictDraw(myPoints)
            Dim scaff As clsScaffoldPlot = New clsScaffoldPlot
            scaff.drawOjectLabels(listOut, True, False, matchList, dd, False)
            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
        End If

    End Sub

    ''' <summary>
    ''' creates the setout objects attached to the alignment
    ''' </summary>
    ''' <param name="useEdit">when true label after edit of an existing alignment in the database</param>
    ''' <remarks>labels always attached to a permanent alignment</remarks>
    Public Sub labelAlignment(useEdit As Boolean, atStartUp As Boolean)

        ' Either redraws the set-out labels from createLabelData, replacing any stale ones, or,
        ' when annotationStyle is 1, goes through alignObjectLabels.
        Dim label As List(Of clsMyObjectCollection)
        Dim myColl As clsMyObjectCollection
        Dim oldLabels As Dictionary(Of String, clsAutocadARDApplication)
        Dim xDataID As String
        Dim startTime As Integer
        Dim io As clsIgnoreObjectModify
        Dim polyList As String
        Dim formID As Integer

        If annotationStyle <> 1 Then
            'do old stuff
            label = New List(Of clsMyObjectCollection)
            oldLabels = New Dictionary(Of String, clsAutocadARDApplication)
            useEditFlag = useEdit
            If useEdit Then
                ' During an edit the labels are keyed by editAlignmentID rather than _alignID, so
                ' they attach to the alignment already stored in the database.
                xDataID = garsaTor.alignmentIDAnnotate(editAlignmentID, GUIDAL)
            Else
                xDataID = garsaTor.alignmentIDAnnotate(_alignID, GUIDAL)
            End If

            startTime = GetTickCount
            clsACW.createTextStyleID()
            ' The labels already cached under this alignment key are loaded here; any still listed
            ' after the loop below are no longer produced and are deleted.
            oldLabels = zdat.myCache.matchKeyListAlignAnnotate(xDataID)

            ' createLabelData must run before the loop because it rebuilds geomlist.
            createLabelData()
            startTime = GetTickCount - startTime
            startTime = GetTickCount
            For Each pt In geomlist
                If useEdit Then
                    pt.alignID = editAlignmentID
                Else
                    pt.alignID = alignid
                End If
                myColl = New clsMyObjectCollection
                myColl.updateArcs = True
                myColl.updateText = True
                myColl.updateBlock = True
                myColl.updateLines = True
                myColl.updatePolyLines = True
                ' Each label set is keyed by alignment key plus chainage rounded to 4 decimals.
                ' Example: chainage 123.456789 gives a key ending "|123.4568". Keeping the
                ' rounding unchanged lets redrawn labels match their cached keys.
                myColl.setOutXData = xDataID & "|" & Math.Round(pt.chainage, 4).ToString
                ' Removing the matched key protects that label from the delete step, since its
                ' set-out objects are redrawn with the same key.
                If oldLabels.ContainsKey(myColl.setOutXData) Then oldLabels.Remove(myColl.setOutXData)
                pt.draw(myColl)
                label.Add(myColl)

            Next

            startTime = GetTickCount - startTime
            ' The clsIgnoreObjectModify instance is created before drawing and deleting, and
            ' resetIgnoreSetting is called only after both steps finish.
            io = New clsIgnoreObjectModify
            startTime = GetTickCount
            zdat.myCache.drawSetOutObjects(label)
            clsACW.SetUpdateFlag()

            startTime = GetTickCount - startTime
            startTime = GetTickCount
            ' Only labels whose chainage keys were not regenerated remain in oldLabels at this
            ' point.
            zdat.myCache.deleteKey(oldLabels)
            startTime = GetTickCount - startTime
            io.resetIgnoreSetting()

        Else
            'use drawingLabels
            Try
                ' At startup this path returns without labelling. Any exception from the form-ID
                ' lookup or the labelling is caught and ignored.
                If atStartUp Then Exit Sub
                formID = 0
                formID = roadBridge.getAlignFOrmIDcall
                alignObjectLabels(useEdit, False, formID)

            Catch ex As Exception

            End Try

        End If
    End Sub

#Region "define labels in code"

    ''' <summary>
    ''' Rebuilds geomlist with the label points of the alignment, positions each point, assigns its
    ''' drawing style, and makes sure every layer those styles use exists. InterLabels(0) is always
    ''' a deep copy of the base annotation settings. It is followed by one copy for each chainage
    ''' range whose label group resolves; ranges that return Nothing get no entry.
    ''' </summary>
    Public Sub createLabelData()
        Dim kGroup As String
        Dim labelGroup As clsAlignAnnotation_cc
        Dim InterLabels As List(Of clsAlignAnnotation_cc)
        Dim defaultLabel As clsAlignAnnotation_cc
        Dim chainageMajor As Double
        Dim chainageMinor As Double
        Dim x As Double
        Dim y As Double
        Dim bb As Double
        Dim radiusPt As Double
        Dim segmentNo As Integer
        Dim handPt As Integer
        Dim layer As String
        Dim dd As clsAlignmentGeometryPt
        Dim layOut As New Dictionary(Of String, String)
        Dim myLayer As String
        Dim myF As modStructFromRoads.myColourRec
        Dim myS As String

        'label layers
        defaultLabel = New clsAlignAnnotation_cc
        ' txtsName is set explicitly after each deepcopy, both here and for the range copies.
        alignAnnotate_cc.deepcopy(defaultLabel)
        defaultLabel.txtsName = alignAnnotate_cc.txtsName
        InterLabels = New List(Of clsAlignAnnotation_cc)
        InterLabels.Add(defaultLabel)
        For Each aR In annotateChainageRange.rangeSelect
            Dim test As clsAlignAnnotation_cc
            test = alignAnnotateStuffJob.returnAnnotation(aR.labelGroup)
            If test IsNot Nothing Then
                Dim newLab As New clsAlignAnnotation_cc
                test.deepcopy(newLab)
                newLab.txtsName = test.txtsName
                newLab.rangeSelect = aR
                InterLabels.Add(newLab)
            End If
        Next


        geomlist = New List(Of clsAlignmentGeometryPt)
        'labels defined on sheet
        For Each chnsRange In InterLabels
            ' Any blank style slot in a group falls back to that group's default style. Each
            ' resulting style name then has its layers gathered into layOut, whose keys become the
            ' set of layers to create.
            With chnsRange
                .cboStartStyle = substituteDefault(.cboStartStyle, .cboDefaultStyle)
                .cboEndStyle = substituteDefault(.cboEndStyle, .cboDefaultStyle)
                .cboMajorChainageStyle = substituteDefault(.cboMajorChainageStyle, .cboDefaultStyle)
                .cboMinorChainageStyle = substituteDefault(.cboMinorChainageStyle, .cboDefaultStyle)
                .cboGeometryPoints = substituteDefault(.cboGeometryPoints, .cboDefaultStyle)
                .cboArcTangent = substituteDefault(.cboArcTangent, .cboDefaultStyle)
                .cboArcArc = substituteDefault(.cboArcArc, .cboDefaultStyle)
                .cboTangentArc = substituteDefault(.cboTangentArc, .cboDefaultStyle)
                .cboTangentToSpiral = substituteDefault(.cboTangentToSpiral, .cboDefaultStyle)
                .cboSpiralToTangent = substituteDefault(.cboSpiralToTangent, .cboDefaultStyle)
                .cboArcSpiral = substituteDefault(.cboArcSpiral, .cboDefaultStyle)
                .cboSpiralArc = substituteDefault(.cboSpiralArc, .cboDefaultStyle)
                .cboTangentTangent = substituteDefault(.cboTangentTangent, .cboDefaultStyle)
                .cboSpiralSpiral = substituteDefault(.cboSpiralSpiral, .cboDefaultStyle)

                makeLayerList(.cboStartStyle, layOut)
                makeLayerList(.cboEndStyle, layOut)
                makeLayerList(.cboMajorChainageStyle, layOut)
                makeLayerList(.cboMinorChainageStyle, layOut)
                makeLayerList(.cboGeometryPoints, layOut)
                makeLayerList(.cboArcTangent, layOut)
                makeLayerList(.cboArcArc, layOut)
                makeLayerList(.cboTangentArc, layOut)
                makeLayerList(.cboTangentToSpiral, layOut)
                makeLayerList(.cboSpiralToTangent, layOut)
                makeLayerList(.cboArcSpiral, layOut)
                makeLayerList(.cboSpiralArc, layOut)
                makeLayerList(.cboTangentTangent, layOut)
                makeLayerList(.cboSpiralSpiral, layOut)

            End With
        Next


        ' Chainage spacing comes only from the base group. An omitted major or minor style sets
        ' that spacing to -1 before returnTextList is called.
        labelGroup = InterLabels(0)
        If (labelGroup.cboMinorChainageStyle = "(Omit)") Then
            chainageMinor = -1
        Else
            chainageMinor = labelGroup.txtDMinorSpacing
        End If
        If (labelGroup.cboMajorChainageStyle = "(Omit)") Then
            chainageMajor = -1
        Else
            chainageMajor = labelGroup.txtDMajorSpacing
        End If

        returnTextList(chainageMajor, chainageMinor, geomlist, annotateChainageRange, _
         InterLabels, alignAnnotate_cc.cboDefaultStyle)

        ' Each point is located at its chainage with offset 0. squareBear is its tangent bearing
        ' plus RTAngle.
        For Each aPt In geomlist
            With aPt
                pointSegLocation(.chainage, 0, x, y, bb, radiusPt, segmentNo, handPt)
                .radius = radiusPt
                .hand = handPt
                .x = x
                .y = y
                .straightBear = bb
                .squareBear = bb + RTAngle
            End With
        Next

        ' From here geomlist must not be empty, because Item(0) and the last item are read
        ' directly.
        kGroup = annotateChainageRange.returnGroupName(geomlist.Item(0).chainage)
        labelGroup = getAnnoGroup(kGroup, InterLabels)
        ' The first and last points are styled first. The loop below then restyles every point by
        ' its source, so for these two points the loop's choice is what stays.
        addGeometryStyle(labelGroup.cboStartStyle, geomlist.Item(0))

        kGroup = annotateChainageRange.returnGroupName(geomlist.Item(geomlist.Count - 1).chainage)
        labelGroup = getAnnoGroup(kGroup, InterLabels)
        addGeometryStyle(labelGroup.cboStartStyle, geomlist.Item(geomlist.Count - 1))
        For j = 0 To geomlist.Count - 1
            ' The label group is chosen per point from the chainage range that contains it, so
            ' different ranges can label the same kind of point differently.
            kGroup = annotateChainageRange.returnGroupName(geomlist.Item(j).chainage)
            labelGroup = getAnnoGroup(kGroup, InterLabels)
            With labelGroup
                Select Case geomlist.Item(j).source()
                    Case alignmentLabellingPts.major
                        addGeometryStyle(.cboMajorChainageStyle, geomlist.Item(j))
                    Case alignmentLabellingPts.minor
                        addGeometryStyle(.cboMinorChainageStyle, geomlist.Item(j))
                    Case alignmentLabellingPts.geometry
                        ' geometryPointAndLabel runs before geometrypoint is read, and the
                        ' geometrypoint value then picks which transition style applies.
                        geomlist.Item(j).geometryPointAndLabel()
                        Select Case geomlist.Item(j).geometrypoint
                            Case alignmentLabellingPts.startChainage
                                addGeometryStyle(.cboStartStyle, geomlist.Item(j))
                            Case alignmentLabellingPts.endChainage
                                addGeometryStyle(.cboEndStyle, geomlist.Item(j))
                            Case alignmentLabellingPts.arcTangent
                                addGeometryStyle(.cboArcTangent, geomlist.Item(j))
                            Case alignmentLabellingPts.arcArc
                                addGeometryStyle(.cboArcArc, geomlist.Item(j))
                            Case alignmentLabellingPts.tangentArc
                                addGeometryStyle(.cboTangentArc, geomlist.Item(j))
                            Case alignmentLabellingPts.tangentSpiral
                                addGeometryStyle(.cboTangentToSpiral, geomlist.Item(j))
                            Case alignmentLabellingPts.spiralTangent
                                addGeometryStyle(.cboSpiralToTangent, geomlist.Item(j))
                            Case alignmentLabellingPts.arcSpiral
                                addGeometryStyle(.cboArcSpiral, geomlist.Item(j))
                            Case alignmentLabellingPts.spiralArc
                                addGeometryStyle(.cboSpiralArc, geomlist.Item(j))
                            Case alignmentLabellingPts.tangentTangent
                                addGeometryStyle(.cboTangentTangent, geomlist.Item(j))
                            Case alignmentLabellingPts.spiralSpiral
                                addGeometryStyle(.cboSpiralSpiral, geomlist.Item(j))
                        End Select
                End Select
            End With
        Next

        ' For each gathered layer, its colour record is looked up and the layer is created with
        ' the Continuous linetype.
        For Each pp In layOut
            myLayer = pp.Key
            zdat.localRoadLayers.findlayer(myLayer, myF, myS)
            zdat.myLayers.createLayer(myLayer, myF, "Continuous", 0, True)
        Next
    End Sub

    ''' <summary>
    ''' "(Omit)" clears the point's style to Nothing; any other name is resolved through the job's
    ''' chainage styles.
    ''' </summary>
    Public Sub addGeometryStyle(styleName As String, geomPt As clsAlignmentGeometryPt)
        If styleName = "(Omit)" Then
            geomPt.dStyle = Nothing
        Else
            geomPt.dStyle = alignAnnotateStuffJob.returnChainageStyle(styleName)
        End If
    End Sub
    ''' <summary>
    ''' Whitespace-only values count as blank. Example: "  " returns aDefault, while "Std" returns
    ''' "Std".
    ''' </summary>
    Private Function substituteDefault(value As String, aDefault As String) As String
        If Trim(value) = "" Then
            Return aDefault
        Else
            Return value
        End If

    End Function

    ''' <summary>
    ''' Adds the layers used by the named style to layerList. "(Omit)" and names that resolve to no
    ''' style add nothing.
    ''' </summary>
    Private Sub makeLayerList(value As String, layerList As Dictionary(Of String, String))

        Dim cS As clsAlignElementStyle__aa
        If value = "(Omit)" Then
        Else
            cS = alignAnnotateStuffJob.returnChainageStyle(value)
            If cS Is Nothing Then
            Else
                cS.layerList(layerList)
            End If
        End If
    End Sub

#End Region


End Class

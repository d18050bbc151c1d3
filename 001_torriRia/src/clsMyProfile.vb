Option Compare Text

''' <summary>
''' Holds a ground profile as station and elevation points found by cutting an alignment against
''' terrain. computeProfile only appends to PVIs; only New and delete start a fresh list.
''' </summary>
Public Class clsMyProfile
    ''' <summary>
    ''' List that all three computeProfile overloads append to through AddCHainages. Each entry
    ''' holds a station and an elevation, in the order the segments and their cuts are processed.
    ''' Points from several computeProfile calls pile up in this one list unless delete runs between
    ''' them. Stations can repeat where one cut ends and the next begins.
    ''' </summary>
    Public PVIs As List(Of clsMYPVI)
    ''' <summary>
    ''' Assigns a new empty list instead of clearing the old one. Any caller still holding the
    ''' previous PVIs reference keeps the earlier points, while later profiles go into the new list.
    ''' </summary>
    Public Sub delete()
        PVIs = New List(Of clsMYPVI)
    End Sub
    ''' <summary>
    ''' Creating the list here means PVIs is never Nothing when a computeProfile overload first
    ''' passes it to AddCHainages.
    ''' </summary>
    Public Sub New()
        PVIs = New List(Of clsMYPVI)
    End Sub
    ''' <summary>
    ''' The body is empty, so a call leaves PVIs and every other state unchanged.
    ''' </summary>
    Public Sub extensionProfile()

    End Sub

    ''' <summary>
    ''' Samples alignment alignNo against surface surfaceNum or, when useMega is set, against the
    ''' surfaces named in megalist merged together. A surfaceNum of 0 without useMega shows a
    ''' message and adds nothing.
    ''' </summary>
    Public Sub computeProfile(ByVal alignNo As Integer, ByVal surfaceNum As Integer, ByVal useMega As Boolean, ByVal megalist As List(Of String))
        Dim i As Integer
        Dim j As Long
        Dim alignmentName As String
        Dim horizInterval As Double
        Dim scratchInterval As Double
        Dim numIncrements As Long
        Dim currentChainage As Double
        Dim newChainage As Double
        Dim triangleIndex As Integer
        ' The arrays have three slots (indices 0 to 2), but this method sets only index 0 (x) and
        ' index 1 (y) before handing them to getSection.
        Dim startPoint(2) As Double
        Dim endPoint(2) As Double
        Dim tempX As Double
        Dim tempY As Double
        Dim tempChain As Double
        Dim surfaceName As String
        Dim startChainage As Double
        Dim endChainage As Double
        Dim unusedDistance As Double

        ' Built from the alignment name, then read one element at a time by 1-based index in the
        ' segment loop.
        Dim myalignmentSegments As New clsAlignmentSegments
        Dim numSegments As Integer
        ' Filled by returnElement on each pass. It supplies curveType, radius, startChain,
        ' endChain and the stored start and end coordinates that the cases below read.
        Dim segment As modStructures.myAlignmentSegmentTYPE
        Dim surfacedata As clsSectionPoint1
        Dim arcLength As Double
        ' In the single-surface path the surface number does two jobs: the zero test below and the
        ' index later handed to findStartingTriangle and getSection.
        triangleIndex = surfaceNum

        ' Created only when useMega is set. Every later use sits behind an If useMega, so in the
        ' single-surface path it stays Nothing and is never touched.
        Dim megasurface As clsSuperSurfaceMerge1

        ' With useMega set, surfaceNum is never tested, so a 0 here is accepted and the merged
        ' surfaces named in megalist do all the cutting.
        If useMega Then
            megasurface = New clsSuperSurfaceMerge1
        Else
            If triangleIndex = 0 Then
                ' The message and early exit come before any alignment lookup or surface setup, so
                ' a rejected surface leaves both untouched.
                MsgBox("Unable to open surface " & surfaceNum.ToString, vbOKOnly, "Civil Site Design")
                Exit Sub
            End If
        End If
        ' Turns off any active error handler, so errors below reach the caller.
        On Error GoTo 0


        ' The alignment index is turned into a name because makeAlignmentSegmentList takes the
        ' name, not the index.
        alignmentName = myalign.name(alignNo)

        myalignmentSegments.makeAlignmentSegmentList(alignmentName)
        ' With no segments the loop below never runs, but the surface setup and start-triangle
        ' search still happen.
        numSegments = myalignmentSegments.NumberOfElements


        ' The point at chainage 0, offset 0 seeds the search for the starting triangle.
        Call myalign.pointLocation(alignNo, myalign.item(alignNo), 0, tempX, tempY, unusedDistance)

        If useMega Then
            ' Sets up the merged surfaces from their names. This must come before
            ' findStartingTriangle and the segment loop, which both work through zdat.mysurface.
            zdat.mysurface.setupsurface(megalist)
        Else
            zdat.mysurface.setupsurface(surfaceNum)
        End If

        ' Uses tempX and tempY from the chainage-0 lookup above, so it has to follow that call.
        ' triangleIndex then goes to every getSection call in the single-surface path.
        zdat.mysurface.findStartingTriangle(triangleIndex, tempX, tempY)
        ' Segments are 1-based. On a one-segment alignment i is both 1 and numSegments, so that
        ' segment gets both the start and the end nudge.
        For i = 1 To numSegments
            ' When returnElement reports no element, that index is skipped and adds no points.
            If myalignmentSegments.returnElement(i, segment) Then
                surfaceName = segment.curveType
                ' Under Option Compare Text this match ignores case. A type other than C, T or S
                ' adds no points.
                Select Case surfaceName
                    ' Curves are cut as a chain of short chords, so each cut follows the arc
                    ' closely enough for the profile.
                    Case "C"
                        'CURVE.....
                        tempX = Math.Abs(segment.radius)
                        ' Step length whose arc strays at most 0.01 from its chord. For radius 100
                        ' that is about 2.83. A zero radius gives 0, so a floor of 0.1 applies.
                        Call ArcChordDist(tempX, 0.01, arcLength)
                        If arcLength < 0.1 Then arcLength = 0.1

                        ' Converting to Long rounds to nearest, halves to even. The step is then
                        ' recomputed so whole steps fill the curve exactly. A curve 10 long with a
                        ' 2.83 step gives 4 steps of 2.5.
                        numIncrements = (segment.endChain - segment.startChain) / arcLength
                        ' Keeps at least one cut on very short curves. A curve 1 long with a 2.83
                        ' step gives 0.35, which rounds to 0, is raised to 1, and the refit step
                        ' becomes 1.
                        If numIncrements < 1 Then numIncrements = 1
                        arcLength = (segment.endChain - segment.startChain) / numIncrements

                        ' Unlike the end of each step, the curve's first cut starts at the stored
                        ' segment coordinates, not at a point computed from chainage.
                        startPoint(0) = segment.startx
                        startPoint(1) = segment.startY

                        ' On the first segment the start is taken 0.0001 inside the alignment
                        ' instead of at the stored segment start.
                        If i = 1 Then
                            Call myalign.pointLocation(alignNo, segment.startChain + 0.0001, 0, startPoint(0), startPoint(1), unusedDistance)


                        End If
                        If i = numSegments Then
                            Call myalign.pointLocation(alignNo, segment.endChain - 0.0001, 0, endPoint(0), endPoint(1), unusedDistance)
                        End If
                        ' Holds the station of the current startPoint, so a cut that begins where
                        ' it was asked to needs no projection onto the alignment.
                        currentChainage = segment.startChain

                        For j = 1 To numIncrements
                            ' Each station is computed as start plus j steps rather than by adding
                            ' to the previous one, so rounding error does not build up. With a 2.5
                            ' step, j = 3 gives startChain + 7.5.
                            newChainage = segment.startChain + j * arcLength
                            ' Keeps floating error from pushing the last sample past the segment
                            ' end.
                            If newChainage > segment.endChain Then
                                newChainage = segment.endChain
                            End If
                            ' Offset 0 puts the step's end on the alignment centreline. The
                            ' distance output is not used.
                            Call myalign.pointLocation(alignNo, newChainage, 0, tempX, tempY, unusedDistance)
                            endPoint(0) = tempX
                            endPoint(1) = tempY
                            If useMega Then
                                ' The merged path takes only coordinates, with no triangle index,
                                ' and megalist is passed again on every step.
                                surfacedata = megasurface.computeProfile(megalist, startPoint(0), startPoint(1), endPoint(0), endPoint(1))
                            Else
                                ' The single-surface cut starts its search from triangleIndex. The
                                ' step's end chainage, as text, is the last argument.
                                surfacedata = zdat.mysurface.getSection(triangleIndex, startPoint, endPoint, startPoint(0), startPoint(1), newChainage.ToString)
                            End If
                            ' An empty cut adds nothing, which leaves a gap in the profile for
                            ' that step.
                            If surfacedata.count > 0 Then
                                ' If the cut begins where it was asked to, the known chainage is
                                ' used. Otherwise the cut's own start is projected onto the
                                ' alignment to find its chainage. The end is treated the same way.
                                If surfacedata.startPointMatches(startPoint(0), startPoint(1)) Then
                                    startChainage = currentChainage
                                Else
                                    ' Projects the cut's actual start onto the alignment. The
                                    ' station goes into startChainage, and both other outputs are
                                    ' discarded through unusedDistance.
                                    Call myalign.stationOffset(alignNo, surfacedata.startx, surfacedata.starty, startChainage, unusedDistance, unusedDistance)
                                End If
                                If surfacedata.endPointMatches(endPoint(0), endPoint(1)) Then
                                    endChainage = newChainage
                                Else
                                    Call myalign.stationOffset(alignNo, surfacedata.endx, surfacedata.endy, endChainage, unusedDistance, unusedDistance)
                                End If
                                ' Converts this cut's points into stations between startChainage
                                ' and endChainage and appends them to PVIs.
                                AddCHainages(alignNo, PVIs, surfacedata, startChainage, endChainage)
                            End If
                            ' Each step starts where the last one ended, so a shared point is
                            ' added twice, as the end of one cut and the start of the next, and
                            ' PVIs hold repeated stations.
                            currentChainage = newChainage
                            ' The end coordinates become the next step's start, so consecutive
                            ' cuts share a point and leave no gap in plan.
                            startPoint(0) = endPoint(0)
                            startPoint(1) = endPoint(1)
                        Next
                    ' A straight needs no subdividing: chord and alignment coincide, so planar
                    ' distance along the cut equals station distance.
                    Case "T"
                        'line......
                        startPoint(0) = segment.startx
                        startPoint(1) = segment.startY
                        ' Unless this is the last segment, the cut ends at the stored segment end
                        ' coordinates.
                        endPoint(0) = segment.endX
                        endPoint(1) = segment.endY

                        ' On a straight the nudged start and end replace the stored coordinates,
                        ' so the first and last segments are cut 0.0001 short at the alignment
                        ' ends.
                        If i = 1 Then
                            Call myalign.pointLocation(alignNo, segment.startChain + 0.0001, 0, startPoint(0), startPoint(1), unusedDistance)


                        End If
                        If i = numSegments Then
                            Call myalign.pointLocation(alignNo, segment.endChain - 0.0001, 0, endPoint(0), endPoint(1), unusedDistance)
                        End If
                        If useMega Then
                            surfacedata = megasurface.computeProfile(megalist, startPoint(0), startPoint(1), endPoint(0), endPoint(1))
                        Else
                            ' A straight is cut in one piece, and the surface section supplies
                            ' every break along it.
                            surfacedata = zdat.mysurface.getSection(triangleIndex, startPoint, endPoint, startPoint(0), startPoint(1), segment.startChain.ToString)
                        End If
                        If surfacedata.count > 0 Then
                            If surfacedata.startPointMatches(startPoint(0), startPoint(1)) Then
                                ' When the cut starts where it was asked to, the segment's own
                                ' start station is used directly.
                                startChainage = segment.startChain
                            Else
                                Call myalign.stationOffset(alignNo, surfacedata.startx, surfacedata.starty, startChainage, unusedDistance, unusedDistance)
                            End If
                            If surfacedata.endPointMatches(endPoint(0), endPoint(1)) Then
                                endChainage = segment.endChain
                            Else
                                Call myalign.stationOffset(alignNo, surfacedata.endx, surfacedata.endy, endChainage, unusedDistance, unusedDistance)
                            End If
                            AddCHainages(alignNo, PVIs, surfacedata, startChainage, endChainage)
                        End If
                    ' Spirals have no single radius, so they are cut in steps of about 2
                    ' regardless of curvature.
                    Case "S"
                        'spiral....
                        numIncrements = (segment.endChain - segment.startChain) / 2#
                        If numIncrements < 1 Then numIncrements = 1
                        arcLength = (segment.endChain - segment.startChain) / numIncrements
                        ' Raises a refit step under 2 back to 2. For 15 long, 8 steps give 1.875,
                        ' raised to 2, so stations run 2, 4, … 14, then 16, which the clamp below
                        ' cuts to 15. The last cut is then only 1 long.
                        If arcLength < 2.0# Then arcLength = 2.0#
                        startPoint(0) = segment.startx
                        startPoint(1) = segment.startY

                        If i = 1 Then
                            Call myalign.pointLocation(alignNo, segment.startChain + 0.0001, 0, startPoint(0), startPoint(1), unusedDistance)


                        End If
                        If i = numSegments Then
                            Call myalign.pointLocation(alignNo, segment.endChain - 0.0001, 0, endPoint(0), endPoint(1), unusedDistance)
                        End If
                        ' As on curves, tracks the station of the current start point so matching
                        ' cuts skip the projection.
                        currentChainage = segment.startChain

                        For j = 1 To numIncrements
                            newChainage = segment.startChain + j * arcLength
                            ' This clamp matters most for spirals, where the raised 2.0 step can
                            ' carry the last j past endChain, as in the 15-long example.
                            If newChainage > segment.endChain Then
                                newChainage = segment.endChain
                            End If
                            Call myalign.pointLocation(alignNo, newChainage, 0, tempX, tempY, unusedDistance)
                            endPoint(0) = tempX
                            endPoint(1) = tempY
                            If useMega Then
                                surfacedata = megasurface.computeProfile(megalist, startPoint(0), startPoint(1), endPoint(0), endPoint(1))
                            Else
                                ' As on curves, the last argument is the text form of this step's
                                ' end chainage.
                                surfacedata = zdat.mysurface.getSection(triangleIndex, startPoint, endPoint, startPoint(0), startPoint(1), newChainage.ToString)
                            End If
                            If surfacedata.count > 0 Then
                                If surfacedata.startPointMatches(startPoint(0), startPoint(1)) Then
                                    startChainage = currentChainage
                                Else
                                    Call myalign.stationOffset(alignNo, surfacedata.startx, surfacedata.starty, startChainage, unusedDistance, unusedDistance)
                                End If
                                If surfacedata.endPointMatches(endPoint(0), endPoint(1)) Then
                                    endChainage = newChainage
                                Else
                                    Call myalign.stationOffset(alignNo, surfacedata.endx, surfacedata.endy, endChainage, unusedDistance, unusedDistance)
                                End If
                                ' Spiral cuts are appended in step order, so PVIs stay in rising
                                ' station order within the segment, apart from the repeated shared
                                ' points.
                                AddCHainages(alignNo, PVIs, surfacedata, startChainage, endChainage)
                            End If
                            currentChainage = newChainage
                            ' Same hand-over as on curves: the end of this cut is where the next
                            ' one begins.
                            startPoint(0) = endPoint(0)
                            startPoint(1) = endPoint(1)
                        Next

                End Select
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Same sampling as the first overload, but against the given surface object, with stations
    ''' taken from the passed alignment.
    ''' </summary>
    Public Sub computeProfile(ByVal alignment As clsMyAlignment, surface As clsDelaunay, ByVal isDriveway As Boolean)
        Dim i As Integer
        Dim j As Long
        Dim alignmentName As String
        Dim horizInterval As Double
        Dim scratchInterval As Double
        Dim numIncrements As Long
        Dim currentChainage As Double
        Dim newChainage As Double
        Dim triangleIndex As Integer
        Dim startPoint(2) As Double
        Dim endPoint(2) As Double
        Dim tempX As Double
        Dim tempY As Double
        Dim tempChain As Double
        Dim surfaceName As String
        Dim startChainage As Double
        Dim endChainage As Double
        Dim unusedDistance As Double

        ' A fresh alignment manager is used only for pointLocation and stationOffset on the passed
        ' alignment object. The global myalign index is not involved in this overload.
        Dim alignmentmanager As New clsMYAlignments
        Dim myalignmentSegments As New clsAlignmentSegments
        Dim numSegments As Integer
        Dim segment As modStructures.myAlignmentSegmentTYPE
        Dim surfacedata As clsSectionPoint1
        Dim arcLength As Double

        ' The segment list comes straight from the alignment object instead of a name lookup.
        myalignmentSegments.makeAlignmentSegmentList(alignment)
        numSegments = myalignmentSegments.NumberOfElements

        ' Seeds from alignment.startingStation rather than chainage 0, so alignments that do not
        ' start at 0 still find a valid start triangle.
        Call alignmentmanager.pointLocation(alignment, alignment.startingStation, 0, tempX, tempY, unusedDistance)
        ' Seeds the triangle search at the alignment's starting station.
        surface.findStartingTriangle(tempX, tempY)

        For i = 1 To numSegments
            If myalignmentSegments.returnElement(i, segment) Then
                surfaceName = segment.curveType
                Select Case surfaceName
                    Case "C"
                        'CURVE.....
                        tempX = Math.Abs(segment.radius)
                        ' Same chord-tolerance step as the first overload: the step shrinks as the
                        ' radius shrinks, and the floor below stops a zero radius from giving a
                        ' zero step.
                        Call ArcChordDist(tempX, 0.01, arcLength)
                        If arcLength < 0.1 Then arcLength = 0.1

                        numIncrements = (segment.endChain - segment.startChain) / arcLength
                        If numIncrements < 1 Then numIncrements = 1
                        ' Refit so whole steps span the curve exactly. A curve 7 long with a 2.83
                        ' step gives 2.47, which rounds to 2 steps of 3.5.
                        arcLength = (segment.endChain - segment.startChain) / numIncrements

                        startPoint(0) = segment.startx
                        startPoint(1) = segment.startY

                        If i = 1 Then
                            ' On the first segment the start is re-read 0.0001 inside the
                            ' alignment, replacing the stored segment start.
                            Call alignmentmanager.pointLocation(alignment, segment.startChain + 0.0001, 0, startPoint(0), startPoint(1), unusedDistance)


                        End If
                        If i = numSegments Then
                            Call alignmentmanager.pointLocation(alignment, segment.endChain - 0.0001, 0, endPoint(0), endPoint(1), unusedDistance)
                        End If
                        currentChainage = segment.startChain

                        ' One cut per step, each from the previous step's end to the next computed
                        ' station.
                        For j = 1 To numIncrements
                            newChainage = segment.startChain + j * arcLength
                            If newChainage > segment.endChain Then
                                newChainage = segment.endChain
                            End If
                            Call alignmentmanager.pointLocation(alignment, newChainage, 0, tempX, tempY, unusedDistance)
                            endPoint(0) = tempX
                            endPoint(1) = tempY
                            ' The cut runs against the passed surface object, through
                            ' zdat.mysurface's getSectionWithSUrface. No triangle index or surface
                            ' number is used in this overload.
                            surfacedata = zdat.mysurface.getSectionWithSUrface(surface, startPoint, endPoint, startPoint(0), startPoint(1), newChainage.ToString)
                            If surfacedata.count > 0 Then
                                If surfacedata.startPointMatches(startPoint(0), startPoint(1)) Then
                                    startChainage = currentChainage
                                Else
                                    ' When the surface returns a cut that starts elsewhere, its
                                    ' start is projected onto the passed alignment to get the
                                    ' station.
                                    Call alignmentmanager.stationOffset(alignment, surfacedata.startx, surfacedata.starty, startChainage, unusedDistance, unusedDistance)
                                End If
                                If surfacedata.endPointMatches(endPoint(0), endPoint(1)) Then
                                    endChainage = newChainage
                                Else
                                    Call alignmentmanager.stationOffset(alignment, surfacedata.endx, surfacedata.endy, endChainage, unusedDistance, unusedDistance)
                                End If
                                ' Same append as the first overload, into this object's PVIs.
                                AddCHainages(0, PVIs, surfacedata, startChainage, endChainage)
                            End If
                            ' Moving the start chainage and point forward together keeps
                            ' currentChainage in step with startPoint for the match test on the
                            ' next cut.
                            currentChainage = newChainage
                            startPoint(0) = endPoint(0)
                            startPoint(1) = endPoint(1)
                        Next
                    Case "T"
                        'line......
                        startPoint(0) = segment.startx
                        startPoint(1) = segment.startY
                        endPoint(0) = segment.endX
                        endPoint(1) = segment.endY

                        If i = 1 Then
                            Call alignmentmanager.pointLocation(alignment, segment.startChain + 0.0001, 0, startPoint(0), startPoint(1), unusedDistance)


                        End If
                        If i = numSegments Then
                            Call alignmentmanager.pointLocation(alignment, segment.endChain - 0.0001, 0, endPoint(0), endPoint(1), unusedDistance)
                        End If
                        ' The straight is cut in one piece against the passed surface, labelled
                        ' with the segment's start chainage as text.
                        surfacedata = zdat.mysurface.getSectionWithSUrface(surface, startPoint, endPoint, startPoint(0), startPoint(1), segment.startChain.ToString)
                        If surfacedata.count > 0 Then
                            If surfacedata.startPointMatches(startPoint(0), startPoint(1)) Then
                                startChainage = segment.startChain
                            Else
                                Call alignmentmanager.stationOffset(alignment, surfacedata.startx, surfacedata.starty, startChainage, unusedDistance, unusedDistance)
                            End If
                            If surfacedata.endPointMatches(endPoint(0), endPoint(1)) Then
                                ' The segment end station is used only when the cut reached the
                                ' requested end point. Otherwise the cut's end is projected onto
                                ' the alignment.
                                endChainage = segment.endChain
                            Else
                                Call alignmentmanager.stationOffset(alignment, surfacedata.endx, surfacedata.endy, endChainage, unusedDistance, unusedDistance)
                            End If
                            AddCHainages(0, PVIs, surfacedata, startChainage, endChainage)
                        End If
                    Case "S"
                        'spiral....
                        numIncrements = (segment.endChain - segment.startChain) / 2#
                        If numIncrements < 1 Then numIncrements = 1
                        arcLength = (segment.endChain - segment.startChain) / numIncrements
                        If arcLength < 2.0# Then arcLength = 2.0#
                        startPoint(0) = segment.startx
                        startPoint(1) = segment.startY

                        If i = 1 Then
                            Call alignmentmanager.pointLocation(alignment, segment.startChain + 0.0001, 0, startPoint(0), startPoint(1), unusedDistance)


                        End If
                        If i = numSegments Then
                            Call alignmentmanager.pointLocation(alignment, segment.endChain - 0.0001, 0, endPoint(0), endPoint(1), unusedDistance)
                        End If
                        currentChainage = segment.startChain

                        For j = 1 To numIncrements
                            ' Stations come from j times the step, and the clamp keeps the last
                            ' one at endChain.
                            newChainage = segment.startChain + j * arcLength
                            If newChainage > segment.endChain Then
                                newChainage = segment.endChain
                            End If
                            Call alignmentmanager.pointLocation(alignment, newChainage, 0, tempX, tempY, unusedDistance)
                            endPoint(0) = tempX
                            endPoint(1) = tempY
                            ' Each spiral step is cut against the passed surface object, like the
                            ' curve and straight cases.
                            surfacedata = zdat.mysurface.getSectionWithSUrface(surface, startPoint, endPoint, startPoint(0), startPoint(1), newChainage.ToString)
                            If surfacedata.count > 0 Then
                                If surfacedata.startPointMatches(startPoint(0), startPoint(1)) Then
                                    startChainage = currentChainage
                                Else
                                    Call alignmentmanager.stationOffset(alignment, surfacedata.startx, surfacedata.starty, startChainage, unusedDistance, unusedDistance)
                                End If
                                If surfacedata.endPointMatches(endPoint(0), endPoint(1)) Then
                                    endChainage = newChainage
                                Else
                                    Call alignmentmanager.stationOffset(alignment, surfacedata.endx, surfacedata.endy, endChainage, unusedDistance, unusedDistance)
                                End If
                                ' Appends the spiral cut's stations and elevations to PVIs.
                                AddCHainages(0, PVIs, surfacedata, startChainage, endChainage)
                            End If
                            currentChainage = newChainage
                            startPoint(0) = endPoint(0)
                            startPoint(1) = endPoint(1)
                        Next

                End Select
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Same sampling, with the surface source chosen from surfaceList. One name uses that surface.
    ''' Any other count, including zero, merges the listed surfaces.
    ''' </summary>
    Public Sub computeProfile(ByVal alignment As clsMyAlignment, ByVal surfaceList As List(Of String))
        Dim i As Integer
        Dim j As Long
        Dim alignmentName As String
        Dim horizInterval As Double
        Dim scratchInterval As Double
        Dim numIncrements As Long
        Dim currentChainage As Double
        Dim newChainage As Double
        Dim triangleIndex As Integer
        Dim startPoint(2) As Double
        Dim endPoint(2) As Double
        Dim tempX As Double
        Dim tempY As Double
        Dim tempChain As Double
        Dim surfaceName As String
        Dim startChainage As Double
        Dim endChainage As Double
        Dim unusedDistance As Double

        ' Used for every point and station lookup on the passed alignment in this overload.
        Dim alignmentmanager As New clsMYAlignments
        Dim myalignmentSegments As New clsAlignmentSegments
        Dim numSegments As Integer
        Dim segment As modStructures.myAlignmentSegmentTYPE
        Dim surfacedata As clsSectionPoint1
        Dim arcLength As Double

        ' The segments come from the alignment object, as in the surface-object overload.
        myalignmentSegments.makeAlignmentSegmentList(alignment)
        numSegments = myalignmentSegments.NumberOfElements

        ' This start point is used only by findStartingTriangle in the single-surface branch. The
        ' merged path jumps past that call and never reads it.
        Call alignmentmanager.pointLocation(alignment, alignment.startingStation, 0, tempX, tempY, unusedDistance)

        Dim surfaceName2 As String
        Dim useMega As Boolean
        Dim megaList As List(Of String)
        Dim megasurface As clsSuperSurfaceMerge1
        Dim surfaceNumber As Integer

        ' Exactly one name means a single surface, looked up by name below. Two or more names, or
        ' an empty list, go straight to the merged path.
        If surfaceList.Count = 1 Then
            surfaceName2 = surfaceList(0)
        Else
            megaList = New List(Of String)
            ' Copies the names into a new list, so the merged cuts read megaList rather than the
            ' caller's surfaceList.
            megaList.AddRange(surfaceList.ToArray())
            useMega = True
            megasurface = New clsSuperSurfaceMerge1
            ' The merged path skips the single-surface lookup and setup.
            GoTo SETUPSURFACE
        End If

        ' A result of 0 or less is treated as not found and triggers the prompt below.
        surfaceNumber = zdat.mysurface.findSurface(surfaceName2)
        ' When the named surface is not found, the user is asked for reference surfaces. If none
        ' are given, the method returns without adding points.
        If surfaceNumber <= 0 Then
            'ask for references
            megaList = New List(Of String)
            ' Fills megaList with the names the user supplies under the given prompt. Its count
            ' decides whether the merged path runs or the method gives up.
            roadBridge.getmagalist("Reference Surface Name", megaList)
            If megaList.Count > 0 Then
                ' Setting useMega makes every case below cut the merged reference surfaces instead
                ' of the missing named surface.
                useMega = True
                megasurface = New clsSuperSurfaceMerge1
            Else
                surfaceNumber = 0
                Exit Sub
            End If

        Else
            ' Only the single-surface path sets up the surface and seeds the triangle search here.
            zdat.mysurface.setupsurface(surfaceNumber)
            zdat.mysurface.findStartingTriangle(surfaceNumber, tempX, tempY)
        End If
' Both paths meet here. A list of other than one name arrives with useMega set and megasurface
' created, but with no start-triangle search.
SETUPSURFACE:

        For i = 1 To numSegments
            If myalignmentSegments.returnElement(i, segment) Then
                surfaceName = segment.curveType
                Select Case surfaceName
                    Case "C"
                        'CURVE.....
                        tempX = Math.Abs(segment.radius)
                        Call ArcChordDist(tempX, 0.01, arcLength)
                        ' A floor of 0.1 so a very small or zero radius still gives a usable step,
                        ' as in the other overloads.
                        If arcLength < 0.1 Then arcLength = 0.1

                        ' Same rounding and step refit as the curve case in the first overload.
                        numIncrements = (segment.endChain - segment.startChain) / arcLength
                        If numIncrements < 1 Then numIncrements = 1
                        arcLength = (segment.endChain - segment.startChain) / numIncrements

                        startPoint(0) = segment.startx
                        startPoint(1) = segment.startY

                        If i = 1 Then
                            ' The first segment's start is moved 0.0001 inside the alignment,
                            ' overwriting the stored start coordinates.
                            Call alignmentmanager.pointLocation(alignment, segment.startChain + 0.0001, 0, startPoint(0), startPoint(1), unusedDistance)


                        End If
                        If i = numSegments Then
                            Call alignmentmanager.pointLocation(alignment, segment.endChain - 0.0001, 0, endPoint(0), endPoint(1), unusedDistance)
                        End If
                        currentChainage = segment.startChain

                        For j = 1 To numIncrements
                            newChainage = segment.startChain + j * arcLength
                            If newChainage > segment.endChain Then
                                newChainage = segment.endChain
                            End If
                            ' The step end is taken on the centreline at the new station on the
                            ' passed alignment.
                            Call alignmentmanager.pointLocation(alignment, newChainage, 0, tempX, tempY, unusedDistance)
                            endPoint(0) = tempX
                            endPoint(1) = tempY
                            If useMega Then
                                surfacedata = megasurface.computeProfile(megaList, startPoint(0), startPoint(1), endPoint(0), endPoint(1))
                            Else
                                ' The surface number from findSurface serves as the getSection
                                ' index, in the same position the first overload fills with
                                ' triangleIndex.
                                surfacedata = zdat.mysurface.getSection(surfaceNumber, startPoint, endPoint, startPoint(0), startPoint(1), newChainage.ToString)
                            End If

                            If surfacedata.count > 0 Then
                                If surfacedata.startPointMatches(startPoint(0), startPoint(1)) Then
                                    startChainage = currentChainage
                                Else
                                    Call alignmentmanager.stationOffset(alignment, surfacedata.startx, surfacedata.starty, startChainage, unusedDistance, unusedDistance)
                                End If
                                If surfacedata.endPointMatches(endPoint(0), endPoint(1)) Then
                                    endChainage = newChainage
                                Else
                                    Call alignmentmanager.stationOffset(alignment, surfacedata.endx, surfacedata.endy, endChainage, unusedDistance, unusedDistance)
                                End If
                                ' The cut's points are appended to PVIs between the stations
                                ' worked out above.
                                AddCHainages(0, PVIs, surfacedata, startChainage, endChainage)
                            End If
                            ' Advancing the start station and start point together keeps them
                            ' matched for the next cut.
                            currentChainage = newChainage
                            startPoint(0) = endPoint(0)
                            startPoint(1) = endPoint(1)
                        Next
                    Case "T"
                        'line......
                        startPoint(0) = segment.startx
                        startPoint(1) = segment.startY
                        endPoint(0) = segment.endX
                        ' The stored end coordinates stand unless this is the last segment, whose
                        ' end is nudged 0.0001 back.
                        endPoint(1) = segment.endY

                        If i = 1 Then
                            Call alignmentmanager.pointLocation(alignment, segment.startChain + 0.0001, 0, startPoint(0), startPoint(1), unusedDistance)


                        End If
                        If i = numSegments Then
                            Call alignmentmanager.pointLocation(alignment, segment.endChain - 0.0001, 0, endPoint(0), endPoint(1), unusedDistance)
                        End If
                        If useMega Then
                            surfacedata = megasurface.computeProfile(megaList, startPoint(0), startPoint(1), endPoint(0), endPoint(1))
                        Else
                            ' A single cut along the straight, labelled with the segment's start
                            ' chainage as text.
                            surfacedata = zdat.mysurface.getSection(surfaceNumber, startPoint, endPoint, startPoint(0), startPoint(1), segment.startChain.ToString)
                        End If


                        If surfacedata.count > 0 Then
                            If surfacedata.startPointMatches(startPoint(0), startPoint(1)) Then
                                startChainage = segment.startChain
                            Else
                                Call alignmentmanager.stationOffset(alignment, surfacedata.startx, surfacedata.starty, startChainage, unusedDistance, unusedDistance)
                            End If
                            If surfacedata.endPointMatches(endPoint(0), endPoint(1)) Then
                                endChainage = segment.endChain
                            Else
                                Call alignmentmanager.stationOffset(alignment, surfacedata.endx, surfacedata.endy, endChainage, unusedDistance, unusedDistance)
                            End If
                            ' Straights add all of the cut's breaks in one call, so the number of
                            ' PVIs follows the surface, not a fixed step.
                            AddCHainages(0, PVIs, surfacedata, startChainage, endChainage)
                        End If
                    Case "S"
                        'spiral....
                        numIncrements = (segment.endChain - segment.startChain) / 2#
                        If numIncrements < 1 Then numIncrements = 1
                        arcLength = (segment.endChain - segment.startChain) / numIncrements
                        If arcLength < 2.0# Then arcLength = 2.0#
                        startPoint(0) = segment.startx
                        startPoint(1) = segment.startY

                        If i = 1 Then
                            Call alignmentmanager.pointLocation(alignment, segment.startChain + 0.0001, 0, startPoint(0), startPoint(1), unusedDistance)


                        End If
                        If i = numSegments Then
                            Call alignmentmanager.pointLocation(alignment, segment.endChain - 0.0001, 0, endPoint(0), endPoint(1), unusedDistance)
                        End If
                        currentChainage = segment.startChain

                        For j = 1 To numIncrements
                            newChainage = segment.startChain + j * arcLength
                            If newChainage > segment.endChain Then
                                newChainage = segment.endChain
                            End If
                            Call alignmentmanager.pointLocation(alignment, newChainage, 0, tempX, tempY, unusedDistance)
                            endPoint(0) = tempX
                            endPoint(1) = tempY
                            If useMega Then
                                ' The merged cut receives the full name list on every step.
                                surfacedata = megasurface.computeProfile(megaList, startPoint(0), startPoint(1), endPoint(0), endPoint(1))
                            Else
                                surfacedata = zdat.mysurface.getSection(surfaceNumber, startPoint, endPoint, startPoint(0), startPoint(1), newChainage.ToString)
                            End If
                            If surfacedata.count > 0 Then
                                If surfacedata.startPointMatches(startPoint(0), startPoint(1)) Then
                                    startChainage = currentChainage
                                Else
                                    Call alignmentmanager.stationOffset(alignment, surfacedata.startx, surfacedata.starty, startChainage, unusedDistance, unusedDistance)
                                End If
                                If surfacedata.endPointMatches(endPoint(0), endPoint(1)) Then
                                    endChainage = newChainage
                                Else
                                    Call alignmentmanager.stationOffset(alignment, surfacedata.endx, surfacedata.endy, endChainage, unusedDistance, unusedDistance)
                                End If
                                ' Spiral stations are appended in step order, like the curve case.
                                AddCHainages(0, PVIs, surfacedata, startChainage, endChainage)
                            End If
                            currentChainage = newChainage
                            startPoint(0) = endPoint(0)
                            startPoint(1) = endPoint(1)
                        Next

                End Select
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Appends the cut's points to the list passed as surface, turning planar distances between cut
    ''' points into stations between startChainage and endChainage. Cut points are taken in order
    ''' from the start of the cut to its end.
    ''' </summary>
    Public Sub AddCHainages(ByVal align As Integer, ByVal surface As List(Of clsMYPVI), ByVal SurfData As clsSectionPoint1, ByVal startChainage As Double, ByVal endChainage As Double)
        ' Each call adds the cut's first point at startChainage, then one point per later cut
        ' point, until one lands on endChainage or the points run out.
        Dim surfaceLength As Double
        Dim surfaceChainOffset As Double
        Dim ChainageRatio As Double
        Dim i As Long
        Dim tempLen As Double
        ' A Nothing cut adds nothing, so callers can pass a failed section without checking it
        ' first.
        If SurfData Is Nothing Then Exit Sub
        Dim items As Integer = SurfData.cutPts.Count()
        ' A cut with no points adds nothing, even when the span between the stations is valid.
        If items < 1 Then Exit Sub
        ' A span under 0.0005 adds nothing, and so does a reversed span.
        surfaceChainOffset = endChainage - startChainage
        If surfaceChainOffset < 0.0005 Then GoTo CLEANUP
        Dim NumPts As Integer = SurfData.cutPts.Count()
        ' The chord is the cut's planar length from start to end. It is the divisor that scales
        ' distances along the cut into stations.
        surfaceLength = SurfData.chord
        ' A near-zero chord would blow up the ratio below, so such a cut adds nothing.
        If surfaceLength < 0.001 Then GoTo CLEANUP
        ' Scales chord distance to chainage so stations follow the alignment even on curves, where
        ' the arc is longer than the chord. A span of 2.5 over a chord of 2.0 gives 1.25, so a
        ' point 0.8 along the chord lands 1.0 past startChainage.
        ChainageRatio = surfaceChainOffset / surfaceLength

        ' The first cut point is placed exactly at startChainage whatever its planar position, so
        ' cut points are taken to begin at the cut's start.
        Dim pvi As New clsMYPVI
        pvi.station = startChainage
        pvi.elevation = SurfData.cutPts(0).z
        surface.Add(pvi)

        ' A running station offset from startChainage, local to this method and separate from the
        ' callers' currentChainage.
        Dim currentChainage As Double = 0
        Dim validEndChainage As Boolean = False
        ' Walks consecutive pairs, with the upper bound Count - 2 keeping i + 1 in range. With one
        ' cut point the loop does not run, and only the start point is added.
        For i = 0 To SurfData.cutPts.Count - 2
            ' Planar distance using x and y only, so a change in elevation does not stretch the
            ' stations.
            tempLen = myUtility.distance(SurfData.cutPts(i).x, SurfData.cutPts(i).y, SurfData.cutPts(i + 1).x, SurfData.cutPts(i + 1).y)
            ' For stations 10 to 12.5 over a 2.0 chord the ratio is 1.25. Points 0.8 and then 1.2
            ' further along the chord land at 11.0 and 12.5, and the second stops the loop.
            currentChainage += tempLen * ChainageRatio
            pvi = New clsMYPVI
            ' Each station is startChainage plus the scaled distance walked so far, so stations
            ' rise in step with the order of the cut points.
            pvi.station = startChainage + currentChainage
            pvi.elevation = SurfData.cutPts(i + 1).z
            surface.Add(pvi)
            ' Once a point lands within 0.0001 of the end station, the remaining cut points are
            ' dropped.
            If Math.Abs(pvi.station - endChainage) < 0.0001 Then
                validEndChainage = True
                GoTo CLEANUP
            End If

        Next
' All early exits jump here. Nothing follows, so they simply end the method with whatever points
' were already appended.
CLEANUP:

    End Sub

    ''' <summary>
    ''' Returns in length the arc of the given radius whose middle ordinate equals tol. acos(1 -
    ''' tol/radius) is half the central angle. For radius 100 and tol 0.01, the ratio is 0.9999, the
    ''' half angle is 0.014142 and the length is 2.83.
    ''' </summary>
    Public Sub ArcChordDist(ByVal radius As Double, ByVal tol As Double, ByRef length As Double)
        Dim ratio As Double
        Dim angle As Double

        ' tol is the allowed middle ordinate. With tol/radius at 0.0001 for radius 100, the ratio
        ' is 0.9999.
        ratio = 1# - tol / radius
        ' The ratio reaches 1 or more only when tol/radius is zero or negative. The angle is then
        ' 0, and so is the returned length for any finite radius.
        If ratio >= 1 Then
            angle = 0#
        ElseIf ratio <= -1 Then
            angle = 3.14159265358979
        Else
            ' Math.Acos gives NaN outside -1 to 1, so the two branches above keep it in range.
            angle = Math.Acos(ratio)
        End If
        ' Doubles the half angle to the full central angle in radians.
        angle = 2.0# * angle
        ' Arc length is the central angle in radians times the radius, returned through the ByRef
        ' length.
        length = angle * radius


    End Sub
End Class

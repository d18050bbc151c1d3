' Replaces the usual grips of a polyline with one grip per point returned by clsACW.polyToCoords,
' each grip carrying that point's radius, and redraws the polyline as a fitted alignment while
' grips are dragged. GetGripPoints records a fresh grip set for each entity in a shared dictionary
' keyed by ObjectId. MoveGripPointsAt shifts the recorded grips named in the drag by the offset
' from their original positions and passes the whole set to drawPolyLine, which rebuilds the
' vertices and bulges from the alignment's segments. The dictionary is cleared whenever a
' document's implied selection becomes empty, so a drag uses the custom behaviour only after
' GetGripPoints has run again for that entity. Option Compare Text makes the segment-code matches
' in drawPolyLine ignore case.
Option Compare Text

Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Bricscad.Windows

Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Colors

Imports torriRia.modStructFromRoads

Namespace comsPLine

    Public Class GripVectorOverrule
        Inherits GripOverrule

        ''' <summary>
        ''' Shared instance. Creating it runs the constructor, which hooks events for every open
        ''' document and for each document created later.
        ''' </summary>
        Public Shared theOverrule As New GripVectorOverrule

        Private Shared overrulingPoly As Boolean = False

        Public Sub New()
            Dim dm As DocumentCollection = Bricscad.ApplicationServices.Application.DocumentManager
            AddHandler dm.DocumentCreated, AddressOf Me.dm_DocumentCreated
            AddHandler dm.DocumentToBeDestroyed, AddressOf Me.dm_DocumentToBeDestroyed

            ' Documents that are already open when the overrule is constructed raise no
            ' DocumentCreated event, so they are hooked here.
            For Each doc As Document In dm
                AddHandler doc.ImpliedSelectionChanged, AddressOf Me.doc_ImpliedSelectionChanged
            Next
        End Sub

        Private Sub dm_DocumentCreated(ByVal sender As Object, ByVal e As DocumentCollectionEventArgs)
            AddHandler e.Document.ImpliedSelectionChanged, AddressOf Me.doc_ImpliedSelectionChanged
        End Sub

        ''' <summary>
        ''' Unhooks the document before it is destroyed, so this overrule keeps no handler on it.
        ''' </summary>
        Private Sub dm_DocumentToBeDestroyed(ByVal sender As Object, ByVal e As DocumentCollectionEventArgs)
            RemoveHandler e.Document.ImpliedSelectionChanged, AddressOf Me.doc_ImpliedSelectionChanged
        End Sub

        Private Sub doc_ImpliedSelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim doc As Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            Dim selectionResult As PromptSelectionResult = doc.Editor.SelectImplied()
            ' An empty implied selection (a result with no value) discards all recorded grip sets.
            ' A later drag on that entity then falls back to the base behaviour until
            ' GetGripPoints records it again.
            If Not selectionResult Is Nothing Then
                If selectionResult.Value Is Nothing Then
                    ResetAllGrips()
                End If
            End If
        End Sub ' doc_ImpliedSelectionChanged

        Public Overrides Sub GetGripPoints(entity As Entity, grips As GripDataCollection, curViewUnitSize As Double, gripSize As Integer, curViewDir As Vector3d, bitFlags As GetGripPointsFlags)
            Dim poly As Polyline = TryCast(entity, Polyline)

            Dim SPPTS As New List(Of clsPolyGeometryIP)
            ' The grips are custom only when this conversion succeeds; otherwise the base grips
            ' are supplied.
            Dim ok As Boolean = clsACW.polyToCoords(poly, SPPTS, 0.999, True, True)

            If ok Then
                Dim newGripDataCollection As New GripDataCollection

                For i As Integer = 0 To SPPTS.Count - 1
                    Dim cGrip As New myGripData
                    cGrip.m_index = i
                    cGrip.m_key = entity.ObjectId ' Store Entity ObjectId in GripData
                    ' GripPoint and m_original_point get the same point. The original stays fixed,
                    ' so every move is measured from it and not from the last dragged position.
                    cGrip.GripPoint = InlineAssignHelper(cGrip.m_original_point, New Point3d(SPPTS(i).x, SPPTS(i).y, 0))
                    cGrip.m_radius = SPPTS(i).radius
                    cGrip.GizmosEnabled = True

                    grips.Add(cGrip)
                    newGripDataCollection.Add(cGrip)
                Next

                ' Remember all initial positions
                _ents_handled.Remove(entity.ObjectId)
                ' Removing first lets Add replace an earlier set for the same entity instead of
                ' throwing on a duplicate key.
                _ents_handled.Add(entity.ObjectId, newGripDataCollection)
            Else
                MyBase.GetGripPoints(entity, grips, curViewUnitSize, gripSize, curViewDir, bitFlags)
            End If
            '
        End Sub

        Private Shared Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
            target = value
            Return value
        End Function

        Shared _ents_handled As Dictionary(Of ObjectId, GripDataCollection) = New Dictionary(Of ObjectId, GripDataCollection)

        Public Overrides Sub MoveGripPointsAt(entity As Entity, grips As GripDataCollection, offset As Vector3d, bitFlags As MoveGripPointsFlags)
            If grips.Count = 0 Then
                Exit Sub
            End If

            ' Only the first grip is type-checked, and its key selects the recorded set for the
            ' whole entity.
            Dim gripX As myGripData = TryCast(grips.Item(0), myGripData)
            Dim gripDataCollection As GripDataCollection
            If Not gripX Is Nothing Then
                If _ents_handled.ContainsKey(gripX.m_key) Then
                    gripDataCollection = _ents_handled(gripX.m_key)

                    ' Each dragged grip updates the recorded grip at the same index, so grips not
                    ' being dragged keep their current positions in the redraw. Because the offset
                    ' is added to the original point, repeated calls with growing offsets do not
                    ' accumulate.
                    For Each gripX In grips
                        Dim gripY As myGripData = TryCast(gripDataCollection.Item(gripX.m_index), myGripData)
                        gripY.GripPoint = gripY.m_original_point + offset
                    Next

                    drawPolyLine(TryCast(entity, Polyline), gripDataCollection)
                    Exit Sub

                End If
            End If
            MyBase.MoveGripPointsAt(entity, grips, offset, bitFlags)

        End Sub ' MoveGripPointsAt

        ''' <summary>
        ''' Each grip becomes an alignment intersection point with its radius. If makeAlign reports
        ''' a nonzero error, the polyline is left untouched; otherwise its vertices are cleared and
        ''' rebuilt from the expanded segments.
        ''' </summary>
        Public Sub drawPolyLine(poly As Polyline, grips As GripDataCollection)

            Dim alignment As New clsMyAlignment(False)

            For Each cGrip As myGripData In grips
                alignment.addHorizIP(cGrip.GripPoint.X, cGrip.GripPoint.Y, cGrip.m_radius, 0, 0, -1)
            Next

            Dim err As Integer
            alignment.makeAlign(err)

            If err <> 0 Then
                Exit Sub
            End If

            alignment.expandAlign()

            poly.Reset(False, 0)


            Dim seg As AlignmentPtTYP

            Dim lastPoint As New ytestRoutineMod1.clsXYPointPipes
            ' This far-off sentinel makes the first segment point always count as different, so
            ' that point becomes vertex 0 (pp starts at -1).
            lastPoint.x = -1.0E+11
            lastPoint.y = lastPoint.x
            Dim thisPoint As New ytestRoutineMod1.clsXYPointPipes

            Dim pp As Integer = -1
            For i As Integer = 1 To alignment.numSegments()

                seg = alignment.returnSegment(i)

                Select Case seg.sequenceCode
                    Case "TANGENT"
                        ' transfer all pts
                        thisPoint.x = seg.InTanX
                        thisPoint.y = seg.InTanY

                        If newisdifferent(lastPoint, thisPoint) Then
                            pp += 1
                            poly.AddVertexAt(pp, New Point2d(thisPoint.x, thisPoint.y), 0, 0, 0)
                        End If

                        thisPoint.x = seg.OutTanX
                        thisPoint.y = seg.OutTanY
                        If newisdifferent(lastPoint, thisPoint) Then
                            pp += 1
                            poly.AddVertexAt(pp, New Point2d(thisPoint.x, thisPoint.y), 0, 0, 0)
                        End If

                    ' Spiral segments add no vertices, so the polyline runs straight from one
                    ' tangent or curve end to the next.
                    Case "INSPIRAL"

                    Case "OUTSPIRAL"

                    Case "CURVE"

                        thisPoint.x = seg.EndCveX
                        thisPoint.y = seg.EndCveY

                        If newisdifferent(lastPoint, thisPoint) Then

                            pp += 1
                            poly.AddVertexAt(pp, New Point2d(thisPoint.x, thisPoint.y), 0, 0, 0)
                        End If

                        If Math.Abs(seg.curveRadius) > 0.0001 Then
                            'sinAlpha = distance btw coords of centre line / radius of centre line.
                            Dim sinAlpha As Double = (seg.EndChainage - seg.startChainage) / seg.curveRadius
                            ' The chainage span divided by the radius is used as the swept angle
                            ' in radians, and a polyline bulge is the tangent of a quarter of that
                            ' angle. For example, a span of 10 on a radius of 20 gives 0.5 rad and
                            ' a bulge of tan(0.125) ≈ 0.126, signed by -iHand. The bulge goes on
                            ' the vertex before the curve end, where the arc starts.
                            Dim bulge As Double = -seg.iHand * Math.Tan(sinAlpha * 0.25)
                            poly.SetBulgeAt(pp - 1, bulge)
                        End If


                End Select

            Next

        End Sub

        Public Function newisdifferent(ByVal lastpt As ytestRoutineMod1.clsXYPointPipes, ByVal newpt As ytestRoutineMod1.clsXYPointPipes) As Boolean

            'vb6 name newisdifferent

            newisdifferent = True
            ' Points within 0.0001 on both axes count as equal. Only a differing point overwrites
            ' lastpt, so a caller must pass the same lastpt object through a whole rebuild.
            If Math.Abs(lastpt.x - newpt.x) < 0.0001 Then
                If Math.Abs(lastpt.y - newpt.y) < 0.0001 Then
                    Return False
                End If
            End If
            lastpt.x = newpt.x
            lastpt.y = newpt.y

        End Function


        Public Shared Sub ResetGrips(entity_id As ObjectId)
            If _ents_handled.ContainsKey(entity_id) Then
                Dim gripDataCollection As GripDataCollection = _ents_handled(entity_id)

                For Each gripData As myGripData In gripDataCollection
                    gripData.GripPoint = gripData.m_original_point
                Next
            End If
        End Sub

        ''' <summary>
        ''' Discards all recorded sets rather than restoring them. ResetGrips, by contrast, moves
        ''' one entity's grips back to their original points.
        ''' </summary>
        Public Shared Sub ResetAllGrips()
            _ents_handled.Clear()
        End Sub

    End Class


End Namespace

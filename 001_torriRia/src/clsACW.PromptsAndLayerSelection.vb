' Gathers user input and layer-based selections for the drawing commands, and builds a circle as a
' closed four-arc lightweight polyline. The entity pickers prompt once for a single entity, open
' it read-only inside a short transaction, and hand back text, XDATA strings or the COM object.
' The point and angle prompts return a value on OK; Enter and Escape are reported by throwing
' DivideByZeroException with "KEYWORD = Enter" or "ESC Pressed", so callers must catch it. The
' layer routines build SelectAll filters from layer names and entity kinds, then delete, inspect
' or convert the matching entities into clsLinePipe records. Option Compare Text makes every =
' string comparison here case-insensitive.
Option Compare Text

Imports System.Drawing
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput

Imports System
Imports System.Collections.Generic
Imports System.Windows.Forms

Partial Public Class clsACW
    '***************************************************************
    'THEN THE ROUTINES FOR THE SELECTION OF COMMANDS :-

    Public Shared Function makePolyFromCircle(ByVal centre() As Double, ByVal radius As Double, ByVal layer As String) As BricscadDb.AcadLWPolyline


        ' Builds the circle as four quadrant vertices joined by arcs. For centre (10,5) and radius
        ' 2 the vertices are bottom (10,3), left (8,5), top (10,7) and right (12,5). Creation and
        ' bulges are bracketed by a clsIgnoreObjectModify instance and its resetIgnoreSetting
        ' call.
        Dim lwpts(0 To 7) As Double
        Dim iso As New clsIgnoreObjectModify     'turns off not at class output
        Dim acadPoly As BricscadDb.AcadLWPolyline
        'write to array
        Dim acaddoc As BricscadApp.AcadDocument

        ' acadDWG supplies the COM document whose ModelSpace receives the new polyline.
        acaddoc = acadDWG()

        ' Array is flat X,Y pairs, so index 2k is the X and 2k+1 the Y of vertex k. The order
        ' bottom, left, top, right runs clockwise around the centre.
        lwpts(0) = centre(0)
        lwpts(1) = centre(1) - radius
        lwpts(2) = centre(0) - radius
        lwpts(3) = centre(1)
        lwpts(4) = centre(0)
        lwpts(5) = centre(1) + radius
        lwpts(6) = centre(0) + radius
        lwpts(7) = centre(1)

        acadPoly = acaddoc.ModelSpace.AddLightWeightPolyline(lwpts)
        acadPoly.Layer = layer
        ' Closing adds the fourth segment from the right vertex back to the bottom one, so all
        ' four bulge indices 0 to 3 have a segment to bend.
        acadPoly.Closed = True
        Dim bvalue As Double
        ' A bulge is tan of a quarter of the arc's included angle: tan(90°/4) = tan(22.5°) ≈
        ' 0.4142. The minus sign makes each arc clockwise, matching the vertex order, so each
        ' segment bows outward into a true quarter circle.
        bvalue = -Math.Tan(Math.PI / 2 / 4) ' = 0.4142

        ' Bulges must be set after the polyline exists; each index bends the segment that starts
        ' at that vertex.
        acadPoly.SetBulge(0, bvalue)
        acadPoly.SetBulge(1, bvalue)
        acadPoly.SetBulge(2, bvalue)
        acadPoly.SetBulge(3, bvalue)

        SetUpdateFlag()

        iso.resetIgnoreSetting()
        makePolyFromCircle = acadPoly

    End Function


    ''' <summary>
    ''' Asks the user to pick one single-line text entity and returns its trimmed string, or Nothing
    ''' on cancel, error or any other non-OK status.
    ''' </summary>
    Public Shared Function getDbText(ByVal prompt As String) As String
        Dim db As Teigha.DatabaseServices.Database
        Dim doc As Document
        Dim ed As Editor
        Dim peresult As PromptEntityResult
        Dim pestatus As PromptStatus
        Dim tm As Teigha.DatabaseServices.TransactionManager
        Dim tr As Transaction
        Dim selopt As New PromptSelectionOptions

        Dim peo As PromptEntityOptions = New PromptEntityOptions(vbLf + prompt)
        peo.SetRejectMessage(vbLf & "Please select Text" & vbLf)
        ' True requests an exact class match, so only DBText itself is accepted and objects of
        ' derived classes are rejected with the message above.
        peo.AddAllowedClass(GetType(DBText), True)

        doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        db = doc.Database
        ed = doc.Editor
        selopt.SingleOnly = True
        ed.WriteMessage(vbLf)
        'get one item
        peresult = ed.GetEntity(peo)
        pestatus = peresult.Status
        getDbText = Nothing

        Select Case pestatus
            Case PromptStatus.Cancel
                getDbText = Nothing
            Case PromptStatus.Error
                getDbText = Nothing
            Case PromptStatus.OK
                tm = doc.TransactionManager
                ' The transaction is started before ObjectId.GetObject because that call opens the
                ' object through the current top transaction. It is disposed without a commit,
                ' which is enough for a read.
                tr = tm.StartTransaction()
                Dim selectedText_clsDbText As Teigha.DatabaseServices.DBText
                selectedText_clsDbText = peresult.ObjectId.GetObject(OpenMode.ForRead)
                ' Leading and trailing spaces are trimmed off the returned text, so " A1 " comes
                ' back as "A1".
                getDbText = Trim(selectedText_clsDbText.TextString)

                tm.Dispose()
                tr.Dispose()
        End Select


    End Function


    ''' <summary>
    ''' Echoes the string on the active document's command line as given; callers must add any vbLf
    ''' they need.
    ''' </summary>
    Public Shared Sub writemessage(ByVal astr As String)
        Dim ed As Editor
        Dim db As Database
        Dim doc As Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        db = doc.Database()
        ed = doc.Editor()

        ed.WriteMessage(astr)
    End Sub

    'get the XDATA from text

    Public Shared Function getDbTextXDATA(ByVal prompt As String, ByRef inthandle As Long, ByVal longfixed As Boolean) As String()
        ' Lets the user pick a text, polyline or block reference and returns the strings getXData
        ' extracts from it. inthandle and longfixed pass straight through to getXData, which fills
        ' inthandle through the ByRef parameter.
        Dim db As Teigha.DatabaseServices.Database
        Dim doc As Document
        Dim ed As Editor
        Dim peresult As PromptEntityResult
        Dim pestatus As PromptStatus
        Dim tm As Teigha.DatabaseServices.TransactionManager
        Dim tr As Transaction
        Dim selopt As New PromptSelectionOptions

        Dim peo As PromptEntityOptions = New PromptEntityOptions(vbLf + prompt)
        peo.SetRejectMessage(vbLf & "Please select text/block/polyline" & vbLf)
        peo.AddAllowedClass(GetType(DBText), True)
        peo.AddAllowedClass(GetType(Teigha.DatabaseServices.Polyline), True)
        peo.AddAllowedClass(GetType(Teigha.DatabaseServices.BlockReference), True)

        doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        db = doc.Database
        ed = doc.Editor
        selopt.SingleOnly = True
        ed.WriteMessage(vbLf)
        'get one item
        peresult = ed.GetEntity(peo)
        pestatus = peresult.Status
        ' Returns Nothing early on Cancel or Error, leaving inthandle as the caller passed it in.
        getDbTextXDATA = Nothing
        Dim sarrayOut As String() = Nothing

        Select Case pestatus
            Case PromptStatus.Cancel
                getDbTextXDATA = Nothing
                Return getDbTextXDATA
            Case PromptStatus.Error
                getDbTextXDATA = Nothing
                Return getDbTextXDATA
            Case PromptStatus.OK
                tm = doc.TransactionManager
                tr = tm.StartTransaction()
                ' getXData receives the ObjectId and fills sarrayOut by reference while the
                ' transaction is open. Whatever it leaves there, including Nothing, is the
                ' function result.
                getXData(peresult.ObjectId, sarrayOut, inthandle, longfixed)

                tm.Dispose()
                tr.Dispose()
        End Select
        getDbTextXDATA = sarrayOut

    End Function
    ''' <summary>
    ''' Prompts for a single Line, Arc, lightweight Polyline or Polyline3d and returns its COM
    ''' AcadObject, or Nothing if the pick does not end OK.
    ''' </summary>
    Public Shared Function getEntityforVary(ByVal prompt As String) As BricscadDb.AcadObject
        Dim db As Teigha.DatabaseServices.Database
        Dim doc As Document
        Dim ed As Editor
        Dim peresult As PromptEntityResult
        Dim pestatus As PromptStatus
        Dim tm As Teigha.DatabaseServices.TransactionManager
        Dim tr As Transaction
        Dim selopt As New PromptSelectionOptions
        doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        db = doc.Database
        ed = doc.Editor
        selopt.SingleOnly = True
        Dim peo As PromptEntityOptions = New PromptEntityOptions(vbLf + prompt)
        peo.SetRejectMessage(vbLf & "Please select Line/Arc/Polyline" & vbLf)
        peo.AddAllowedClass(GetType(Line), True)
        peo.AddAllowedClass(GetType(Arc), True)
        peo.AddAllowedClass(GetType(Polyline), True)
        ' Each class is added with exact matching, so only these four types are accepted; other
        ' curve types such as circles or 2D polylines are rejected.
        peo.AddAllowedClass(GetType(Polyline3d), True)

        ed.WriteMessage(vbLf)
        'get one item
        peresult = ed.GetEntity(peo)
        pestatus = peresult.Status
        getEntityforVary = Nothing
        Dim selectedent As Teigha.DatabaseServices.Entity

        Select Case pestatus
            Case PromptStatus.Cancel
                getEntityforVary = Nothing
            Case PromptStatus.Error
                getEntityforVary = Nothing
            Case PromptStatus.OK
                tm = doc.TransactionManager
                tr = tm.StartTransaction()
                ' The entity is opened read-only just long enough to read its COM wrapper, which
                ' is returned after the transaction is disposed.
                selectedent = peresult.ObjectId.GetObject(OpenMode.ForRead)
                getEntityforVary = selectedent.AcadObject
                tm.Dispose()
                tr.Dispose()

        End Select
        ' A trailing newline moves the command line off the prompt text before the caller's next
        ' output.
        ed.WriteMessage(vbLf)
    End Function

    'get an entity
    Public Shared Function getEntity(ByVal prompt As String) As BricscadDb.AcadObject
        ' Like getEntityforVary but with no type restriction: any entity may be picked, and
        ' Nothing is returned unless the status is OK.
        Dim db As Teigha.DatabaseServices.Database
        Dim doc As Document
        Dim ed As Editor
        Dim peresult As PromptEntityResult
        Dim pestatus As PromptStatus
        Dim tm As Teigha.DatabaseServices.TransactionManager
        Dim tr As Transaction
        Dim selopt As New PromptSelectionOptions

        doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        db = doc.Database
        ed = doc.Editor
        selopt.SingleOnly = True
        ed.WriteMessage(vbLf)
        'get one item
        peresult = ed.GetEntity(prompt)
        pestatus = peresult.Status
        getEntity = Nothing
        Dim selectedent As Teigha.DatabaseServices.Entity

        Select Case pestatus
            Case PromptStatus.Cancel
                getEntity = Nothing
            Case PromptStatus.Error
                getEntity = Nothing
            Case PromptStatus.OK
                tm = doc.TransactionManager
                tr = tm.StartTransaction()
                selectedent = peresult.ObjectId.GetObject(OpenMode.ForRead)
                getEntity = selectedent.AcadObject
                tm.Dispose()
                tr.Dispose()

        End Select
    End Function
    ''' <summary>
    ''' Same as the one-argument getEntity, and also returns through pickedpoint the point where the
    ''' user clicked on the entity.
    ''' </summary>
    Public Shared Function getEntity(ByVal prompt As String, ByRef pickedpoint As Point3d) As BricscadDb.AcadObject
        Dim db As Teigha.DatabaseServices.Database
        Dim doc As Document
        Dim ed As Editor
        Dim peresult As PromptEntityResult
        Dim pestatus As PromptStatus
        Dim tm As Teigha.DatabaseServices.TransactionManager
        Dim tr As Transaction
        Dim selopt As New PromptSelectionOptions

        doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        db = doc.Database
        ed = doc.Editor
        selopt.SingleOnly = True
        ed.WriteMessage(vbLf)
        'get one item
        peresult = ed.GetEntity(prompt)
        pestatus = peresult.Status
        ' pickedpoint is set before the status is checked, so on Cancel or Error it still receives
        ' whatever the result carries rather than the caller's original value.
        pickedpoint = peresult.PickedPoint

        getEntity = Nothing
        Dim selectedent As Teigha.DatabaseServices.Entity

        Select Case pestatus
            Case PromptStatus.Cancel
                getEntity = Nothing
            Case PromptStatus.Error
                getEntity = Nothing
            Case PromptStatus.OK
                tm = doc.TransactionManager
                tr = tm.StartTransaction()
                selectedent = peresult.ObjectId.GetObject(OpenMode.ForRead)
                getEntity = selectedent.AcadObject
                tm.Dispose()
                tr.Dispose()

        End Select
    End Function

    ''' <summary>
    ''' Writes a fresh "Command:" line after a keyword prompt so the command line no longer shows
    ''' the earlier prompt text.
    ''' </summary>
    Public Shared Sub updatePrompt()
        'to force the update of the promt to "Command:" not "Command: Keyword = Enter etc"
        Dim ed As Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
        ed.WriteMessage(vbLf & "Command:")
    End Sub


    ''' <summary>
    ''' Prompts for an angle with a rubber band from startPt and returns the value the editor gives,
    ''' which is in radians. No value is returned on Enter or Escape.
    ''' </summary>
    Public Shared Function getangle(ByVal startPt As Point3d, ByVal Prompt As String) As Double
        'requests a new point with a startpoint for graphics rubber band
        Dim ed As Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
        ed.WriteMessage(vbLf)

        Dim Getter As PromptDoubleResult
        Dim promptOptions As New PromptAngleOptions(Prompt)
        With promptOptions
            .BasePoint = startPt
            .Message = Prompt
            .UseBasePoint = True
        End With

        Getter = ed.GetAngle(promptOptions)
        Select Case Getter.Status
            Case PromptStatus.OK
                getangle = Getter.Value
            Case PromptStatus.None
                ' DivideByZeroException is used only as a signal. The message text is the only
                ' thing telling Enter ("KEYWORD = Enter") apart from Escape and other statuses
                ' ("ESC Pressed").
                Throw New DivideByZeroException("KEYWORD = Enter")
            Case Else
                Throw New DivideByZeroException("ESC Pressed")
        End Select


    End Function


    ''' <summary>
    ''' Prompts for a point with a rubber band from startPt and always returns the pick in world
    ''' coordinates. TRANSFORM says whether startPt is given in world coordinates and must first be
    ''' mapped into the current UCS.
    ''' </summary>
    Public Shared Function GetPoint(ByVal startPt As Point3d, ByVal Prompt As String, ByVal TRANSFORM As Boolean) As Point3d
        'requests a new point with a startpoint for graphics rubber band
        Dim ed As Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor

        Dim Getter As PromptPointResult
        Dim promptOptions As New PromptPointOptions(Prompt)
        'if the user is in a  UCS then this must be converted to the WCS
        If TRANSFORM = True Then
            Dim ucs As Matrix3d
            ucs = ed.CurrentUserCoordinateSystem
            ucs = ucs.Inverse
            Dim ptt As Point3d

            ' Z is forced to 0 before transforming, so a base point of (5,5,3) is treated as
            ' (5,5,0). Applying the inverse of the UCS matrix maps a world point into UCS
            ' coordinates, which is the frame the base point is read in.
            ptt = New Point3d(startPt.X, startPt.Y, 0)
            ptt = ptt.TransformBy(ucs)

            promptOptions.BasePoint = ptt
        Else
            promptOptions.BasePoint = startPt
        End If
        promptOptions.UseBasePoint = True
        ' AllowNone lets a bare Enter end the prompt with status None instead of re-prompting,
        ' which the Select turns into the "KEYWORD = Enter" exception.
        promptOptions.AllowNone = True
        ed.WriteMessage(vbLf)
        Getter = ed.GetPoint(promptOptions)
        Select Case Getter.Status
            Case PromptStatus.OK
                GetPoint = Getter.Value
                ' The editor returns the pick in UCS coordinates; transforming by the UCS matrix
                ' converts it to world coordinates, whether or not TRANSFORM was set.
                Return GetPoint.TransformBy(ed.CurrentUserCoordinateSystem)
            Case PromptStatus.None
                Throw New DivideByZeroException("KEYWORD = Enter")
            Case Else
                Throw New DivideByZeroException("ESC Pressed")
        End Select


    End Function

    ''' <summary>
    ''' Same prompt as GetPoint but with no coordinate conversion: startPt is used as given and the
    ''' pick is returned exactly as the editor reports it, in the current UCS.
    ''' </summary>
    Public Shared Function GetPointNOTRANSFORM(ByVal startPt As Point3d, ByVal Prompt As String) As Point3d
        'requests a new point with a startpoint for graphics rubber band
        Dim ed As Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor

        Dim Getter As PromptPointResult
        Dim promptOptions As New PromptPointOptions(Prompt)
        promptOptions.BasePoint = startPt

        promptOptions.UseBasePoint = True
        promptOptions.AllowNone = True
        ed.WriteMessage(vbLf)
        Getter = ed.GetPoint(promptOptions)
        Select Case Getter.Status
            Case PromptStatus.OK
                GetPointNOTRANSFORM = Getter.Value
                Return GetPointNOTRANSFORM
            Case PromptStatus.None
                Throw New DivideByZeroException("KEYWORD = Enter")
            Case Else
                Throw New DivideByZeroException("ESC Pressed")
        End Select


    End Function

    ''' <summary>
    ''' Prompts for a point with no rubber band and returns it in world coordinates. When myform is
    ''' given, the form is hidden for the pick and shown again afterwards.
    ''' </summary>
    Public Shared Function GetPoint(ByVal Prompt As String, ByVal myform As Form) As Point3d
        'requests a new point with a startpoint for graphics rubber band
        Dim result As Point3d

        ' With no form there is nothing to hide, so the editor is prompted directly.
        If myform Is Nothing Then
            Dim ed As Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor

            Dim Getter As PromptPointResult
            Dim promptOptions As New PromptPointOptions(Prompt)
            'if the user is in a  UCS then this must be converted to the WCS

            promptOptions.UseBasePoint = False
            promptOptions.AllowNone = True
            ed.WriteMessage(vbLf)
            Getter = ed.GetPoint(promptOptions)
            Select Case Getter.Status
                Case PromptStatus.OK
                    Dim res As Point3d = Getter.Value
                    ' Converts the UCS pick to world coordinates, as the two-argument GetPoint
                    ' does.
                    result = res.TransformBy(ed.CurrentUserCoordinateSystem)
                Case PromptStatus.None
                    Throw New DivideByZeroException("KEYWORD = Enter")
                Case Else
                    Throw New DivideByZeroException("ESC Pressed")
            End Select

        Else

            Dim ed As Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor

            Dim Getter As PromptPointResult
            Dim promptOptions As New PromptPointOptions(Prompt)
            'if the user is in a  UCS then this must be converted to the WCS

            promptOptions.UseBasePoint = False
            promptOptions.AllowNone = True
            ' StartUserInteraction, given the result of interactForm, lets the editor take input
            ' while a form is active. Disposing it at End Using ends that interaction before the
            ' form is shown again.
            Using ed.StartUserInteraction(interactForm(myform))
                myform.Hide()
                ed.WriteMessage(vbLf)
                Getter = ed.GetPoint(promptOptions)

            End Using
            ' The form is shown again before the status is checked, so it reappears even when the
            ' exception for Enter or Escape is thrown below.
            myform.Show()

            Select Case Getter.Status
                Case PromptStatus.OK
                    Dim res As Point3d = Getter.Value
                    result = res.TransformBy(ed.CurrentUserCoordinateSystem)
                Case PromptStatus.None
                    Throw New DivideByZeroException("KEYWORD = Enter")
                Case Else
                    Throw New DivideByZeroException("ESC Pressed")
            End Select

        End If

        Return result
    End Function

    'code the finds all the lines and deletes them
    'select all then select the objcts of the appropriate name and erase them 
    Public Shared Sub deleteEntOnLayer(ByVal layerName As String, ByVal entName As String)
        ' Erases every entity on the layer whose .NET class name matches entName. For example,
        ' entName " line " becomes "LINE" and erases Line objects, but not Polyline or Arc
        ' objects.
        Dim ss As Bricscad.EditorInput.SelectionSet

        ss = selectionSetModelSpace(layerName)
        ' If no selection set is returned for the layer, there is nothing to erase.
        If ss Is Nothing Then Exit Sub
        Dim ed As Teigha.DatabaseServices.Entity

        Dim objIds As ObjectIdCollection = New ObjectIdCollection(ss.GetObjectIds())
        entName = Trim(UCase(entName))

        ' Erasures are bracketed by a clsIgnoreObjectModify instance and its resetIgnoreSetting
        ' call after the transaction ends.
        Dim io As New clsIgnoreObjectModify
        Using oTr As Transaction = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction
            For Each oId As ObjectId In objIds
                ' Every selected entity is opened for write, including ones that do not match and
                ' are left unchanged.
                ed = oTr.GetObject(oId, OpenMode.ForWrite) 'with write
                'check for correct object
                If UCase(ed.GetType().Name) = entName Then
                    ed.Erase()
                End If 'entname
            Next 'object
            ' Without the commit, disposing the transaction would roll back every Erase in the
            ' loop.
            oTr.Commit()
        End Using
        io.resetIgnoreSetting()
    End Sub

    ''' <summary>
    ''' Returns the ids of every entity SelectAll finds on the given layer. The result is an empty
    ''' collection, not Nothing, when the selection is not OK, for example when nothing is on the
    ''' layer.
    ''' </summary>
    Public Shared Function GetEntitiesOnLayer(ByVal layerName As String) As ObjectIdCollection
        Dim doc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim ed As Bricscad.EditorInput.Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor

        ' The layer value goes into a selection filter, so commas and wildcard characters in
        ' layerName are read as filter patterns rather than literal characters.
        Dim fType() As TypedValue = New TypedValue() {New TypedValue(DxfCode.LayerName, layerName)}

        Dim selFilter As New Bricscad.EditorInput.SelectionFilter(fType)
        Dim selRes As Bricscad.EditorInput.PromptSelectionResult

        selRes = ed.SelectAll(selFilter)

        If selRes.Status = Bricscad.EditorInput.PromptStatus.OK Then
            Dim sels As Bricscad.EditorInput.SelectionSet = selRes.Value
            Return New ObjectIdCollection(sels.GetObjectIds)
        End If
        Return New ObjectIdCollection

    End Function


    ''' <summary>
    ''' Converts each line, arc and lightweight polyline on the layer into a clsLinePipe holding its
    ''' handle, kind, length and 2D end points. Any other entity type is skipped.
    ''' </summary>
    Public Shared Function pipesOnLayer(ByVal layerName As String) As List(Of clsLinePipe)
        Try

            ' If anything fails outside the per-entity Try, the result stays Nothing instead of a
            ' partial list.
            pipesOnLayer = Nothing
            Dim pipes As New List(Of clsLinePipe)
            Dim doc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            Dim db As Teigha.DatabaseServices.Database = Teigha.DatabaseServices.HostApplicationServices.WorkingDatabase
            Dim ed As Bricscad.EditorInput.Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor

            Dim objIds As ObjectIdCollection = GetEntitiesOnLayer(layerName)
            Using docTrans As Transaction = db.TransactionManager.StartTransaction()
                For Each oId As ObjectId In objIds
                    Try
                        Dim pipe As BricscadDb.AcadObject
                        ' Entities are opened read-only and the transaction is never committed, so
                        ' the drawing is not changed.
                        Dim selectedpipeother As Teigha.DatabaseServices.DBObject = docTrans.GetObject(oId, OpenMode.ForRead)
                        pipe = selectedpipeother.AcadObject
                        ' ObjectName is the COM class name: "AcDbLine", "AcDbArc" and
                        ' "AcDbPolyline". Only lightweight polylines match the third test; 2D and
                        ' 3D polylines have other names and are skipped.
                        If UCase(pipe.ObjectName) = "ACDBLINE" Then
                            Dim newPipe As New clsLinePipe
                            newPipe.entityHandle = pipe.Handle
                            newPipe.entitytype = pipesEnumNewEntities.line
                            Dim line As Teigha.DatabaseServices.Line = TryCast(selectedpipeother, Teigha.DatabaseServices.Line)

                            ' A line from (0,0) to (3,4) is stored with length 5.
                            newPipe.length = line.Length

                            ' Only X and Y are copied; Z values of the end points are dropped.
                            newPipe.startPt.x = line.StartPoint.X
                            newPipe.startPt.y = line.StartPoint.Y
                            newPipe.endPt.x = line.EndPoint.X
                            newPipe.endPt.y = line.EndPoint.Y
                            pipes.Add(newPipe)
                        ElseIf UCase(pipe.ObjectName) = "ACDBARC" Then
                            Dim newPipe As New clsLinePipe
                            newPipe.entityHandle = pipe.Handle
                            newPipe.entitytype = pipesEnumNewEntities.arc
                            Dim arc As Teigha.DatabaseServices.Arc = TryCast(selectedpipeother, Teigha.DatabaseServices.Arc)


                            ' For an arc, length is the arc length and the end points are the ends
                            ' of the arc, not its centre.
                            newPipe.length = arc.Length

                            newPipe.startPt.x = arc.StartPoint.X
                            newPipe.startPt.y = arc.StartPoint.Y
                            newPipe.endPt.x = arc.EndPoint.X
                            newPipe.endPt.y = arc.EndPoint.Y
                            pipes.Add(newPipe)
                        ElseIf UCase(pipe.ObjectName) = "ACDBPOLYLINE" Then
                            Dim newPipe As New clsLinePipe
                            newPipe.entityHandle = pipe.Handle
                            newPipe.entitytype = pipesEnumNewEntities.polyline
                            Dim pline As Teigha.DatabaseServices.Polyline = TryCast(selectedpipeother, Teigha.DatabaseServices.Polyline)


                            ' For a polyline, length is the total along all segments, bulges
                            ' included. Only the first and last vertices are kept, so intermediate
                            ' vertices are not recorded.
                            newPipe.length = pline.Length

                            newPipe.startPt.x = pline.StartPoint.X
                            newPipe.startPt.y = pline.StartPoint.Y
                            newPipe.endPt.x = pline.EndPoint.X
                            newPipe.endPt.y = pline.EndPoint.Y
                            pipes.Add(newPipe)
                        End If

                    Catch ex As Exception

                    End Try

                Next


            End Using
            pipesOnLayer = pipes
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' For each entity on the layer, builds a line of text made of its class name followed by its
    ''' XDATA strings and collects the lines in sl.
    ''' </summary>
    Public Shared Sub checkEntOnLayer(ByVal layerName As String, ByVal entName As String)
        'checks a layer for entities of  particular type
        Dim ss As Bricscad.EditorInput.SelectionSet

        ss = selectionSetModelSpace(layerName)
        If ss Is Nothing Then Exit Sub
        Dim ed As Teigha.DatabaseServices.Entity

        Dim objIds As ObjectIdCollection = New ObjectIdCollection(ss.GetObjectIds())
        entName = Trim(UCase(entName))
        Dim io As New clsIgnoreObjectModify
        Dim sl As New List(Of String)
        Using oTr As Transaction = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction
            For Each oId As ObjectId In objIds
                ed = oTr.GetObject(oId, OpenMode.ForWrite) 'with write
                'now get the xdata and add all the strings into an array

                Dim sarrayOut() As String
                Dim inthandle As Long
                ' sarrayOut starts as a one-element array before getXData fills it by reference.
                ' fixforlong is the class-level value passed as getXData's longfixed argument.
                ReDim sarrayOut(0)

                getXData(oId, sarrayOut, inthandle, fixforlong)
                ' Each entry is the class name followed by each XDATA string, each preceded by two
                ' spaces. An entity of class Line with strings "A" and "B" gives "Line  A  B".
                Dim xstr As String = ed.GetType().Name
                For Each str As String In sarrayOut
                    xstr = xstr & "  " & str
                Next
                sl.Add(xstr)
            Next 'object

            ' Each entity was opened for write, so the transaction is committed before the
            ' clsIgnoreObjectModify setting is reset.
            oTr.Commit()
        End Using
        io.resetIgnoreSetting()
    End Sub
    ''' <summary>
    ''' Single-layer form: wraps the name in a one-item list and delegates to the list overload.
    ''' </summary>
    Public Shared Function selectionSetModelSpace(ByVal bylayer As String, ByVal objects As List(Of autocadobjects)) As Bricscad.EditorInput.SelectionSet
        Dim sl As New List(Of String)
        sl.Add(bylayer)

        Return selectionSetModelSpace(sl, objects)

    End Function
    ''' <summary>
    ''' Returns the SelectAll result for entities on any of the given layers, optionally limited to
    ''' the given entity kinds. It returns Nothing when nothing matches or an exception is raised.
    ''' </summary>
    Public Shared Function selectionSetModelSpace(ByVal bylayer As List(Of String), ByVal objects As List(Of autocadobjects)) As Bricscad.EditorInput.SelectionSet
        'you can specify a list of layers to look at, 
        Dim ed As Bricscad.EditorInput.Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor


        ' The array is indexed by autocadobjects value to give the DXF type name used in the
        ' filter.
        Dim acadAllEntities() As String = autocadDXFNames()

        Dim fType() As TypedValue 'the array of conditions

        Try
            Dim typesArr As New List(Of TypedValue)

            'add layer name
            Dim highbylayer As Integer = bylayer.Count - 1

            Dim bylayerstr As String = ""
            ' Joins the names with commas, so {"PIPES","VALVES"} becomes "PIPES,VALVES", which the
            ' filter matches as either layer.
            For i As Integer = 0 To highbylayer
                bylayerstr = bylayerstr & bylayer.Item(i)
                If i <> highbylayer Then bylayerstr = bylayerstr & ","
            Next
            typesArr.Add(New TypedValue(DxfCode.LayerName, bylayerstr))

            'add entity names
            If objects IsNot Nothing Then
                If objects.Count = 1 Then
                    ' A single kind needs no grouping and is added as one more condition, which is
                    ' combined with the layer by AND.
                    typesArr.Add(New TypedValue(DxfCode.Start, acadAllEntities(objects.Item(0))))
                ElseIf objects.Count > 1 Then
                    ' For several kinds, the type conditions are wrapped in an OR group so an
                    ' entity of any listed kind matches. The outer AND group keeps that combined
                    ' with the layer condition.
                    typesArr.Add(New TypedValue(DxfCode.Operator, "<AND"))
                    typesArr.Add(New TypedValue(DxfCode.Operator, "<OR"))
                    For Each obj As autocadobjects In objects
                        typesArr.Add(New TypedValue(DxfCode.Start, acadAllEntities(obj)))
                    Next
                    typesArr.Add(New TypedValue(DxfCode.Operator, "OR>"))
                    typesArr.Add(New TypedValue(DxfCode.Operator, "AND>"))
                End If
            End If
            fType = typesArr.ToArray
            Dim selFilter As New SelectionFilter(fType)
            Dim selRes As Bricscad.EditorInput.PromptSelectionResult
            selRes = ed.SelectAll(selFilter)
            ' When SelectAll finds nothing, the result's Value is Nothing, and that is what is
            ' returned.
            Dim sels As Bricscad.EditorInput.SelectionSet = selRes.Value

            Return sels
        Catch ex As Exception
        End Try
        Return Nothing
    End Function


End Class

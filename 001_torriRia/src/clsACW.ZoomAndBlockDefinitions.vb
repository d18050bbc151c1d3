' Wraps BricsCAD .NET and COM calls for clsACW: selecting by layer, prompting for points, zooming
' and redrawing, setting layers, writing a layout to its own DWG, and making sure block
' definitions exist in the active drawing. Most methods that change the drawing or the view create
' a clsIgnoreObjectModify first and call its resetIgnoreSetting once they finish. A missing block
' definition is loaded by inserting the DWG of the same name from zdat.filePaths.commonFolder and
' then deleting the reference, so that only the definition stays. Option Compare Text makes the =
' and <> string comparisons in this file case-insensitive.
Option Compare Text

Partial Public Class clsACW


    ''' <summary>
    ''' Selects every entity in the active document on the named layer, using a DXF layer-name
    ''' filter passed to SelectAll. Any exception returns Nothing; a prompt that finds nothing
    ''' yields whatever pr.Value holds for that status.
    ''' </summary>
    Public Shared Function selectionSetModelSpace(ByVal bylayer As String) As Bricscad.EditorInput.SelectionSet

        Dim ed As Bricscad.EditorInput.Editor
        Dim sset As Bricscad.EditorInput.SelectionSet
        Dim pr As Bricscad.EditorInput.PromptSelectionResult
        Dim ff(0) As Teigha.DatabaseServices.TypedValue

        ed = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor

        Try
            ff(0) = New Teigha.DatabaseServices.TypedValue(Teigha.DatabaseServices.DxfCode.LayerName, bylayer)
            Dim sfilter As New Bricscad.EditorInput.SelectionFilter(ff)

            pr = ed.SelectAll(sfilter)
            sset = pr.Value
            Return sset
        Catch ex As System.Exception
        End Try

        Return Nothing
    End Function
    ''' <summary>
    ''' Prompts for a point and converts it with the current UCS matrix, so the result is in world
    ''' coordinates. For example, with a UCS shifted to (100,0,0) and no rotation, a pick at (5,5,0)
    ''' returns (105,5,0). Pressing Enter (AllowNone) throws DivideByZeroException "KEYWORD =
    ''' Enter", and any other non-OK status throws "ESC Pressed", so callers tell the two apart by
    ''' the message.
    ''' </summary>
    Public Shared Function GetPoint(ByVal Prompt As String) As Teigha.Geometry.Point3d

        Dim ed As Bricscad.EditorInput.Editor
        Dim cb As Bricscad.EditorInput.PromptPointOptions
        Dim r As Bricscad.EditorInput.PromptPointResult
        Dim outPoint3d As Teigha.Geometry.Point3d


        ed = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
        cb = New Bricscad.EditorInput.PromptPointOptions(Prompt)
        GetPoint = New Teigha.Geometry.Point3d(-1 * 10 ^ 30, -1 * 10 ^ 30, -1 * 10 ^ 30)
        cb.UseBasePoint = False
        cb.AllowNone = True
        ' Starts the prompt on a fresh command-line row.
        ed.WriteMessage(vbLf)
        r = ed.GetPoint(cb)
        If r.Status = Bricscad.EditorInput.PromptStatus.OK Then
            outPoint3d = r.Value
            Return outPoint3d.TransformBy(ed.CurrentUserCoordinateSystem)
        ElseIf r.Status = Bricscad.EditorInput.PromptStatus.None Then
            Throw New System.DivideByZeroException("KEYWORD = Enter")
        Else
            Throw New System.DivideByZeroException("ESC Pressed")
        End If
    End Function
    ''' <summary>
    ''' Same prompt and the same exception messages as GetPoint, but returns the picked value as the
    ''' editor gives it, with no UCS transform.
    ''' </summary>
    Public Shared Function GetPointNOTRANSFORM(ByVal Prompt As String) As Teigha.Geometry.Point3d
        'dont transform....

        Dim ed As Bricscad.EditorInput.Editor
        Dim cb As Bricscad.EditorInput.PromptPointOptions
        Dim r As Bricscad.EditorInput.PromptPointResult

        ed = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
        cb = New Bricscad.EditorInput.PromptPointOptions(Prompt)
        cb.UseBasePoint = False
        cb.AllowNone = True
        ed.WriteMessage(vbLf)
        r = ed.GetPoint(cb)
        If r.Status = Bricscad.EditorInput.PromptStatus.OK Then
            GetPointNOTRANSFORM = r.Value
            Exit Function
        ElseIf r.Status = Bricscad.EditorInput.PromptStatus.None Then
            Throw New System.DivideByZeroException("KEYWORD = Enter")
        Else
            Throw New System.DivideByZeroException("ESC Pressed")
        End If
    End Function

    ''' <summary>
    ''' Reads the active layer through the COM document returned by acadDWG.
    ''' </summary>
    Public Shared Function getActiveLayerName() As String
        Dim acadDoc As BricscadApp.AcadDocument
        acadDoc = acadDWG()

        getActiveLayerName = acadDoc.ActiveLayer.Name
    End Function
    ''' <summary>
    ''' Normalises the two corners so left holds the minimum and right the maximum of x and y. For
    ''' example, (10,20) and (0,5) become left (0,5) and right (10,20), with z left at 0.
    ''' </summary>
    Public Shared Sub ZoomWindow(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
        Dim left(2) As Double, right(2) As Double
        Dim x1b As Double = Math.Min(x1, x2)
        Dim y1b As Double = Math.Min(y1, y2)
        Dim x2b As Double = Math.Max(x1, x2)
        Dim y2b As Double = Math.Max(y1, y2)
        left(0) = x1b : left(1) = y1b
        right(0) = x2b : right(1) = y2b
        ZoomWindow(left, right)
    End Sub
    ''' <summary>
    ''' Returns without zooming if any x or y is below -1e29, which catches corners built from
    ''' GetPoint's -1e30 value. Zoom errors are swallowed, and resetIgnoreSetting runs in Finally on
    ''' every path past the bounds checks.
    ''' </summary>
    Public Shared Sub ZoomWindow(ByVal left() As Double, ByVal right() As Double)
        If left(0) < -1 * 10 ^ 29 Then Exit Sub
        If left(1) < -1 * 10 ^ 29 Then Exit Sub
        If right(0) < -1 * 10 ^ 29 Then Exit Sub
        If right(1) < -1 * 10 ^ 29 Then Exit Sub

        Dim acadApp As BricscadApp.AcadApplication
        Dim useIgnoreObjectModify As New clsIgnoreObjectModify

        Try
            acadApp = Bricscad.ApplicationServices.Application.AcadApplication
            acadApp.ZoomWindow(left, right)
            acadApp.Update()
        Catch ex As Exception

        Finally
            useIgnoreObjectModify.resetIgnoreSetting()
        End Try
    End Sub
    ''' <summary>
    ''' The inner Try lets Update still run when ZoomExtents itself fails.
    ''' </summary>
    Public Shared Sub ZoomExtents()
        Dim acadApp As BricscadApp.AcadApplication
        Dim useIgnoreObjectModify As New clsIgnoreObjectModify

        Try
            acadApp = Bricscad.ApplicationServices.Application.AcadApplication

            Try
                acadApp.ZoomExtents()
            Catch ex As System.Exception

            End Try

            acadApp.Update()
        Catch ex As Exception

        Finally
            useIgnoreObjectModify.resetIgnoreSetting()
        End Try
    End Sub
    ''' <summary>
    ''' Lets the user zoom and pan transparently while a point prompt is open. On Error Resume Next
    ''' absorbs the exception that Enter or Esc raise in GetPoint, and the picked point is
    ''' discarded.
    ''' </summary>
    Public Shared Sub ZoomPickWindow()
        On Error Resume Next

        GetPoint("Zoom/Pan.  ESC to exit")
    End Sub
    ''' <summary>
    ''' Marks the view as needing an update. updateDrawing acts on this shared haveToRedraw flag.
    ''' </summary>
    Public Shared Sub SetUpdateFlag()
        haveToRedraw = True
    End Sub
    Public Shared Sub regen()

        Dim doc As Bricscad.ApplicationServices.Document
        doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

        ' The trailing space acts as Enter. SendStringToExecute queues REGEN to run after the
        ' current command returns, not at once.
        doc.SendStringToExecute("_REGEN ", False, False, False)

    End Sub
    ''' <summary>
    ''' Calls Update only when SetUpdateFlag has been called since the last update, then clears the
    ''' flag, so repeated calls cost one refresh.
    ''' </summary>
    Public Shared Sub updateDrawing()
        If haveToRedraw = True Then
            Dim acadApp As BricscadApp.AcadApplication
            acadApp = Bricscad.ApplicationServices.Application.AcadApplication
            acadApp.Update()
            haveToRedraw = False
        End If
    End Sub
    Public Shared Function Version() As String
        Return "100" & "." & "1"
    End Function

    ''' <summary>
    ''' Creates and resets a clsIgnoreObjectModify and then exits. The block is only built by the
    ''' overload that takes a document.
    ''' </summary>
    Public Shared Function createARDDrawBlock()
        Dim useIgnoreObjectModify As New clsIgnoreObjectModify

        Dim m_DemoBlockName As String = "_ARD_Drawing"
        Dim doc As Bricscad.ApplicationServices.Document
        Dim docLock As Bricscad.ApplicationServices.DocumentLock = Nothing
        useIgnoreObjectModify.resetIgnoreSetting()
        Exit Function

    End Function
    ''' <summary>
    ''' Ensures the block "_ARD_Drawing" exists in doc and stores its ObjectId in
    ''' zdat.secondDWGDrawBlockObjectID. The document is locked and the block table is opened for
    ''' write inside one transaction.
    ''' </summary>
    Public Shared Function createARDDrawBlock(doc As Bricscad.ApplicationServices.Document)
        Dim useIgnoreObjectModify As New clsIgnoreObjectModify

        Dim m_DemoBlockName As String = "_ARD_Drawing"
        Dim docLock As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim tm As Teigha.DatabaseServices.TransactionManager
        Dim trans As Teigha.DatabaseServices.Transaction
        Dim bt As Teigha.DatabaseServices.BlockTable
        Dim btr As Teigha.DatabaseServices.BlockTableRecord
        Dim useDoc As Bricscad.ApplicationServices.Document

        Try

            docLock = doc.LockDocument()
            useDoc = doc
            tm = useDoc.TransactionManager
            trans = tm.StartTransaction()
            bt = useDoc.Database.BlockTableId.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite)
            Try
                btr = New Teigha.DatabaseServices.BlockTableRecord()
                btr.Name = m_DemoBlockName
                ' The block holds a single line from the origin 0.1 units up the Z axis.
                Dim ent As New Teigha.DatabaseServices.Line(
                                        New Teigha.Geometry.Point3d(0, 0, 0),
                                        New Teigha.Geometry.Point3d(0, 0, 0.1))
                btr.AppendEntity(ent)
                ent.Dispose()
                ' If Add throws, for example because the name already exists, the Catch takes the
                ' existing record's id from the block table instead, so a second call still sets
                ' secondDWGDrawBlockObjectID.
                bt.Add(btr)
                trans.AddNewlyCreatedDBObject(btr, True)
                zdat.secondDWGDrawBlockObjectID = btr.ObjectId
            Catch ex As Exception
                zdat.secondDWGDrawBlockObjectID = bt(m_DemoBlockName)
            End Try
            trans.Commit()
            btr.Dispose()
            bt.Dispose()
            trans.Dispose()
            tm.Dispose()
        Catch ex As System.Exception
            debugPrintException(ex)

        Finally
            ' Releases the document lock on both the success and the failure paths.
            docLock.Dispose()
        End Try

        useIgnoreObjectModify.resetIgnoreSetting()
    End Function
    ''' <summary>
    ''' Copies every entity of the named layout except viewports into a new database and saves it as
    ''' fileName. The entities keep their positions, since the base point is the origin.
    ''' </summary>
    Public Shared Sub saveLayout(ByVal layoutName As String, ByVal fileName As String)

        Dim useIgnoreObjectModify As New clsIgnoreObjectModify


        Dim db As Teigha.DatabaseServices.Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database

        Using Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.LockDocument
            Try
                Using tr As Teigha.DatabaseServices.Transaction =
                db.TransactionManager.StartTransaction()
                    Dim layoutManager As Teigha.DatabaseServices.LayoutManager = Teigha.DatabaseServices.LayoutManager.Current
                    Dim ppLayout As Teigha.DatabaseServices.Layout = CType(tr.GetObject(layoutManager.GetLayoutId(layoutName), Teigha.DatabaseServices.OpenMode.ForRead), Teigha.DatabaseServices.Layout)
                    Dim ppLayoutBtr As Teigha.DatabaseServices.BlockTableRecord = tr.GetObject(ppLayout.BlockTableRecordId, Teigha.DatabaseServices.OpenMode.ForRead)

                    '; May need to check for Viewports
                    Dim ids As New Teigha.DatabaseServices.ObjectIdCollection

                    ' Each entity is tested by its runtime type name. Objects whose type name is
                    ' "Viewport" are left out of ids.
                    For Each id As Teigha.DatabaseServices.ObjectId In ppLayoutBtr
                        Dim obj As Teigha.DatabaseServices.Entity = tr.GetObject(id, Teigha.DatabaseServices.OpenMode.ForRead)
                        If obj.GetType().Name = "Viewport" Then
                        Else
                            ids.Add(obj.ObjectId)
                        End If
                    Next
                    Dim newDWG As Teigha.DatabaseServices.Database
                    Dim useExistingTemplate As Boolean = False
                    useExistingTemplate = False

                    If useExistingTemplate = False Then
                        newDWG = New Teigha.DatabaseServices.Database(True, False)
                    End If

                    ' Unit settings of the new file follow the project default: meters and metric
                    ' when isMetric is set, feet and English otherwise.
                    If zdat.myDefaults.isMetric = True Then
                        newDWG.Insunits = Teigha.DatabaseServices.UnitsValue.Meters
                        newDWG.Measurement = Teigha.DatabaseServices.MeasurementValue.Metric

                    Else
                        newDWG.Insunits = Teigha.DatabaseServices.UnitsValue.Feet
                        newDWG.Measurement = Teigha.DatabaseServices.MeasurementValue.English

                    End If


                    Try
                    ' Wblock copies the entities and what they reference into newDWG. Duplicate
                    ' symbol records are ignored, not renamed.
                    db.Wblock(newDWG, ids, Teigha.Geometry.Point3d.Origin, Teigha.DatabaseServices.DuplicateRecordCloning.Ignore)
                    Try
                        ' Deletes any earlier file first; a failed delete, such as a missing file,
                        ' is ignored so SaveAs can still try.
                        My.Computer.FileSystem.DeleteFile(fileName)
                    Catch ex As Exception
                    End Try
                    newDWG.SaveAs(fileName, Teigha.DatabaseServices.DwgVersion.AC1032)
                    Catch
                        newDWG.Dispose()
                        Throw
                    End Try
                    layoutManager.Dispose()
                    newDWG.Dispose()

                    tr.Commit()
                End Using
            Catch ex As Exception
                MsgBox("Error in saving layout " & layoutName & " to file " & fileName, vbOKOnly, "Civil Site Design")
                debugPrintException(ex)
            End Try
        End Using

        useIgnoreObjectModify.resetIgnoreSetting()
    End Sub
    ''' <summary>
    ''' Returns True if the named block definition is in the active drawing, loading it from the
    ''' common folder when needed. The name is trimmed, upper-cased and stripped of ".DWG", so "
    ''' tree.dwg" is looked up as "TREE".
    ''' </summary>
    Public Shared Function makeSureBlockInDrawing(blockName As String) As Boolean
        blockName = Trim(UCase(blockName))
        Dim a As Boolean

        Dim doc As Bricscad.ApplicationServices.Document
        Dim btr As Teigha.DatabaseServices.SymbolTableRecord

        Dim use As String = Replace(blockName, ".DWG", "", , , vbTextCompare)
        Dim docLock As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim useIgnoreObjectModify As New clsIgnoreObjectModify
        Try
            doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            ' The block table is scanned under a document lock and read-only. A scan error is
            ' logged and treated as not found.
            docLock = doc.LockDocument()
            '
            doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            Using trans As Teigha.DatabaseServices.Transaction = doc.TransactionManager.StartTransaction()

                Dim bt As Teigha.DatabaseServices.BlockTable = trans.GetObject(doc.Database.BlockTableId, Teigha.DatabaseServices.OpenMode.ForRead)
                For Each objID As Teigha.DatabaseServices.ObjectId In bt
                    btr = trans.GetObject(objID, Teigha.DatabaseServices.OpenMode.ForRead)
                    If UCase(btr.Name) = use Then
                        a = True
                        Exit For
                    End If
                Next
            End Using
        Catch ex As System.Exception
            debugPrintException(ex)
        Finally
            docLock.Dispose()
        End Try

        ' A block already present returns True at once, with no file access.
        If a = True Then
            useIgnoreObjectModify.resetIgnoreSetting()
            Return a
        End If

        ' Builds the file path from the common folder and the stripped name, adding ".dwg" only
        ' when the path contains no ".dwg" anywhere.
        Dim fName As String = pbFixed(zdat.filePaths.commonFolder) & use
        Dim ind As Integer = InStr(fName, ".dwg", vbTextCompare)
        If ind = 0 Then
            fName = fName & ".dwg"
        End If

        If PBFileExists(fName) = False Then
            a = False
            useIgnoreObjectModify.resetIgnoreSetting()
            Return a
        End If

        Try
            Dim acBlkRef As BricscadDb.AcadBlockReference
            Dim acadDoc As BricscadApp.AcadDocument
            Dim ptIns(2) As Double
            acadDoc = acadDWG()
            ' The COM InsertBlock call loads the DWG as a block definition. The reference at the
            ' origin is deleted straight away, so only the definition remains. Any failure here
            ' returns False.
            acBlkRef = acadDoc.ModelSpace.InsertBlock(ptIns, fName, 1, 1, 1, 0)
            acBlkRef.Delete()
            a = True
        Catch ex As Exception
            a = False
        End Try
        useIgnoreObjectModify.resetIgnoreSetting()

        Return a
    End Function
    ''' <summary>
    ''' Batch form of makeSureBlockInDrawing. It scans the block table once and then loads each
    ''' requested block that was not found. Note that the names on the caller's clsAutocadBlock
    ''' objects are changed in place to upper case without ".DWG".
    ''' </summary>
    Public Shared Function makeSureBlockInDrawing(blocks As List(Of clsAutocadBlock), blockIDList As Dictionary(Of String, Teigha.DatabaseServices.ObjectId)) As Boolean
        Dim a As Boolean

        'to increase speed, resurrect a list of blocks, use another list for new blocks not yet in d.w.g.
        '   then add the missing ones

        Dim doc As Bricscad.ApplicationServices.Document
        Dim btr As Teigha.DatabaseServices.SymbolTableRecord

        Dim use2 As String
        Dim checkBlocks As New Dictionary(Of String, String)
        Dim oneBlockName As String
        Dim hasOneOrMoreBlockNamesWrong As Boolean = False
        Dim db As Teigha.DatabaseServices.Database

        ' Blank names are skipped and duplicates collapse to one key, so checkBlocks holds each
        ' distinct name still to be found.
        For Each blk In blocks
            If Trim(blk.name) <> "" Then
                blk.name = UCase(blk.name)
                blk.name = Replace(blk.name, ".DWG", "", , , vbTextCompare)
                oneBlockName = blk.name
                If checkBlocks.ContainsKey(oneBlockName) = False Then
                    checkBlocks.Add(oneBlockName, blk.name)
                End If
            End If
        Next

        db = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        Dim useIgnoreObjectModify As New clsIgnoreObjectModify

        Try
            doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            Using trans As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()

                Dim bt As Teigha.DatabaseServices.BlockTable = trans.GetObject(doc.Database.BlockTableId, Teigha.DatabaseServices.OpenMode.ForRead)


                For Each objID As Teigha.DatabaseServices.ObjectId In bt
                    btr = trans.GetObject(objID, Teigha.DatabaseServices.OpenMode.ForRead)
                    oneBlockName = UCase(btr.Name)
                    ' Every requested name found in the drawing adds its ObjectId to blockIDList
                    ' (first id wins) and leaves checkBlocks. Whatever is left afterwards is
                    ' missing.
                    If checkBlocks.ContainsKey(oneBlockName) Then
                        If blockIDList.ContainsKey(oneBlockName) = False Then
                            blockIDList.Add(oneBlockName, btr.ObjectId)
                        End If

                        checkBlocks.Remove(oneBlockName)
                    End If
                    If hasOneOrMoreBlockNamesWrong = False Then
                        If Mid(oneBlockName, 1, 1) <> "*" Then
                            hasOneOrMoreBlockNamesWrong = True
                            If blockIDList.ContainsKey(oneBlockName) = False Then
                                If blockIDList.ContainsKey(oneBlockName) = False Then
                                    blockIDList.Add(oneBlockName, btr.ObjectId)
                                End If
                            End If
                        End If
                    End If
                Next
            End Using

        Catch ex As System.Exception
        End Try

        ' Returns False when nothing was missing, and True when at least one load was tried,
        ' whether or not any load worked.
        If checkBlocks.Count = 0 Then
            a = False
            useIgnoreObjectModify.resetIgnoreSetting()
            Exit Function
        End If

        a = True

        Dim acadDoc As BricscadApp.AcadDocument
        acadDoc = acadDWG()
        Dim haveAdded As Boolean = False

        ' Blocks loaded in this loop do not add their ids to blockIDList. A missing file shows a
        ' message box and the loop moves on to the next name.
        For Each item In checkBlocks
            use2 = item.Value
            Dim fName As String = pbFixed(zdat.filePaths.commonFolder) & use2
            fName = UCase(fName)
            Dim ind As Integer = InStr(fName, ".DWG", vbTextCompare)
            If ind = 0 Then
                fName = fName & ".dwg"
            End If

            If PBFileExists(fName) = False Then
                MsgBox("Error. Unable to find block file " & fName, vbOKOnly, "Civil Site Design")
            Else
                Dim acBlkRef As BricscadDb.AcadBlockReference
                Dim ptIns(2) As Double
                Try
                    acBlkRef = acadDoc.ModelSpace.InsertBlock(ptIns, fName, 1, 1, 1, 0)
                    acBlkRef.Delete()
                    haveAdded = True
                Catch ex As Exception
                End Try
            End If
        Next

        useIgnoreObjectModify.resetIgnoreSetting()
        Return a
    End Function
    ''' <summary>
    ''' Looks up the layer by name through COM. On Error Resume Next means a name that isn't in the
    ''' Layers collection raises no error, and resetIgnoreSetting still runs.
    ''' </summary>
    Public Shared Sub setActiveLayer(layerName As String)

        Dim AcadApp As BricscadApp.AcadDocument
        Dim Layer As BricscadDb.AcadLayer
        Dim useIgnoreObjectModify As New clsIgnoreObjectModify

        AcadApp = acadDWG()
        On Error Resume Next
        Layer = AcadApp.Layers.Item(layerName)
        AcadApp.ActiveLayer = Layer
        useIgnoreObjectModify.resetIgnoreSetting()


    End Sub
    Public Shared Sub setActiveLayer(layer As BricscadDb.AcadLayer)

        Dim AcadApp As BricscadApp.AcadDocument
        AcadApp = acadDWG()
        Dim useIgnoreObjectModify As New clsIgnoreObjectModify

        AcadApp.ActiveLayer = layer
        useIgnoreObjectModify.resetIgnoreSetting()
    End Sub
    ''' <summary>
    ''' Activates the drawing window and gives its normal or maximised state again. A backspace and
    ''' a new "Command:" prompt are written, and DoEvents processes any pending window messages
    ''' before returning.
    ''' </summary>
    Public Shared Sub setFocus()
        Dim AcadApp As BricscadApp.AcadDocument
        AcadApp = acadDWG()

        AcadApp.Activate()

        If AcadApp.WindowState = BricscadDb.AcWindowState.acNorm Then
            AcadApp.WindowState = BricscadDb.AcWindowState.acNorm
        ElseIf AcadApp.WindowState = BricscadDb.AcWindowState.acMax Then
            AcadApp.WindowState = BricscadDb.AcWindowState.acMax
        End If

        Dim doc As Bricscad.ApplicationServices.Document
        Dim ed As Bricscad.EditorInput.Editor
        doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        ed = doc.Editor

        ed.WriteMessage(Chr(8))
        ed.WriteMessage(vbLf & "Command:")

        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Reverses IPS in place when its last point is nearer to pt in plan than its first, so the
    ''' list then starts at the end closest to pt. For example, a run from (0,0) to (100,0) checked
    ''' against (90,5) has dist0 ≈ 90.1 and distN ≈ 11.2, so it is reversed. Equal distances keep
    ''' the order, and an empty list throws on IPS(0).
    ''' </summary>
    Public Shared Sub checkDirection(ByRef IPS As List(Of clsPolyGeometryIP), pt As Teigha.Geometry.Point3d)
        Dim dist0 As Double, distN As Double

        dist0 = myUtility.distance(IPS(0).x, IPS(0).y, pt.X, pt.Y)

        Dim ind As Integer = IPS.Count - 1
        distN = myUtility.distance(IPS(ind).x, IPS(ind).y, pt.X, pt.Y)

        If distN < dist0 Then
            IPS.Reverse()
        End If
    End Sub
End Class

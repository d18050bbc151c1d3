' Removes drawing entities picked out by their extended data, from model space or from a named
' layout. It also erases single entities or lists of them by id or handle, clears layer lock and
' freeze flags while recording the original states, lists and registers application names, and
' intersects a line with a parabola. Each deletion routine follows the same sequence: lock the
' active document, start a transaction, open the block table record, and try each erase in its own
' Try block. It then commits, releases the lock, and calls resetIgnoreSetting on the
' clsIgnoreObjectModify it created at the start. Matching passes the entity's XData and a string
' array to getXData, then runs case-insensitive substring searches on element 2, or on indexes 30
' and up for viewports. Option Compare Text also makes every = string comparison in the file
' ignore case.
Option Compare Text
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Runtime.InteropServices
Imports Bricscad.Windows
Imports Teigha.Colors
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports BricscadApp
Imports BricscadDb
Imports Bricscad.PlottingServices


Partial Public Class clsACW

    ''' <summary>
    ''' Erases each model-space 3D solid whose xdata element 2 contains XSOLID, ignoring case. A
    ''' solid that fails to open, or has too few xdata elements, stays in place. A failure on one
    ''' entity does not stop the scan of the rest.
    ''' </summary>
    Public Shared Sub deleteSolidsFromModelSpace()

        Dim DocumentLock As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim Doc As Bricscad.ApplicationServices.Document
        Dim xdataToLookFor As String = "XSOLID"
        Dim ignoreEntities As New clsIgnoreObjectModify

        Try
            Doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            DocumentLock = Doc.LockDocument()

            Dim db As Teigha.DatabaseServices.Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database

            Try
                Dim ed As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                Using docTrans As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()
                    Dim blkTbl As BlockTable = CType(docTrans.GetObject(ed.Database.BlockTableId, OpenMode.ForRead), BlockTable)

                    ' Only model space is scanned here; entities in paper-space layouts are
                    ' handled by deleteEntitiesFromLayout.
                    Dim curBlkTblRcd As BlockTableRecord = CType(docTrans.GetObject(blkTbl(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)
                    ' The array is declared once outside the loop and refilled by getXData for
                    ' each entity. If it is still Nothing, UBound throws and the per-entity Catch
                    ' skips that entity.
                    Dim xDataOfBlock() As String
                    Using btrEnum As BlockTableRecordEnumerator = curBlkTblRcd.GetEnumerator
                        While btrEnum.MoveNext
                            Dim id As ObjectId = btrEnum.Current()
                            Try
                                Dim ent As Entity = docTrans.GetObject(id, OpenMode.ForWrite)
                                ' Under Option Compare Text the name test below ignores case when
                                ' it compares against the managed type name Solid3d.
                                Dim appname As String = ent.GetType.Name
                                'here it would check xdata name and delete object
                                If appname = "Solid3d" Then
                                    getXData(ent.XData, xDataOfBlock)
                                    ' Three elements are needed before element 2 is searched.
                                    ' Example: an array of A, B, XSOLID_01 has UBound 2, and its
                                    ' element 2 contains XSOLID, so the solid is erased.
                                    If UBound(xDataOfBlock) >= 2 Then
                                        If InStr(xDataOfBlock(2), xdataToLookFor, CompareMethod.Text) > 0 Then
                                            If ent.GetType.Name = "Viewport" Then Continue While
                                            ent.Erase()
                                        End If
                                    End If
                                Else
                                    ' Other types whose class name contains SOLID have their xdata
                                    ' read, but this branch never erases them.
                                    If InStr(UCase(ent.GetType.Name), "SOLID", CompareMethod.Text) > 0 Then
                                        Dim zzz As String = ent.GetType.Name
                                        getXData(ent.XData, xDataOfBlock)
                                    End If

                                End If
                            Catch ex As Exception
                            End Try
                        End While
                    End Using
                    ' Commit runs even if some entities failed, so every erase that succeeded is
                    ' kept.
                    docTrans.Commit()

                End Using
            Catch ex As Exception
                debugPrintException(ex)
            End Try
        Catch ex As Exception
            debugPrintException(ex)
        Finally
            ' The lock is released only if it was obtained, so a failure before LockDocument does
            ' not raise a second exception here.
            If DocumentLock IsNot Nothing Then DocumentLock.Dispose()
        End Try
        ignoreEntities.resetIgnoreSetting()
    End Sub

    ''' <summary>
    ''' Converts the handle string to an ObjectId through getObjIDFromHandle and deletes only when
    ''' that lookup returns True. A handle that cannot be resolved changes nothing.
    ''' </summary>
    Public Shared Sub deleteEntity(entID As String)
        Dim objid As Teigha.DatabaseServices.ObjectId
        If getObjIDFromHandle(entID, objid) Then deleteEntity(objid)
    End Sub
    ''' <summary>
    ''' Erases one entity in its own locked transaction. The model-space record is opened but never
    ''' used to check ownership, so any entity the transaction can open for write is erased wherever
    ''' it lives. A failure to open or erase it is swallowed without a debug print, and the
    ''' transaction still commits.
    ''' </summary>
    Public Shared Sub deleteEntity(objid As Teigha.DatabaseServices.ObjectId)
        Dim DocumentLock As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim Doc As Bricscad.ApplicationServices.Document
        Dim ignoreEntities As New clsIgnoreObjectModify
        Try
            Doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            DocumentLock = Doc.LockDocument()

            Dim db As Teigha.DatabaseServices.Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database

            Try
                Dim ed As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                Dim blkTbl As BlockTable
                Dim curBlkTblRcd As BlockTableRecord
                Using docTrans As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()
                    blkTbl = CType(docTrans.GetObject(ed.Database.BlockTableId, OpenMode.ForRead), BlockTable)

                    curBlkTblRcd = CType(docTrans.GetObject(blkTbl(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)
                    Dim xDataOfBlock() As String
                    Try
                        Dim ent As Entity = docTrans.GetObject(objid, OpenMode.ForWrite)
                        ent.Erase()
                    Catch ex As Exception
                    End Try

                    docTrans.Commit()
                End Using
                If blkTbl IsNot Nothing Then blkTbl.Dispose()
                If curBlkTblRcd IsNot Nothing Then curBlkTblRcd.Dispose()
            Catch ex As Exception
                debugPrintException(ex)
            End Try
        Catch ex As Exception
            debugPrintException(ex)
        Finally
            DocumentLock.Dispose()
        End Try
        ignoreEntities.resetIgnoreSetting()
    End Sub
    ''' <summary>
    ''' Erases every id in the list inside one lock, one transaction and one commit. An id that
    ''' cannot be opened or erased is skipped without stopping the rest. An empty list commits an
    ''' unchanged transaction.
    ''' </summary>
    Public Shared Sub deleteEntity(objid As List(Of Teigha.DatabaseServices.ObjectId))
        Dim DocumentLock As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim Doc As Bricscad.ApplicationServices.Document
        Dim ignoreEntities As New clsIgnoreObjectModify
        Try
            Doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            DocumentLock = Doc.LockDocument()

            Dim db As Teigha.DatabaseServices.Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database

            Try
                Dim ed As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                Using docTrans As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()
                    Dim blkTbl As BlockTable = CType(docTrans.GetObject(ed.Database.BlockTableId, OpenMode.ForRead), BlockTable)

                    Dim curBlkTblRcd As BlockTableRecord = CType(docTrans.GetObject(blkTbl(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)
                    Dim xDataOfBlock() As String
                    For Each id As ObjectId In objid
                        Try
                            Dim ent As Entity = docTrans.GetObject(id, OpenMode.ForWrite)
                            ent.Erase()
                        Catch ex As Exception
                        End Try
                    Next

                    docTrans.Commit()
                End Using
            Catch ex As Exception
                debugPrintException(ex)
            End Try
        Catch ex As Exception
            debugPrintException(ex)
        Finally
            DocumentLock.Dispose()
        End Try
        ignoreEntities.resetIgnoreSetting()
    End Sub
    ''' <summary>
    ''' Erases model-space entities whose xdata element 2 contains any of the keys, and returns the
    ''' layers they were on. The dictionary is keyed by the upper-cased layer name and holds the
    ''' spelling met first, so entities on Wall and WALL give one entry. Example: with keys PIPE and
    ''' DUCT, an entity with element 2 xPipe_3 on layer Pipes is erased and adds PIPES mapped to
    ''' Pipes. An empty key list erases nothing and returns an empty dictionary.
    ''' </summary>
    Public Shared Function deleteEntitiesFromModelSpaceReturnLayers(xdatakey As List(Of String)) As Dictionary(Of String, String)
        Dim DocumentLock As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim Doc As Bricscad.ApplicationServices.Document
        Dim returnval As New Dictionary(Of String, String)
        Dim ignoreEntities As New clsIgnoreObjectModify
        Try
            Doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            DocumentLock = Doc.LockDocument()

            Dim db As Teigha.DatabaseServices.Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database

            Try
                Dim ed As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                Using docTrans As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()
                    Dim blkTbl As BlockTable = CType(docTrans.GetObject(ed.Database.BlockTableId, OpenMode.ForRead), BlockTable)

                    Dim curBlkTblRcd As BlockTableRecord = CType(docTrans.GetObject(blkTbl(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)
                    Dim xDataOfBlock() As String
                    Using btrEnum As BlockTableRecordEnumerator = curBlkTblRcd.GetEnumerator
                        While btrEnum.MoveNext
                            Dim id As ObjectId = btrEnum.Current()
                            Try
                                Dim ent As Entity = docTrans.GetObject(id, OpenMode.ForWrite)
                                getXData(ent.XData, xDataOfBlock)
                                If UBound(xDataOfBlock) >= 2 Then
                                    Dim found As Boolean = False
                                    ' Stops at the first key found. This is a case-insensitive
                                    ' substring match, so a short key can match inside a longer
                                    ' tag.
                                    For Each v In xdatakey
                                        If InStr(xDataOfBlock(2), v, CompareMethod.Text) > 0 Then
                                            found = True
                                            Exit For
                                        End If
                                    Next
                                    If found Then
                                        ' Viewports are skipped before their layer is recorded, so
                                        ' a matching viewport is neither erased nor listed.
                                        If ent.GetType.Name = "Viewport" Then Continue While
                                        ' The layer is recorded before Erase. If Erase throws, the
                                        ' layer still appears in the result even though the entity
                                        ' remains.
                                        If Not returnval.ContainsKey(UCase(ent.Layer)) Then returnval.Add(UCase(ent.Layer), ent.Layer)
                                        ent.Erase()
                                    End If
                                End If
                            Catch ex As Exception
                            End Try
                        End While
                    End Using
                    docTrans.Commit()

                End Using
            Catch ex As Exception
                debugPrintException(ex)
            End Try
        Catch ex As Exception
            debugPrintException(ex)
        Finally
            DocumentLock.Dispose()
        End Try
        ignoreEntities.resetIgnoreSetting()
        ' The dictionary lives outside the Try blocks, so it is returned even if Commit threw. In
        ' that case its entries can name layers whose entities were not actually erased.
        Return returnval
    End Function
    ''' <summary>
    ''' Erases entities in the named layout's block table record that carry xDataKey in their xdata.
    ''' Viewports match on elements from the last index down to index 30; all other entities match
    ''' on element 2 only.
    ''' </summary>
    Public Shared Sub deleteEntitiesFromLayout(layOutName As String, xDataKey As String)
        Dim DocumentLock As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim Doc As Bricscad.ApplicationServices.Document
        Dim ignoreEntities As New clsIgnoreObjectModify
        Try
            Doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            DocumentLock = Doc.LockDocument()

            Dim db As Teigha.DatabaseServices.Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database

            Dim xDataOfBlock() As String
            Using docTrans As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()

                Dim myLayoutManager As LayoutManager = LayoutManager.Current
                Try

                    Dim myLayout As Teigha.DatabaseServices.Layout = CType(docTrans.GetObject(myLayoutManager.GetLayoutId(layOutName), OpenMode.ForRead), Teigha.DatabaseServices.Layout)
                    ' The layout's record is only read; each entity is opened for write on its own
                    ' below.
                    Dim curBlkTblRcd As BlockTableRecord = CType(docTrans.GetObject(myLayout.BlockTableRecordId, OpenMode.ForRead), BlockTableRecord)

                    Using btrEnum As BlockTableRecordEnumerator = curBlkTblRcd.GetEnumerator
                        While btrEnum.MoveNext
                            Dim id As ObjectId = btrEnum.Current()
                            Try
                                Dim ent As Entity = docTrans.GetObject(id, OpenMode.ForWrite)
                                getXData(ent.XData, xDataOfBlock)
                                If ent.GetType.Name = "Viewport" Then
                                    Dim xu As Integer = UBound(xDataOfBlock)
                                    ' The loop runs downward and does nothing when UBound is below
                                    ' 30. Example: UBound 33 checks indexes 33, 32, 31 and 30, and
                                    ' erases the viewport at the first index containing the key.
                                    For i = xu To 30 Step -1
                                        If InStr(xDataOfBlock(i), xDataKey, CompareMethod.Text) > 0 Then
                                            ent.Erase()
                                            Exit For
                                        End If
                                    Next
                                ElseIf UBound(xDataOfBlock) >= 2 Then
                                    ' Non-viewport entities need at least three elements and are
                                    ' matched on element 2 only.
                                    If InStr(xDataOfBlock(2), xDataKey, CompareMethod.Text) > 0 Then
                                        If ent.GetType.Name = "Viewport" Then Continue While
                                        ent.Erase()
                                    End If
                                End If
                            Catch ex As Exception
                            End Try
                        End While
                    End Using
                Catch ex As Exception
                End Try
                ' Commit runs even when the layout lookup failed and the inner Catch swallowed the
                ' error; the drawing is then left unchanged.
                docTrans.Commit()
            End Using
        Finally
            If DocumentLock IsNot Nothing Then DocumentLock.Dispose()
            ' This overload has no outer Catch, so an exception from locking the document
            ' propagates, but the reset still runs here after the lock is released.
            ignoreEntities.resetIgnoreSetting()
        End Try
    End Sub
    ''' <summary>
    ''' Works like the single-key overload but takes a list of keys. For non-viewport entities it
    ''' searches every element from index 2 to the end, not just element 2.
    ''' </summary>
    Public Shared Sub deleteEntitiesFromLayout(layOutName As String, xDataKey As List(Of String))
        Dim DocumentLock As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim Doc As Bricscad.ApplicationServices.Document
        Dim ignoreEntities As New clsIgnoreObjectModify
        Try
            Doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            DocumentLock = Doc.LockDocument()

            Dim db As Teigha.DatabaseServices.Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database

            Dim xDataOfBlock() As String
            Using docTrans As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()

                Dim myLayoutManager As LayoutManager = LayoutManager.Current
                Try

                    Dim myLayout As Teigha.DatabaseServices.Layout = CType(docTrans.GetObject(myLayoutManager.GetLayoutId(layOutName), OpenMode.ForRead), Teigha.DatabaseServices.Layout)
                    Dim curBlkTblRcd As BlockTableRecord = CType(docTrans.GetObject(myLayout.BlockTableRecordId, OpenMode.ForRead), BlockTableRecord)

                    Using btrEnum As BlockTableRecordEnumerator = curBlkTblRcd.GetEnumerator
                        While btrEnum.MoveNext
                            Dim id As ObjectId = btrEnum.Current()
                            Try
                                Dim ent As Entity = docTrans.GetObject(id, OpenMode.ForWrite)
                                getXData(ent.XData, xDataOfBlock)
                                If ent.GetType.Name = "Viewport" Then
                                    Dim xu As Integer = UBound(xDataOfBlock)
                                    ' Each index from UBound down to 30 is tried against every
                                    ' key. Exit For leaves only the key loop, so the scan goes on
                                    ' to the next index.
                                    For i = xu To 30 Step -1
                                        For Each v In xDataKey
                                            If InStr(xDataOfBlock(i), v, CompareMethod.Text) > 0 Then
                                                ent.Erase()
                                                Exit For
                                            End If
                                        Next
                                    Next
                                ElseIf UBound(xDataOfBlock) >= 2 Then
                                    For Each v In xDataKey
                                        ' Elements from index 2 onward are searched for each key.
                                        ' Exit For ends only this index loop, so the next key is
                                        ' still tried.
                                        For i2 = 2 To UBound(xDataOfBlock)
                                            If InStr(xDataOfBlock(i2), v, CompareMethod.Text) > 0 Then
                                                If ent.GetType.Name = "Viewport" Then Exit For
                                                ent.Erase()
                                                Exit For
                                            End If
                                        Next
                                    Next

                                End If

                            Catch ex As Exception

                            End Try
                        End While
                    End Using
                Catch ex As Exception

                End Try
                docTrans.Commit()
            End Using

        Finally
            DocumentLock.Dispose()

        End Try
        ' This reset sits after the Try block rather than inside Finally, so it runs only when no
        ' exception leaves the method.
        ignoreEntities.resetIgnoreSetting()
    End Sub
    ''' <summary>
    ''' Unlocks and thaws every locked or frozen layer of the active drawing through the COM layer
    ''' collection. It records each layer's original flags in the caller's dictionary, keyed by
    ''' layer name, so the caller keeps the states to put back. Layers already unlocked and thawed
    ''' are not recorded.
    ''' </summary>
    Public Shared Sub fixLayerStates(ByVal locked As Dictionary(Of String, clsCHangedLayerSTate))

        Dim lay As BricscadDb.AcadLayer
        Dim lock As Boolean
        Dim ignoreEntities As New clsIgnoreObjectModify

        Dim aCADoc As BricscadApp.AcadDocument
        aCADoc = acadDWG()
        Dim hgs As clsCHangedLayerSTate
        For Each lay In aCADoc.Layers
            Try
                ' Or evaluates both properties. Example: a layer that is only frozen is recorded
                ' with locked False and frozen True.
                If lay.Lock Or lay.Freeze Then
                    hgs = New clsCHangedLayerSTate
                    hgs.frozen = lay.Freeze
                    hgs.locked = lay.Lock
                    hgs.layerName = lay.Name
                    ' The flags are cleared before Add. If the name is already a key, Add throws
                    ' after the layer has been changed, and the earlier record is kept.
                    lay.Lock = False
                    lay.Freeze = False
                    locked.Add(lay.Name, hgs)
                End If

            Catch ex As Exception

            End Try

        Next
        ignoreEntities.resetIgnoreSetting()
    End Sub

    ''' <summary>
    ''' Returns every layer name sorted by List.Sort. Its default string comparer is culture-aware
    ''' and is not governed by Option Compare Text.
    ''' </summary>
    Public Shared Function createLayerList() As List(Of String)
        Dim aCADoc As BricscadApp.AcadDocument
        Dim lay As BricscadDb.AcadLayer
        aCADoc = acadDWG()
        Dim returnval As New List(Of String)
        For Each lay In aCADoc.Layers
            returnval.Add(lay.Name)
        Next
        returnval.Sort()
        Return returnval
    End Function
    ''' <summary>
    ''' Registers appName in the active drawing's RegAppTable if it is absent; xdata can only be
    ''' attached under a registered application name. Returns at once when no document is active. A
    ''' failure inside the transaction is swallowed without a debug print.
    ''' </summary>
    Public Shared Sub addAppName(appName As String)
        Dim DocumentLock As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim Doc As Bricscad.ApplicationServices.Document
        Doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        If Doc Is Nothing Then Exit Sub

        Try
            DocumentLock = Doc.LockDocument()

            Dim db As Teigha.DatabaseServices.Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database

            Dim ed As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            Try
                Using docTrans As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()
                    Dim tbl As Teigha.DatabaseServices.RegAppTable
                    tbl = docTrans.GetObject(db.RegAppTableId, OpenMode.ForWrite)
                    ' The Has check makes repeated calls with the same name add nothing.
                    If tbl.Has(appName) = False Then
                        Dim tblRec As New Teigha.DatabaseServices.RegAppTableRecord
                        tblRec.Name = appName
                        tbl.Add(tblRec)
                        ' The new record is added both to the table and to the transaction, so
                        ' that Commit writes it.
                        docTrans.AddNewlyCreatedDBObject(tblRec, True)

                    End If
                    docTrans.Commit()

                End Using
            Catch ex As Exception
            End Try
        Catch ex As Exception
            debugPrintException(ex)
        Finally
            DocumentLock.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Performs the same registration for a given document, which need not be the active one. That
    ''' document is the one locked.
    ''' </summary>
    Public Shared Sub addAppName(appName As String, doc As Bricscad.ApplicationServices.Document)
        Dim DocumentLock As Bricscad.ApplicationServices.DocumentLock = Nothing

        Try
            DocumentLock = doc.LockDocument()

            Dim db As Teigha.DatabaseServices.Database = doc.Database

            Dim ed As Bricscad.ApplicationServices.Document = doc
            Try
                Using docTrans As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()
                    Dim tbl As Teigha.DatabaseServices.RegAppTable
                    tbl = docTrans.GetObject(db.RegAppTableId, OpenMode.ForWrite)
                    If tbl.Has(appName) = False Then
                        Dim tblRec As New Teigha.DatabaseServices.RegAppTableRecord
                        tblRec.Name = appName
                        tbl.Add(tblRec)
                        docTrans.AddNewlyCreatedDBObject(tblRec, True)

                    End If
                    docTrans.Commit()

                End Using
            Catch ex As Exception
            End Try
        Catch ex As Exception
            debugPrintException(ex)
        Finally
            DocumentLock.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Finds where the line y = m x + cline meets the parabola y = a x^2 + b x + c by solving a x^2
    ''' + (b - m) x + (c - cline) = 0. Each root is shifted by ipshift and appended to xvals if
    ''' inBetweenWithTolerance accepts it against leftx and rightx with tolerance 0.001.
    ''' </summary>
    Public Shared Sub lineIntersectParabola(a As Double, b As Double, c As Double, m As Double, cline As Double, leftx As Double, rightx As Double, ipshift As Double, xvals As List(Of Double))
        Dim newb As Double
        Dim newc As Double
        Dim di As Double
        Dim newx As Double
        newb = b - m
        newc = c - cline
        ' a is the divisor below. With a = 0, Double division gives infinity or NaN rather than
        ' raising an exception.
        di = (newb ^ 2) - (4 * a * newc)
        ' A zero or negative discriminant exits without adding anything, so a line tangent to the
        ' parabola yields no point.
        If di <= 0 Then Exit Sub
        di = Math.Sqrt(di)
        ' Example: a = 1, b = 0, c = 0, m = 0, cline = 4 gives discriminant 16 and roots -2 and 2.
        ' With ipshift 10 the candidates are 8 and 12, and leftx and rightx are compared in those
        ' shifted values. When a is positive this first root is the smaller one, so kept roots
        ' arrive in ascending order.
        newx = ipshift + (-newb - di) / (2 * a)
        If inBetweenWithTolerance(newx, leftx, rightx, 0.001) Then xvals.Add(newx)


        newx = ipshift + (-newb + di) / (2 * a)
        If inBetweenWithTolerance(newx, leftx, rightx, 0.001) Then xvals.Add(newx)

    End Sub

    ''' <summary>
    ''' Wraps the single layout name in a one-item list and delegates to the list overload.
    ''' </summary>
    Public Shared Function returnallViewports(layouts As String) As List(Of clsARDViewport)
        Dim laylist As New List(Of String)
        laylist.Add(layouts)
        Return returnallViewports(laylist)
    End Function
End Class

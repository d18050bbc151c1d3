' Indexes the entities of the active drawing by the strings this program stores in their extended
' data. It then draws, looks up, highlights, intersects, deletes and saves those entities as keyed
' groups. Entities are filed in myBucketsOfEntitites under the part of the key before the first
' \G#@ separator, either by scanning one space of the drawing or by the draw and add methods as
' they create entities; myEntities is a second index from entity handle back to the owning bucket.
' The scan, draw, add and delete methods fill a layer-state list, lock the active document and
' work inside one transaction. Afterwards they dispose the lock, pass the list to
' clsACW.lockedStatusRestore and call resetIgnoreSetting. saveENtities writes bucket contents and
' readEntitiesFromNod reads them back, through a text file or clsEntityDictionary as
' drawObjectSaveMethod selects.
Option Compare Text

Imports Teigha.Geometry
Imports Teigha.GraphicsInterface
Imports Teigha.DatabaseServices

Imports System.Windows

Imports ARDTable
Imports RoadsDrainsCommunicator

Public Class clsAutocadEntities
    '** holds all entities from current acad drawing.
    '**** holding data 
    Public useCurrentPaperSpace As Boolean
    ''' <summary>
    ''' When not blank, names the layout whose block record the scan, draw, add and explode methods
    ''' use; useCurrentPaperSpace chooses between paper space and model space only when this is
    ''' blank or spaces. The lookup and delete methods such as firstLineForTable, deleteKey and
    ''' maxMin ignore it and go by useCurrentPaperSpace alone.
    ''' </summary>
    Public layOutName As String
    Public loadedfile As String
    Public actualLayoutname As String
    ''' <summary>
    ''' Only index 1 is used. New stores _A_A there, addAppName registers it in the drawing's
    ''' application table, and it is the group name that scanDrawing reads and explodetitle writes.
    ''' </summary>
    Dim appNames(1) As String
    ''' <summary>
    ''' One bucket per key. scanDrawing and drawSetOutObjectsRoutine key it by the part of the
    ''' extended-data string before the first \G#@ separator, and drawWithDictionary keys it by
    ''' createdictionaryKey. A Dictionary built without a comparer matches keys case-sensitively, so
    ''' Option Compare Text does not merge abc and ABC into one bucket.
    ''' </summary>
    Private myBucketsOfEntitites As New Dictionary(Of String, clsAutocadARDApplication)
    ''' <summary>
    ''' Set to True at the end of scanForEntitiesDict, whether or not its scan raised an error.
    ''' </summary>
    Public alreadyScanned As Boolean
    ''' <summary>
    ''' Reverse index from an entity's handle value to the bucket that owns it.
    ''' addnewBucketsObjIDToIndex and indexBucketsForEntities fill it, clearEntities empties it, and
    ''' containsENtity and returnbucket read it.
    ''' </summary>
    Private myEntities As New Dictionary(Of Long, clsAutocadARDApplication)
    ''' <summary>
    ''' Working value. setExtendedData writes the key parts after the first one here,
    ''' drawWithDictionary clears it, and in both cases it is copied straight into the bucket's
    ''' extendedDataForAdd before any entity is added.
    ''' </summary>
    Public Property extendedData As String
    ''' <summary>
    ''' Names the save target: filename builds the file name from it, and the NOD branches pass it
    ''' to clsEntityDictionary.
    ''' </summary>
    Public dictionaryName As String
    ''' <summary>
    ''' Set by drawSetOutObjectsRoutine, drawWithDictionary, addEntities and deleteKey(keys).
    ''' saveENtities writes nothing while it is False and clears it before writing.
    ''' </summary>
    Private hasbeenedited As Boolean
    ''' <summary>
    ''' Snapshot of every entity in the scanned space, keyed by handle value. scanForEntitiesDict
    ''' replaces it on each call, and checkEntitiesAtStartUp hands it to each bucket.
    ''' </summary>
    Public entitiesList As Dictionary(Of Long, clsTalriLor)

    Public Function bucketCount() As Integer
        Return myBucketsOfEntitites.Count
    End Function
    ''' <summary>
    ''' Builds one clsLayoutText0 per bucket whose key contains LS1|, reading three numbers from the
    ''' key's |-separated fields and taking the bucket's first block. returnXYBlocks later fills in
    ''' each insert's position by opening that block through objid.myObjId, so the two are called in
    ''' that order.
    ''' </summary>
    Public Function returnInsertBlocks() As clsLayoutText1
        Dim layoutBlocks As New clsLayoutText1
        For Each bucketEntry In myBucketsOfEntitites
            ' InStr without a compare argument follows Option Compare Text, so the marker matches
            ' in any letter case and anywhere in the key, not only at its start.
            If InStr(bucketEntry.Key, "LS1|") > 0 Then
                Dim insertItem As New clsLayoutText0
                Dim keyParts() As String = Split(bucketEntry.Key, "|")
                ' Fields 1 to 3 after splitting on |. For the key LS1|12|3|4, roadID is 12,
                ' profileID 3 and pageNum 4. Val reads a leading number, so a field such as 7a
                ' gives 7 and a non-numeric field gives 0. A key with fewer than three |
                ' separators raises an index error here.
                insertItem.roadID = CInt(Val(keyParts(1)))
                insertItem.profileID = CInt(Val(keyParts(2)))
                insertItem.pageNum = CInt(Val(keyParts(3)))
                insertItem.objid = bucketEntry.Value.returnFirstBlock()
                layoutBlocks.inserts.Add(insertItem)
            End If
        Next
        Return layoutBlocks
    End Function

#Region "scan the drawing"
    ''' <summary>
    ''' Records every layer that is frozen or locked into the caller's dictionary, keyed by layer
    ''' name, then thaws and unlocks it so entities on it can be edited. deleteXDATA,
    ''' controlPlanDIsplayNOGOOD, deleteKey, maxMin and getvcprofiledetailsinsertpoint call it
    ''' before their transaction and pass the same dictionary to clsACW.lockedStatusRestore
    ''' afterwards.
    ''' </summary>
    Public Sub layerOffAndFrozenList(ByRef locked As Dictionary(Of String, clsCHangedLayerSTate))
        ' Works through the COM document object obtained from clsACW.acadDWG rather than the
        ' managed database used elsewhere in this class.
        Dim acDoc As BricscadApp.AcadDocument = clsACW.acadDWG
        Dim aclayers As BricscadDb.AcadLayers = acDoc.Layers
        Dim acLayer As BricscadDb.AcadLayer
        Dim c As clsCHangedLayerSTate


        For Each acLayer In aclayers
            ' A layer that is both frozen and locked gets one entry with both flags set; layers
            ' with neither state are left out of the dictionary.
            If acLayer.Freeze = True Or acLayer.Lock = True Then
                c = New clsCHangedLayerSTate
                c.layerName = acLayer.Name
                c.frozen = acLayer.Freeze
                c.locked = acLayer.Lock
                ' Dictionary.Add raises an error if the name is already present, so the dictionary
                ' should arrive empty; every caller in this class passes a new one.
                locked.Add(acLayer.Name, c)
                ' Both flags were copied into the entry above before being changed here, so the
                ' entry keeps the layer's original state.
                acLayer.Lock = False
                acLayer.Freeze = False
            End If
        Next

    End Sub
    ''' <summary>
    ''' Adds to the buckets from the drawing. Every entity in the chosen space whose _A_A
    ''' extended-data group holds strings is added to a bucket, once per string. Buckets already
    ''' present are looked up and added to; this method does not clear them first.
    ''' </summary>
    Public Sub scanDrawing()
        If (Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument Is Nothing) Then Return
        Dim db As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        ' Registers _A_A if the drawing lacks it before anything else; addAppName takes and
        ' releases its own document lock.
        addAppName()
        Dim document, doc1 As Bricscad.ApplicationServices.Document
        Dim ocount As Integer
        Dim lockedList As New Dictionary(Of String, clsCHangedLayerSTate)
        ' clsACW.fixLayerStates fills lockedList. The same list goes to clsACW.lockedStatusRestore
        ' after the lock is disposed, so the two calls bracket all work on the drawing.
        clsACW.fixLayerStates(lockedList)
        Dim doc As Bricscad.ApplicationServices.Document
        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing
        ' Created before the lock is taken; its resetIgnoreSetting is called only after the layer
        ' states have been restored at the end.
        Dim io As New clsIgnoreObjectModify
        Try
            doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            dl1 = doc.LockDocument()
            Try

                document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument


                Using trans As Transaction = db.TransactionManager.StartTransaction()
                    Dim block As BlockTable = trans.GetObject(document.Database.BlockTableId, OpenMode.ForRead)
                    Dim record As BlockTableRecord
                    ' Space selection shared by the scan methods. A layOutName that is not blank
                    ' after Trim picks that layout's block record when the layout dictionary holds
                    ' it; otherwise useCurrentPaperSpace picks paper space or model space.
                    If Trim(layOutName) <> "" Then
                        Dim dict3 As DBDictionary = trans.GetObject(document.Database.LayoutDictionaryId, OpenMode.ForRead)
                        If dict3.Contains(layOutName) Then
                            Dim ID As ObjectId = dict3.GetAt(layOutName)
                            Dim layoutItem As Layout = trans.GetObject(ID, OpenMode.ForRead)
                            record = trans.GetObject(layoutItem.BlockTableRecordId, OpenMode.ForWrite)
                        End If
                    Else
                        If useCurrentPaperSpace Then
                            record = trans.GetObject(block(BlockTableRecord.PaperSpace), OpenMode.ForRead)
                        Else
                            record = trans.GetObject(block(BlockTableRecord.ModelSpace), OpenMode.ForRead)
                        End If
                    End If
                    ocount = 0
                    For Each ide As ObjectId In record
                        Dim ent As Entity = trans.GetObject(ide, OpenMode.ForRead)


                        ' XData is Nothing for an entity with no extended data, and such entities
                        ' are passed over.
                        Dim resBuf As ResultBuffer = ent.XData
                        If resBuf Is Nothing Then
                        Else
                            Dim iot As System.Collections.IEnumerator
                            iot = resBuf.GetEnumerator()
                            Dim iotag As Boolean = False
                            Dim tgname As String
                            ' Reads the entity's extended data in order. Only strings inside the
                            ' "_A_A" group are read; the groups of other applications, before or
                            ' after it, are passed over.
                            While (iot.MoveNext())
                                Dim td As TypedValue = CType(iot.Current, TypedValue)
                                If (td.TypeCode = DxfCode.ExtendedDataRegAppName) Then
                                    tgname = (td.Value).ToString
                                    iotag = (tgname = "_A_A")
                                End If
                                If (td.TypeCode = 1000) And iotag Then
                                    Dim result As String = CStr(td.Value)
                                    ' Splits on the literal four-character separator \G#@. The
                                    ' first part is the bucket key; the rest is kept with the
                                    ' entity as its extra data.
                                    Dim results() As String = Split(result, "\G#@")
                                    If InStr(results(0), "XR-S2", CompareMethod.Text) > 0 Then
                                    End If
                                    Dim thebucket As clsAutocadARDApplication
                                    ' Lookups use the dictionary's case-sensitive comparer, so
                                    ' keys that differ only in letter case make separate buckets.
                                    If myBucketsOfEntitites.ContainsKey(results(0)) Then
                                        thebucket = myBucketsOfEntitites.Item(results(0))
                                    Else
                                        thebucket = New clsAutocadARDApplication
                                        myBucketsOfEntitites.Add(results(0), thebucket)
                                    End If

                                    ' Extra data is built from the parts after the key: K gives
                                    ' "", K\G#@a gives a, and K\G#@a\G#@b gives a\G#@b\G#@ with a
                                    ' separator after each part. setExtendedData builds the same
                                    ' string for the draw and add methods, so scanned and newly
                                    ' drawn entities carry matching values.
                                    If UBound(results) = 0 Then
                                        thebucket.add(ent, "")
                                    ElseIf UBound(results) = 1 Then
                                        thebucket.add(ent, results(1))
                                    Else
                                        Dim sb As New Text.StringBuilder
                                        Dim ab As Integer
                                        For ab = 1 To UBound(results)
                                            sb.Append(results(ab))
                                            sb.Append("\G#@")
                                        Next
                                        thebucket.add(ent, sb.ToString)
                                    End If

                                End If


                            End While

                        End If

                    Next
                    trans.Commit()
                End Using


            Catch ex As Exception
                ' An error stops the scan where it is. Entities added to buckets before it stay
                ' there, and the error goes to modStandardRoutines.debugPrintException without
                ' being raised again.
                modStandardRoutines.debugPrintException(ex)
            End Try
        Finally
            ' Disposing the lock in Finally releases the document even when the scan fails.
            dl1.Dispose()
        End Try

        ' Layer states are restored only after the transaction has closed and the lock has been
        ' released.
        clsACW.lockedStatusRestore(lockedList)
        io.resetIgnoreSetting()
    End Sub

    ''' <summary>
    ''' Highlights or unhighlights every entity whose extended data has a tagName group that holds
    ''' at least one string. This is called once per matching string, which is harmless when repeated.
    ''' </summary>
    Public Sub scanDrawingHighlightTag(tagName As String, tagsetting As Boolean)
        If (Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument Is Nothing) Then Return
        Dim db As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        addAppName()
        Dim document, doc1 As Bricscad.ApplicationServices.Document
        Dim ocount As Integer
        Dim lockedList As New Dictionary(Of String, clsCHangedLayerSTate)
        clsACW.fixLayerStates(lockedList)
        Dim doc As Bricscad.ApplicationServices.Document
        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim io As New clsIgnoreObjectModify
        Try
            doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            dl1 = doc.LockDocument()
            Try

                document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument


                Using trans As Transaction = db.TransactionManager.StartTransaction()
                    Dim block As BlockTable = trans.GetObject(document.Database.BlockTableId, OpenMode.ForRead)
                    Dim record As BlockTableRecord
                    If Trim(layOutName) <> "" Then
                        Dim dict3 As DBDictionary = trans.GetObject(document.Database.LayoutDictionaryId, OpenMode.ForRead)
                        If dict3.Contains(layOutName) Then
                            Dim ID As ObjectId = dict3.GetAt(layOutName)
                            Dim layoutItem As Layout = trans.GetObject(ID, OpenMode.ForRead)
                            record = trans.GetObject(layoutItem.BlockTableRecordId, OpenMode.ForWrite)
                        End If
                    Else
                        If useCurrentPaperSpace Then
                            record = trans.GetObject(block(BlockTableRecord.PaperSpace), OpenMode.ForRead)
                        Else
                            record = trans.GetObject(block(BlockTableRecord.ModelSpace), OpenMode.ForRead)
                        End If
                    End If
                    ocount = 0
                    For Each ide As ObjectId In record
                        Dim ent As Entity = trans.GetObject(ide, OpenMode.ForRead)


                        Dim resBuf As ResultBuffer = ent.XData
                        If resBuf Is Nothing Then
                        Else
                            Dim iot As System.Collections.IEnumerator
                            iot = resBuf.GetEnumerator()
                            Dim iotag As Boolean = False
                            Dim tgname As String
                            While (iot.MoveNext())
                                Dim td As TypedValue = CType(iot.Current, TypedValue)
                                ' The comparison follows Option Compare Text, so it ignores letter
                                ' case. The flag stays set for every value that follows until the
                                ' next application name starts another group.
                                If (td.TypeCode = DxfCode.ExtendedDataRegAppName) Then
                                    tgname = (td.Value).ToString
                                    iotag = (tgname = tagName)
                                End If
                                If (td.TypeCode = 1000) And iotag Then
                                    If tagsetting Then
                                        ' Highlight and Unhighlight only change how the entity is
                                        ' shown, so the entity opened for read is enough; an
                                        ' entity with several strings in the group is highlighted
                                        ' once per string.
                                        ent.Highlight()
                                    Else
                                        ent.Unhighlight()
                                    End If
                                End If


                            End While

                        End If

                    Next
                    trans.Commit()
                End Using


            Catch ex As Exception
                modStandardRoutines.debugPrintException(ex)
            End Try
        Finally
            dl1.Dispose()
        End Try

        clsACW.lockedStatusRestore(lockedList)
        io.resetIgnoreSetting()
    End Sub
    ''' <summary>
    ''' Collects one clsTags per string in each entity's tagName extended-data group and appends
    ''' them to tags, which is not cleared first. Each entry holds the string, the entity's layer
    ''' and the X and Y of its first grip point.
    ''' </summary>
    Public Sub scanDrawingReturnTagTexts(tagName As String, tags As List(Of clsTags))
        If (Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument Is Nothing) Then Return
        Dim db As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        addAppName()
        Dim document, doc1 As Bricscad.ApplicationServices.Document
        Dim ocount As Integer
        Dim lockedList As New Dictionary(Of String, clsCHangedLayerSTate)
        clsACW.fixLayerStates(lockedList)
        Dim doc As Bricscad.ApplicationServices.Document
        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim gripPts As New Point3dCollection
        Dim DummyIntg1 As New IntegerCollection
        Dim DummyIntg2 As New IntegerCollection
        Dim io As New clsIgnoreObjectModify
        Try
            doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            dl1 = doc.LockDocument()
            Try

                document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument


                Using trans As Transaction = db.TransactionManager.StartTransaction()
                    Dim block As BlockTable = trans.GetObject(document.Database.BlockTableId, OpenMode.ForRead)
                    Dim record As BlockTableRecord
                    If Trim(layOutName) <> "" Then
                        Dim dict3 As DBDictionary = trans.GetObject(document.Database.LayoutDictionaryId, OpenMode.ForRead)
                        If dict3.Contains(layOutName) Then
                            Dim ID As ObjectId = dict3.GetAt(layOutName)
                            Dim layoutItem As Layout = trans.GetObject(ID, OpenMode.ForRead)
                            record = trans.GetObject(layoutItem.BlockTableRecordId, OpenMode.ForWrite)
                        End If
                    Else
                        If useCurrentPaperSpace Then
                            record = trans.GetObject(block(BlockTableRecord.PaperSpace), OpenMode.ForRead)
                        Else
                            record = trans.GetObject(block(BlockTableRecord.ModelSpace), OpenMode.ForRead)
                        End If
                    End If
                    ocount = 0
                    For Each ide As ObjectId In record
                        Dim ent As Entity = trans.GetObject(ide, OpenMode.ForRead)


                        Dim resBuf As ResultBuffer = ent.XData
                        If resBuf Is Nothing Then
                        Else
                            Dim iot As System.Collections.IEnumerator
                            iot = resBuf.GetEnumerator()
                            Dim iotag As Boolean = False
                            Dim tgname As String
                            While (iot.MoveNext())
                                Dim td As TypedValue = CType(iot.Current, TypedValue)
                                If (td.TypeCode = DxfCode.ExtendedDataRegAppName) Then
                                    tgname = (td.Value).ToString
                                    iotag = (tgname = tagName)
                                End If
                                If (td.TypeCode = 1000) And iotag Then
                                    Dim tg As New clsTags
                                    ' New collections are made for each string, so gripPts(0)
                                    ' comes from this entity and not from an earlier GetGripPoints
                                    ' call.
                                    gripPts = New Point3dCollection
                                    DummyIntg1 = New Global.Teigha.Geometry.IntegerCollection
                                    DummyIntg2 = New Global.Teigha.Geometry.IntegerCollection
                                    ent.GetGripPoints(gripPts, DummyIntg1, DummyIntg2)
                                    ' Entities that report no grip points contribute nothing, even
                                    ' when they are tagged.
                                    If gripPts.Count > 0 Then
                                        tg.x = gripPts(0).X
                                        tg.y = gripPts(0).Y
                                        ' An entity with two strings in the group is listed twice,
                                        ' at the same point with different text.
                                        tg.tagText = (td.Value).ToString
                                        tg.layer = ent.Layer
                                        tags.Add(tg)
                                    End If

                                End If


                            End While

                        End If

                    Next
                    trans.Commit()
                End Using


            Catch ex As Exception
                modStandardRoutines.debugPrintException(ex)
            End Try
        Finally
            dl1.Dispose()
        End Try

        clsACW.lockedStatusRestore(lockedList)
        io.resetIgnoreSetting()
    End Sub
    ''' <summary>
    ''' Lets each bucket check its entities against entitiesList, the handle snapshot built by
    ''' scanForEntitiesDict, then drops every bucket whose totalcount is 0 after the check.
    ''' entitiesList must be set before this runs, as it is passed to every bucket.
    ''' </summary>
    Public Sub checkEntitiesAtStartUp()
        Dim deleteKeys As New List(Of String)
        For Each tag In myBucketsOfEntitites
            tag.Value.checkEntitites(entitiesList)
            If tag.Value.totalcount = 0 Then deleteKeys.Add(tag.Key)
        Next
        ' Removal happens in a second loop because removing from a Dictionary while For Each walks
        ' it raises an error.
        For Each s In deleteKeys
            myBucketsOfEntitites.Remove(s)
        Next
    End Sub
    ''' <summary>
    ''' Lists entities of the chosen space into selectedItems by tag, by layer or by both, as
    ''' selectionMode says. A tag is the first string of the _A_T extended-data group, found by
    ''' checkTag. layerlist entries are exact layer names or prefixes ending in *.
    ''' </summary>
    Public Sub scanDrawingReturnTagTextsAndLayers(tagName As String, layerlist As List(Of String), selectionMode As modEnums.taggedselection, selectedItems As List(Of clsTags))
        If (Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument Is Nothing) Then Return
        Dim db As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        addAppName()
        Dim document, doc1 As Bricscad.ApplicationServices.Document
        Dim ocount As Integer
        Dim lockedList As New Dictionary(Of String, clsCHangedLayerSTate)
        Dim doc As Bricscad.ApplicationServices.Document
        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim layerPrefix As String
        Dim position As Integer
        Dim starlist As New List(Of clsdeletestar)
        Dim star As clsdeletestar
        ' With layersonly and no layers nothing can match, so the method leaves before
        ' clsACW.fixLayerStates is called and there are no layer states to restore.
        If selectionMode = taggedselection.layersonly Then
            If layerlist.Count = 0 Then Return
        End If
        clsACW.fixLayerStates(lockedList)
        Dim layerListNoStar As New List(Of String)
        For Each n In layerlist
            ' Only the text before the first * is kept, so ROAD* and ROAD*X both give the prefix
            ' ROAD. An entry that starts with * gives a blank prefix and is dropped, so * alone
            ' matches no layer.
            position = InStr(n, "*")
            If position > 0 Then
                layerPrefix = Mid(n, 1, position - 1)
                If Trim(layerPrefix) <> "" Then
                    star = New clsdeletestar(layerPrefix)
                    starlist.Add(star)
                End If
            Else
                ' Exact names are upper-cased here, and each entity's layer is upper-cased before
                ' lookup. As a result List.Contains, which compares exactly, matches in any letter
                ' case.
                layerListNoStar.Add(UCase(n))
            End If
        Next

        Dim io As New clsIgnoreObjectModify
        Try
            doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            dl1 = doc.LockDocument()

            Try

                document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument


                Using trans As Transaction = db.TransactionManager.StartTransaction()
                    Dim block As BlockTable = trans.GetObject(document.Database.BlockTableId, OpenMode.ForRead)
                    Dim record As BlockTableRecord
                    If Trim(layOutName) <> "" Then
                        Dim dict3 As DBDictionary = trans.GetObject(document.Database.LayoutDictionaryId, OpenMode.ForRead)
                        If dict3.Contains(layOutName) Then
                            Dim ID As ObjectId = dict3.GetAt(layOutName)
                            Dim layoutItem As Layout = trans.GetObject(ID, OpenMode.ForRead)
                            record = trans.GetObject(layoutItem.BlockTableRecordId, OpenMode.ForWrite)
                        End If
                    Else
                        If useCurrentPaperSpace Then
                            record = trans.GetObject(block(BlockTableRecord.PaperSpace), OpenMode.ForRead)
                        Else
                            record = trans.GetObject(block(BlockTableRecord.ModelSpace), OpenMode.ForRead)
                        End If
                    End If
                    ocount = 0
                    For Each ide As ObjectId In record
                        Dim ent As Entity = trans.GetObject(ide, OpenMode.ForRead)

                        Dim addItem As Boolean = False
                        Dim tagText As String = ""
                        Dim resBuf As ResultBuffer = ent.XData
                        ' tagsANDSelLayers takes entities that are tagged or on a listed layer.
                        ' untaggedOnLayers takes untagged ones on a listed layer, and layersonly
                        ' takes any on a listed layer. tagsandlayers takes tagged ones on a listed
                        ' layer, and tagsonly takes any tagged one. A tag of only spaces counts as
                        ' untagged in every mode.
                        Select Case selectionMode
                            Case taggedselection.tagsANDSelLayers
                                If resBuf Is Nothing Then

                                Else
                                    tagText = checkTag(resBuf, "_A_T")
                                    ' A blank tag counts as no tag, and the entity falls through
                                    ' to the layer test below.
                                    If Trim(tagText) <> "" Then addItem = True
                                End If
                                If Not addItem Then
                                    Dim checklayer As String = UCase(ent.Layer)
                                    If layerListNoStar.Contains(checklayer) Then
                                        addItem = True
                                        tagText = checkTag(resBuf, "_A_T")
                                    Else
                                        ' Prefix test: layer Road-Kerb becomes ROAD-KERB, whose
                                        ' first four characters equal the prefix ROAD, so it
                                        ' matches. Option Compare Text makes the = comparison
                                        ' ignore letter case, and a layer shorter than the prefix
                                        ' is skipped before Mid is used.
                                        Dim checkLength As Integer = Len(checklayer)
                                        For Each s In starlist
                                            If checkLength >= s.length Then
                                                If Mid(checklayer, 1, s.length) = s.prefix Then
                                                    addItem = True
                                                    tagText = checkTag(resBuf, "_A_T")
                                                    Exit For
                                                End If
                                            End If
                                        Next
                                    End If
                                End If
                            ' Same layer test as above. The tag is read only so that tagged
                            ' entities can be dropped just after.
                            Case taggedselection.untaggedOnLayers
                                Dim checklayer As String = UCase(ent.Layer)
                                If layerListNoStar.Contains(checklayer) Then
                                    addItem = True
                                    tagText = checkTag(resBuf, "_A_T")
                                Else
                                    Dim checkLength As Integer = Len(checklayer)
                                    For Each s In starlist
                                        If checkLength >= s.length Then
                                            If Mid(checklayer, 1, s.length) = s.prefix Then
                                                addItem = True
                                                tagText = checkTag(resBuf, "_A_T")
                                                Exit For
                                            End If
                                        End If
                                    Next

                                End If
                                ' A matched entity that carries a tag is skipped by moving to the
                                ' next entity, so only untagged ones on the listed layers remain.
                                If addItem Then
                                    If Trim(tagText) <> "" Then
                                        Continue For
                                    End If
                                End If
                            ' The tag is read for reporting only; tagged and untagged entities on
                            ' the listed layers are both taken.
                            Case modEnums.taggedselection.layersonly
                                Dim checklayer As String = UCase(ent.Layer)
                                If layerListNoStar.Contains(checklayer) Then
                                    addItem = True
                                    tagText = checkTag(resBuf, "_A_T")
                                Else
                                    Dim checkLength As Integer = Len(checklayer)
                                    For Each s In starlist
                                        If checkLength >= s.length Then
                                            If Mid(checklayer, 1, s.length) = s.prefix Then
                                                addItem = True
                                                tagText = checkTag(resBuf, "_A_T")
                                                Exit For
                                            End If
                                        End If
                                    Next

                                End If
                            ' Entities with extended data but no non-blank _A_T tag are skipped
                            ' here. An entity with no extended data at all passes this first test
                            ' and is then judged by layer alone, with an empty tagText.
                            Case modEnums.taggedselection.tagsandlayers
                                If resBuf Is Nothing Then

                                Else
                                    tagText = checkTag(resBuf, "_A_T")
                                    If Trim(tagText) = "" Then Continue For
                                End If

                                Dim checklayer As String = UCase(ent.Layer)
                                If layerListNoStar.Contains(checklayer) Then
                                    addItem = True
                                    tagText = checkTag(resBuf, "_A_T")
                                Else
                                    Dim checkLength As Integer = Len(checklayer)
                                    For Each s In starlist
                                        If checkLength >= s.length Then
                                            If Mid(checklayer, 1, s.length) = s.prefix Then
                                                addItem = True
                                                tagText = checkTag(resBuf, "_A_T")
                                                Exit For
                                            End If
                                        End If
                                    Next

                                End If
                            ' Layers play no part here: any entity with a non-blank tag is taken.
                            Case modEnums.taggedselection.tagsonly
                                If resBuf Is Nothing Then
                                    Continue For
                                Else
                                    tagText = checkTag(resBuf, "_A_T")
                                    If Trim(tagText) = "" Then Continue For
                                    addItem = True
                                End If
                        End Select

                        If addItem Then
                            Dim selitem As New clsTags
                            selitem.tagText = tagText
                            selitem.layer = ent.Layer
                            ' Bounds is nullable. An entity without extents, such as an infinite
                            ' construction line, is listed with an empty ext.
                            If ent.Bounds.HasValue Then selitem.ext = ent.Bounds.Value
                            ' GetType.Name gives the class name without its namespace.
                            ' intersectitems compares objectType with both the full and the short
                            ' alignment name, and only the short one can match items built here.
                            selitem.objectType = ent.GetType.Name
                            selitem.objectID = ide
                            Dim o As BricscadDb.AcadEntity
                            ' The handle is read from the COM object behind the managed entity.
                            o = ent.AcadObject
                            selitem.objectHandle = o.Handle
                            selectedItems.Add(selitem)
                        End If

                    Next
                    trans.Commit()
                End Using


            Catch ex As Exception
                modStandardRoutines.debugPrintException(ex)
            End Try
        Finally
            dl1.Dispose()
        End Try

        clsACW.lockedStatusRestore(lockedList)
        io.resetIgnoreSetting()
    End Sub
    ''' <summary>
    ''' Replaces entitiesList with one clsTalriLor per entity in the chosen space, holding its
    ''' ObjectId and keyed by handle value, and marks the object as scanned. checkEntitiesAtStartUp
    ''' uses the result.
    ''' </summary>
    Public Sub scanForEntitiesDict()
        If (Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument Is Nothing) Then Return
        Dim db As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        addAppName()
        Dim document, doc1 As Bricscad.ApplicationServices.Document
        Dim ocount As Integer
        Dim lockedList As New Dictionary(Of String, clsCHangedLayerSTate)
        clsACW.fixLayerStates(lockedList)
        Dim doc As Bricscad.ApplicationServices.Document
        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim io As New clsIgnoreObjectModify
        ' The old list is replaced before the document is locked, so a failed scan leaves a
        ' partial or empty list rather than the previous one.
        entitiesList = New Dictionary(Of Long, clsTalriLor)
        Dim ardEntity As clsTalriLor
        Try
            doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            dl1 = doc.LockDocument()
            Try
                document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                Using trans As Transaction = db.TransactionManager.StartTransaction()
                    Dim block As BlockTable = trans.GetObject(document.Database.BlockTableId, OpenMode.ForRead)
                    Dim record As BlockTableRecord
                    If Trim(layOutName) <> "" Then
                        Dim dict3 As DBDictionary = trans.GetObject(document.Database.LayoutDictionaryId, OpenMode.ForRead)
                        If dict3.Contains(layOutName) Then
                            Dim ID As ObjectId = dict3.GetAt(layOutName)
                            Dim layoutItem As Layout = trans.GetObject(ID, OpenMode.ForRead)
                            record = trans.GetObject(layoutItem.BlockTableRecordId, OpenMode.ForWrite)
                        End If
                    Else
                        If useCurrentPaperSpace Then
                            record = trans.GetObject(block(BlockTableRecord.PaperSpace), OpenMode.ForRead)
                        Else
                            record = trans.GetObject(block(BlockTableRecord.ModelSpace), OpenMode.ForRead)
                        End If
                    End If
                    ocount = 0
                    Dim maxHandle As Long = 0
                    Dim minHandle As Long = 0
                    If record Is Nothing Then
                        Debug.Print("block is nothing")
                    Else
                        For Each ide As ObjectId In record
                            Dim ent As Entity = trans.GetObject(ide, OpenMode.ForRead)
                            ardEntity = New clsTalriLor
                            ardEntity.myObjId = ide
                            ' Handle values are unique within one database, so Add does not meet a
                            ' duplicate key.
                            ardEntity.handle = ent.Handle.Value
                            maxHandle = Math.Max(maxHandle, ardEntity.handle)
                            minHandle = Math.Min(minHandle, ardEntity.handle)
                            entitiesList.Add(ardEntity.handle, ardEntity)
                        Next
                    End If

                    trans.Commit()
                End Using


            Catch ex As Exception

            End Try

        Finally
            dl1.Dispose()
        End Try
        clsACW.lockedStatusRestore(lockedList)
        io.resetIgnoreSetting()
        ' Set even when the empty Catch above swallowed an error, so it records that a scan ran,
        ' not that it finished.
        alreadyScanned = True

    End Sub
    ''' <summary>
    ''' For every selected item in setting, intersects its entity with each stored section line. It
    ''' appends one clsTagsIntersection per crossing point to that section's taggedpts.
    ''' setting.clearIntersectData runs first, before the document is locked.
    ''' </summary>
    Public Sub intersectitems(setting As clsfrmxsectplotlayers23)
        If (Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument Is Nothing) Then Return
        Dim db As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database

        addAppName()

        Dim document, doc1 As Bricscad.ApplicationServices.Document
        Dim ocount As Integer
        Dim lockedList As New Dictionary(Of String, clsCHangedLayerSTate)
        clsACW.fixLayerStates(lockedList)
        Dim doc As Bricscad.ApplicationServices.Document
        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing

        Dim star As String
        Dim position As Integer
        Dim starlist As New List(Of clsdeletestar)
        Dim star2 As clsdeletestar
        Dim acadplane As New Teigha.Geometry.Plane
        setting.clearIntersectData()
        Dim thornPoint As System.IntPtr
        Dim a3dpoint As System.IntPtr
        Dim io As New clsIgnoreObjectModify
        Dim alignment As String = "Autodesk.Civil.DatabaseServices.Alignment"
        Try
            doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            dl1 = doc.LockDocument()
            Try
                ' One Line object is reused for every section by moving its end points. It is
                ' never added to the database and is disposed after the loops.
                Dim thisLine As New Teigha.DatabaseServices.Line

                document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

                Using trans As Transaction = db.TransactionManager.StartTransaction()
                    Dim block As BlockTable = trans.GetObject(document.Database.BlockTableId, OpenMode.ForRead)
                    Dim space As BlockTableRecord
                    If Trim(layOutName) <> "" Then
                        Dim dict3 As DBDictionary = trans.GetObject(document.Database.LayoutDictionaryId, OpenMode.ForRead)
                        If dict3.Contains(layOutName) Then
                            Dim ID As ObjectId = dict3.GetAt(layOutName)
                            Dim layoutItem As Layout = trans.GetObject(ID, OpenMode.ForRead)
                            space = trans.GetObject(layoutItem.BlockTableRecordId, OpenMode.ForWrite)
                        End If
                    Else
                        If useCurrentPaperSpace Then
                            space = trans.GetObject(block(BlockTableRecord.PaperSpace), OpenMode.ForRead)

                        Else
                            space = trans.GetObject(block(BlockTableRecord.ModelSpace), OpenMode.ForRead)
                        End If
                    End If
                    ocount = 0
                    Dim a As Double
                    Dim b As Double
                    Dim at As Double
                    Dim bt As Double
                    Dim adj As Double
                    Dim opp As Double
                    Dim asection As clsSectionWidth
                    Dim tgIntersect As clsTagsIntersection
                    For Each tag In setting.selectedItems
                        Dim ide As ObjectId = tag.objectID
                        Dim ent As Entity = trans.GetObject(ide, OpenMode.ForRead)
                        Dim isalignment As Boolean = False
                        ' objectType comes from GetType.Name in
                        ' scanDrawingReturnTagTextsAndLayers, which yields the short name, so the
                        ' comparison with Alignment is the one that matches those items.
                        If tag.objectType = alignment Or tag.objectType = "Alignment" Then isalignment = True
                        ' Sections are taken from index 1 upward, so the entry at index 0 is never
                        ' intersected.
                        For n = 1 To setting.storedSections.dataList.Count - 1
                            ' returnOffsetCoords fills the variables passed to it. Only at, bt,
                            ' adj and opp are used, as the start and end of the section line at z
                            ' = 0.
                            setting.storedSections.dataList(n).returnOffsetCoords(a, b, at, bt, adj, opp)
                            thisLine.StartPoint = New Point3d(at, bt, 0)
                            thisLine.EndPoint = New Point3d(adj, opp, 0)
                            Dim points As New Point3dCollection
                            Try
                                ' OnBothOperands keeps only points that lie on both the entity and
                                ' the finite section line. An entity type that cannot be
                                ' intersected raises an error that is swallowed, leaving points
                                ' empty.
                                ent.IntersectWith(thisLine, Intersect.OnBothOperands, acadplane, points, thornPoint, a3dpoint)
                            Catch
                            End Try
                            If points.Count > 0 Then
                                asection = setting.storedSections.dataList(n)
                                For Each pt3 In points
                                    Dim p3 As Point3d = CType(pt3, Point3d)
                                    tgIntersect = New clsTagsIntersection

                                    tgIntersect.tagclass = tag
                                    tgIntersect.xint = p3.X
                                    tgIntersect.yint = p3.Y
                                    tgIntersect.isalignment = isalignment
                                    If isalignment Then
                                    End If
                                    ' A section line crossing an entity twice gives two records
                                    ' for the same tag in this section.
                                    asection.taggedpts.Add(tgIntersect)
                                Next
                            End If
                        Next
                    Next
                    thisLine.Dispose()
                    trans.Commit()
                End Using


            Catch ex As Exception
                modStandardRoutines.debugPrintException(ex)
            End Try
        Finally
            dl1.Dispose()
        End Try

        clsACW.lockedStatusRestore(lockedList)
        io.resetIgnoreSetting()

    End Sub
    ''' <summary>
    ''' Same intersection as the other overload, but over dataList and dataClass.selectedItems. It
    ''' resets each section's taggedpts itself instead of calling clearIntersectData.
    ''' </summary>
    Public Sub intersectitems(dataList As List(Of IComputeRoadCoords), dataClass As clsGenericLayers)
        If (Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument Is Nothing) Then Return
        Dim db As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database

        addAppName()

        Dim document, doc1 As Bricscad.ApplicationServices.Document
        Dim ocount As Integer
        Dim lockedList As New Dictionary(Of String, clsCHangedLayerSTate)
        clsACW.fixLayerStates(lockedList)
        Dim doc As Bricscad.ApplicationServices.Document
        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing

        Dim star As String
        Dim position As Integer
        Dim starlist As New List(Of clsdeletestar)
        Dim star2 As clsdeletestar
        Dim acadplane As New Teigha.Geometry.Plane
        Dim thornPoint As System.IntPtr
        Dim a3dpoint As System.IntPtr
        Dim io As New clsIgnoreObjectModify
        Dim asection As clsSectionWidth
        ' Each item from index 1 is assigned to a clsSectionWidth variable, so items must be
        ' clsSectionWidth instances. This loop is outside the Try blocks, so a wrong type raises
        ' an error to the caller before the document is locked.
        For t = 1 To dataList.Count - 1
            asection = dataList(t)
            asection.taggedpts = New List(Of clsTagsIntersection)
        Next

        Dim alignment As String = "Autodesk.Civil.DatabaseServices.Alignment"
        Try
            doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            dl1 = doc.LockDocument()
            Try
                Dim thisLine As New Teigha.DatabaseServices.Line

                document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

                Using trans As Transaction = db.TransactionManager.StartTransaction()
                    Dim block As BlockTable = trans.GetObject(document.Database.BlockTableId, OpenMode.ForRead)
                    Dim space As BlockTableRecord
                    If Trim(layOutName) <> "" Then
                        Dim dict3 As DBDictionary = trans.GetObject(document.Database.LayoutDictionaryId, OpenMode.ForRead)
                        If dict3.Contains(layOutName) Then
                            Dim ID As ObjectId = dict3.GetAt(layOutName)
                            Dim layoutItem As Layout = trans.GetObject(ID, OpenMode.ForRead)
                            space = trans.GetObject(layoutItem.BlockTableRecordId, OpenMode.ForWrite)
                        End If
                    Else
                        If useCurrentPaperSpace Then
                            space = trans.GetObject(block(BlockTableRecord.PaperSpace), OpenMode.ForRead)

                        Else
                            space = trans.GetObject(block(BlockTableRecord.ModelSpace), OpenMode.ForRead)
                        End If
                    End If
                    ocount = 0
                    Dim a As Double
                    Dim b As Double
                    Dim at As Double
                    Dim bt As Double
                    Dim adj As Double
                    Dim opp As Double

                    Dim tgIntersect As clsTagsIntersection
                    For Each tag In dataClass.selectedItems
                        Dim ide As ObjectId = tag.objectID
                        Dim ent As Entity = trans.GetObject(ide, OpenMode.ForRead)
                        Dim isalignment As Boolean = False
                        If tag.objectType = alignment Or tag.objectType = "Alignment" Then isalignment = True
                        For n = 1 To dataList.Count - 1
                            dataList(n).returnOffsetCoords(a, b, at, bt, adj, opp)
                            thisLine.StartPoint = New Point3d(at, bt, 0)
                            thisLine.EndPoint = New Point3d(adj, opp, 0)
                            Dim points As New Point3dCollection
                            Try
                                ent.IntersectWith(thisLine, Intersect.OnBothOperands, acadplane, points, thornPoint, a3dpoint)
                            Catch
                            End Try
                            If points.Count > 0 Then
                                asection = dataList(n)
                                For Each pt3 In points
                                    Dim p3 As Point3d = CType(pt3, Point3d)
                                    tgIntersect = New clsTagsIntersection

                                    tgIntersect.tagclass = tag
                                    tgIntersect.xint = p3.X
                                    tgIntersect.yint = p3.Y
                                    tgIntersect.isalignment = isalignment
                                    If isalignment Then
                                    End If
                                    asection.taggedpts.Add(tgIntersect)
                                Next
                            End If
                        Next
                    Next
                    thisLine.Dispose()
                    trans.Commit()
                End Using


            Catch ex As Exception
                modStandardRoutines.debugPrintException(ex)
            End Try
        Finally
            dl1.Dispose()
        End Try

        clsACW.lockedStatusRestore(lockedList)
        io.resetIgnoreSetting()

    End Sub
    ''' <summary>
    ''' Returns the first 1000-code string inside the tagname group of the extended data. It returns
    ''' "" for Nothing, for no tagname group, or for no string in it.
    ''' Callers treat "" the same as untagged.
    ''' </summary>
    Public Function checkTag(resBuf As ResultBuffer, tagname As String) As String
        'this returns the tag test if the resbuf holds the taglabel.
        If resBuf Is Nothing Then Return ""
        Dim iot As System.Collections.IEnumerator
        iot = resBuf.GetEnumerator()
        Dim iotag As Boolean = False
        While (iot.MoveNext())
            Dim td As TypedValue = CType(iot.Current, TypedValue)
            If (td.TypeCode = DxfCode.ExtendedDataRegAppName) Then
                ' The comparison follows Option Compare Text, so a group named _a_t matches _A_T.
                iotag = ((td.Value).ToString = tagname)
            End If
            If (td.TypeCode = 1000) And iotag Then
                Return (td.Value).ToString
            End If
        End While
        Return ""
    End Function
    ''' <summary>
    ''' Fills the one application name the class registers and scans for; index 0 is never read.
    ''' </summary>
    Public Sub New()
        appNames(1) = "_A_A"
    End Sub
#End Region
    ''' <summary>
    ''' Returns the dictionary itself, not a copy, so changes made by the caller show up in this
    ''' object's handle index.
    ''' </summary>
    Public Function returnEntitiesDictionary() As Dictionary(Of Long, clsAutocadARDApplication)
        Return myEntities
    End Function
    ''' <summary>
    ''' Returns the live bucket dictionary; adding or removing through it changes what every method
    ''' here sees.
    ''' </summary>
    Public Function returnEntitiesDictBucket() As Dictionary(Of String, clsAutocadARDApplication)
        Return myBucketsOfEntitites
    End Function
    ''' <summary>
    ''' Passes the ObjectId to the bucket stored under xdataKey, and an unknown key does nothing.
    ''' The key must be the bucket key, the part before any \G#@ separator, as the lookup is exact.
    ''' </summary>
    Public Sub deleteLineObjectID(xdataKey As String, objectID As ObjectId)
        If myBucketsOfEntitites.ContainsKey(xdataKey) Then
            Dim bucket As clsAutocadARDApplication = myBucketsOfEntitites.Item(xdataKey)
            bucket.deleteLineObjectID(objectID)
        Else

        End If
    End Sub
    ''' <summary>
    ''' Asks the bucket under xDataKey to add its lines to lineList inside a transaction, passing
    ''' True as the third argument where returnLineEntries passes False. An unknown key returns
    ''' before the document is locked.
    ''' </summary>
    Public Sub firstLineForTable(xDataKey As String, lineList As List(Of clsAutocadLine))
        Dim thisDoc As Bricscad.ApplicationServices.Document
        Dim bucket As clsAutocadARDApplication


        Try
            ' Item raises KeyNotFoundException for a missing key; catching it is how an unknown
            ' key is detected here.
            bucket = myBucketsOfEntitites.Item(xDataKey)
        Catch ex As Exception
            Return
        End Try

        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim io As New clsIgnoreObjectModify
        Try
            Try
                thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                dl1 = thisDoc.LockDocument

                Try
                    thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

                    Using trans As Transaction = thisDoc.TransactionManager.StartTransaction()
                        Dim block As BlockTable = trans.GetObject(thisDoc.Database.BlockTableId, OpenMode.ForWrite)
                        Dim space As BlockTableRecord
                        If useCurrentPaperSpace Then
                            space = trans.GetObject(block(BlockTableRecord.PaperSpace), OpenMode.ForWrite)

                        Else
                            space = trans.GetObject(block(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                        End If

                        Try

                            ' An error from the bucket is swallowed and the transaction still
                            ' commits, so lineList may hold only some lines.
                            bucket.returnLines(lineList, trans, True)
                        Catch ex As Exception
                        End Try



                        trans.Commit()
                    End Using


                Catch ex As Exception
                End Try

            Catch ex As Exception
                modStandardRoutines.debugPrintException(ex)
            End Try
        Finally
            dl1.Dispose()
        End Try
        io.resetIgnoreSetting()
    End Sub
    ''' <summary>
    ''' Sets textItem to what the bucket under xDataKey returns from returnfirsttext. It stays
    ''' Nothing when the key is unknown, when the bucket holds no text, or when reading fails.
    ''' </summary>
    Public Sub returnXYText(xDataKey As String, ByRef textItem As clsAutocadEntityReturn)
        ' Cleared first so every early return leaves the caller with Nothing rather than a value
        ' from before the call.
        textItem = Nothing
        Dim thisDoc As Bricscad.ApplicationServices.Document
        Dim bucket As clsAutocadARDApplication
        Try
            bucket = myBucketsOfEntitites.Item(xDataKey)
        Catch ex As Exception
            Return
        End Try
        ' An empty bucket is detected without locking the document.
        If bucket.textcount = 0 Then Return
        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim io As New clsIgnoreObjectModify
        Try
            Try
                thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                dl1 = thisDoc.LockDocument

                Try
                    thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

                    Using trans As Transaction = thisDoc.TransactionManager.StartTransaction()
                        Dim block As BlockTable = trans.GetObject(thisDoc.Database.BlockTableId, OpenMode.ForWrite)
                        Dim space As BlockTableRecord
                        If useCurrentPaperSpace Then
                            space = trans.GetObject(block(BlockTableRecord.PaperSpace), OpenMode.ForWrite)

                        Else
                            space = trans.GetObject(block(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                        End If
                        Try
                            textItem = bucket.returnfirsttext(trans)
                        Catch ex As Exception

                        End Try
                        trans.Commit()
                    End Using

                Catch ex As Exception

                End Try
            Catch ex As Exception
                modStandardRoutines.debugPrintException(ex)
            End Try
        Finally
            dl1.Dispose()
        End Try
        io.resetIgnoreSetting()
    End Sub
    ''' <summary>
    ''' Reads one entity of a bucket the caller already holds, chosen by entityType: T calls
    ''' returnText, B returnBlock and P returnPoly. Any other code, or an error, leaves textItem
    ''' Nothing.
    ''' </summary>
    Public Sub returnNoXEntity(bucket As clsAutocadARDApplication, entity As clsTalriLor, ByRef textItem As clsAutocadEntityReturn, entityType As String)

        textItem = Nothing

        Dim thisDoc As Bricscad.ApplicationServices.Document
        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim io As New clsIgnoreObjectModify
        Try
            Try
                thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                dl1 = thisDoc.LockDocument

                Try
                    thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

                    Using trans As Transaction = thisDoc.TransactionManager.StartTransaction()
                        Dim block As BlockTable = trans.GetObject(thisDoc.Database.BlockTableId, OpenMode.ForWrite)
                        Dim space As BlockTableRecord
                        If useCurrentPaperSpace Then
                            space = trans.GetObject(block(BlockTableRecord.PaperSpace), OpenMode.ForWrite)

                        Else
                            space = trans.GetObject(block(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                        End If


                        Try
                            ' Select Case on strings follows Option Compare Text, so lower-case t,
                            ' b and p select the same branches.
                            Select Case entityType
                                Case "T"
                                    textItem = bucket.returnText(trans, entity)
                                Case "B"
                                    textItem = bucket.returnBlock(trans, entity)
                                Case "P"
                                    textItem = bucket.returnPoly(trans, entity)
                            End Select
                        Catch ex As Exception

                        End Try
                        trans.Commit()

                    End Using

                Catch ex As Exception

                End Try
            Catch ex As Exception
                modStandardRoutines.debugPrintException(ex)
            End Try
        Finally
            dl1.Dispose()
        End Try
        io.resetIgnoreSetting()

    End Sub
    ''' <summary>
    ''' Works like returnXYText, but for the bucket's first polyline. blockItem stays Nothing when
    ''' the key is unknown, when polyCount is 0, or when reading fails.
    ''' </summary>
    Public Sub returnXYPoly(xDataKey As String, ByRef blockItem As clsAutocadEntityReturn)
        blockItem = Nothing
        Dim thisDoc As Bricscad.ApplicationServices.Document
        Dim bucket As clsAutocadARDApplication
        Try
            bucket = myBucketsOfEntitites.Item(xDataKey)
        Catch ex As Exception
            Return
        End Try
        If bucket.polyCount = 0 Then Return
        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim io As New clsIgnoreObjectModify
        Try
            Try
                thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                dl1 = thisDoc.LockDocument

                Try

                    thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

                    Using trans As Transaction = thisDoc.TransactionManager.StartTransaction()
                        Dim block As BlockTable = trans.GetObject(thisDoc.Database.BlockTableId, OpenMode.ForWrite)
                        Dim space As BlockTableRecord
                        If useCurrentPaperSpace Then
                            space = trans.GetObject(block(BlockTableRecord.PaperSpace), OpenMode.ForWrite)

                        Else
                            space = trans.GetObject(block(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                        End If
                        Try
                            blockItem = bucket.returnfirstPoly(trans)
                        Catch ex As Exception
                        End Try

                        trans.Commit()
                    End Using

                Catch ex As Exception

                End Try


            Catch ex As Exception
                modStandardRoutines.debugPrintException(ex)
            End Try
        Finally
            dl1.Dispose()
        End Try
        io.resetIgnoreSetting()

    End Sub
    ''' <summary>
    ''' Fills insertPoint.x and insertPoint.y of each insert with the position of the block
    ''' reference behind its objid, normally in the list returnInsertBlocks built.
    ''' </summary>
    Public Sub returnXYBlocks(blocks As clsLayoutText1)
        Dim acadblock As Teigha.DatabaseServices.BlockReference
        Dim thisDoc As Bricscad.ApplicationServices.Document
        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim io As New clsIgnoreObjectModify
        Try
            Try
                thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                dl1 = thisDoc.LockDocument

                Try

                    thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

                    Using trans As Transaction = thisDoc.TransactionManager.StartTransaction()
                        Dim block As BlockTable = trans.GetObject(thisDoc.Database.BlockTableId, OpenMode.ForWrite)
                        Dim space As BlockTableRecord
                        If useCurrentPaperSpace Then
                            space = trans.GetObject(block(BlockTableRecord.PaperSpace), OpenMode.ForWrite)

                        Else
                            space = trans.GetObject(block(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                        End If
                        ' One Try covers the whole loop, so the first insert that fails stops the
                        ' rest. Inserts before it keep their new positions, and the transaction is
                        ' still committed.
                        Try
                            For Each t As clsLayoutText0 In blocks.inserts

                                ' The third argument False means an erased reference is not
                                ' opened; opening one raises an error, which stops the loop.
                                acadblock = trans.GetObject(t.objid.myObjId, OpenMode.ForRead, False)
                                t.insertPoint.x = acadblock.Position.X
                                t.insertPoint.y = acadblock.Position.Y

                            Next

                        Catch ex As Exception
                        End Try

                        trans.Commit()
                    End Using


                Catch ex As Exception

                End Try
            Catch ex As Exception
                modStandardRoutines.debugPrintException(ex)
            End Try
        Finally
            dl1.Dispose()
        End Try
        io.resetIgnoreSetting()

    End Sub
    ''' <summary>
    ''' Returns the first block of the bucket under xDataKey through blockItem. It stays Nothing
    ''' when the key is unknown, when blockcount is 0, or when reading fails.
    ''' </summary>
    Public Sub returnXYBlock(xDataKey As String, ByRef blockItem As clsAutocadEntityReturn)
        blockItem = Nothing
        Dim thisDoc As Bricscad.ApplicationServices.Document
        Dim bucket As clsAutocadARDApplication
        Try
            bucket = myBucketsOfEntitites.Item(xDataKey)
        Catch ex As Exception
            Return
        End Try
        If bucket.blockcount = 0 Then Return
        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim io As New clsIgnoreObjectModify
        Try
            Try
                thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                dl1 = thisDoc.LockDocument

                Try

                    thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

                    Using trans As Transaction = thisDoc.TransactionManager.StartTransaction()
                        Dim block As BlockTable = trans.GetObject(thisDoc.Database.BlockTableId, OpenMode.ForWrite)
                        Dim space As BlockTableRecord
                        If useCurrentPaperSpace Then
                            space = trans.GetObject(block(BlockTableRecord.PaperSpace), OpenMode.ForWrite)

                        Else
                            space = trans.GetObject(block(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                        End If
                        Try
                            blockItem = bucket.returnFirstBlock(trans)
                        Catch ex As Exception
                        End Try

                        trans.Commit()
                    End Using


                Catch ex As Exception

                End Try



            Catch ex As Exception
                modStandardRoutines.debugPrintException(ex)
            End Try
        Finally
            dl1.Dispose()
        End Try
        io.resetIgnoreSetting()

    End Sub
    ''' <summary>
    ''' Same as firstLineForTable except for the False passed to returnLines. This method does not
    ''' clear lineList before the call.
    ''' </summary>
    Public Sub returnLineEntries(xDataKey As String, lineList As List(Of clsAutocadLine))
        Dim thisDoc As Bricscad.ApplicationServices.Document
        Dim bucket As clsAutocadARDApplication
        Try
            bucket = myBucketsOfEntitites.Item(xDataKey)
        Catch ex As Exception
            Return
        End Try

        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim io As New clsIgnoreObjectModify
        Try
            Try
                thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                dl1 = thisDoc.LockDocument

                Try
                    thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

                    Using trans As Transaction = thisDoc.TransactionManager.StartTransaction()
                        Dim block As BlockTable = trans.GetObject(thisDoc.Database.BlockTableId, OpenMode.ForWrite)
                        Dim space As BlockTableRecord
                        If useCurrentPaperSpace Then
                            space = trans.GetObject(block(BlockTableRecord.PaperSpace), OpenMode.ForWrite)

                        Else
                            space = trans.GetObject(block(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                        End If


                        Try

                            bucket.returnLines(lineList, trans, False)

                        Catch ex As Exception

                        End Try

                        trans.Commit()
                    End Using


                Catch ex As Exception

                End Try

            Catch ex As Exception
                modStandardRoutines.debugPrintException(ex)
            End Try
        Finally
            dl1.Dispose()
        End Try
        io.resetIgnoreSetting()
    End Sub

    ''' <summary>
    ''' Returns the bucket's returnPolyIDForHatch result without opening the drawing. An unknown key
    ''' gives the default ObjectId, since Nothing in a function returning a structure is that type's
    ''' default value.
    ''' </summary>
    Public Function returnFirstPoly(xdatakey As String) As ObjectId
        Dim thisDoc As Bricscad.ApplicationServices.Document
        Dim bucket As clsAutocadARDApplication
        Try
            bucket = myBucketsOfEntitites.Item(xdatakey)
        Catch ex As Exception

            Return Nothing
        End Try
        Return bucket.returnPolyIDForHatch
    End Function
    ''' <summary>
    ''' Explodes the first block of each bucket named in titleBlockXData into separate entities in
    ''' the chosen space. Each new entity is tagged with _A_A and the bucket name, then the block is
    ''' erased and the bucket dropped. Names not in the dictionary are skipped.
    ''' </summary>
    Public Sub explodetitle(titleBlock As String, titleBlockXData As List(Of String))
        Dim bucket As clsAutocadARDApplication
        Dim thisDoc As Bricscad.ApplicationServices.Document
        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim io As New clsIgnoreObjectModify
        Try
            Try
                thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                dl1 = thisDoc.LockDocument

                Try

                    thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

                    Using trans As Transaction = thisDoc.TransactionManager.StartTransaction()
                        Dim block As BlockTable = trans.GetObject(thisDoc.Database.BlockTableId, OpenMode.ForWrite)
                        Dim space As BlockTableRecord
                        If Trim(layOutName) <> "" Then
                            Dim dict3 As DBDictionary = trans.GetObject(thisDoc.Database.LayoutDictionaryId, OpenMode.ForRead)
                            If dict3.Contains(layOutName) Then
                                Dim ID As ObjectId = dict3.GetAt(layOutName)
                                Dim layoutItem As Layout = trans.GetObject(ID, OpenMode.ForRead)
                                space = trans.GetObject(layoutItem.BlockTableRecordId, OpenMode.ForWrite)
                            End If
                        Else
                            If useCurrentPaperSpace Then
                                space = trans.GetObject(block(BlockTableRecord.PaperSpace), OpenMode.ForWrite)
                            Else
                                space = trans.GetObject(block(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                            End If
                        End If

                        For Each bucketName In titleBlockXData


                            If myBucketsOfEntitites.ContainsKey(bucketName) = True Then
                                bucket = myBucketsOfEntitites.Item(bucketName)
                                Try
                                    Dim tID As ObjectId
                                    ' returnFirstBlock fills tID and returns whether a block was
                                    ' found; buckets without one are left alone.
                                    If bucket.returnFirstBlock(tID) Then
                                        Dim acadblock As Teigha.DatabaseServices.BlockReference = trans.GetObject(tID, OpenMode.ForWrite)
                                        Dim dbObjCollection As New DBObjectCollection
                                        ' Explode fills the collection with new objects that are
                                        ' not yet in the database; the block reference itself is
                                        ' not changed by it.
                                        acadblock.Explode(dbObjCollection)

                                        For Each dbObj As DBObject In dbObjCollection


                                            If (TypeOf dbObj Is Entity) Then
                                                ' Only entities are kept. Each is appended to the
                                                ' space and then registered with the transaction, in
                                                ' that order, before its extended data is set.
                                                Dim eID = space.AppendEntity(CType(dbObj, Entity))

                                                trans.AddNewlyCreatedDBObject(dbObj, True)

                                                ' The string is the bucket name alone, with no \G#@
                                                ' part, so a later scanDrawing files these entities
                                                ' under the same key with empty extra data. _A_A
                                                ' must already be registered; the scan methods do
                                                ' that through addAppName, but this method does not
                                                ' call it.
                                                dbObj.XData = New Teigha.DatabaseServices.ResultBuffer(New Teigha.DatabaseServices.TypedValue(DxfCode.ExtendedDataRegAppName, "_A_A"), New Teigha.DatabaseServices.TypedValue(DxfCode.ExtendedDataAsciiString, bucketName))


                                            End If


                                        Next
                                        Try
                                            ' The bucket is dropped before the reference is
                                            ' erased, so the new entities belong to no bucket
                                            ' until the drawing is scanned again.
                                            myBucketsOfEntitites.Remove(bucketName)
                                            acadblock.Erase()
                                        Catch a As Exception
                                        End Try
                                    End If


                                Catch ex As Exception

                                End Try
                            Else

                            End If
                        Next



                        trans.Commit()
                    End Using


                Catch ex As Exception
                End Try

            Catch ex As Exception
                modStandardRoutines.debugPrintException(ex)
            End Try
        Finally
            dl1.Dispose()
        End Try
        io.resetIgnoreSetting()
    End Sub

#Region "from dictionary collection"

    ''' <summary>
    ''' Calls drawSetOutObjectsRoutine up to 20 times, sleeping 20 ms after each False, so it waits
    ''' at most 400 ms in total besides drawing time. The failure is printed only after the last
    ''' try.
    ''' </summary>
    Public Sub drawSetOutObjects(objectsToPlot As List(Of clsMyObjectCollection))
        'main point drawing routine
        For n = 1 To 20
            If drawSetOutObjectsRoutine(objectsToPlot) Then Return
            System.Threading.Thread.Sleep(20)
        Next
        Debug.Print("Unable to draw")
    End Sub
    ''' <summary>
    ''' Draws each collection in objectsToPlot into the chosen space and files the new entities in
    ''' the bucket named by its setOutXData key. It then adds viewports for collections that ask for
    ''' one. Returns False only when an error reaches the outer Catch, such as a failure getting the
    ''' active document or its lock. Errors inside the transaction are swallowed and still count as
    ''' success.
    ''' </summary>
    Public Function drawSetOutObjectsRoutine(objectsToPlot As List(Of clsMyObjectCollection)) As Boolean

        Dim thisDoc As Bricscad.ApplicationServices.Document
        Dim dictionaryKey As String
        Dim dictionarydata As clsMyObjectCollection

        Dim defaultOD As Teigha.DatabaseServices.LineWeight = LineWeight.ByLayer
        Dim highlight As Boolean = False

        Dim lockedList As New Dictionary(Of String, clsCHangedLayerSTate)
        Dim scannedFalseLockedList As New Dictionary(Of String, clsCHangedLayerSTate)

        Dim io As New clsIgnoreObjectModify
        Dim result As Boolean = True
        ' Marked edited before anything is drawn, so saveENtities writes even if drawing fails.
        hasbeenedited = True
        If objectsToPlot.Count > 0 Then
            Dim blocks As New Dictionary(Of String, String)
            ' Block names from every collection that updates blocks are upper-cased and gathered
            ' once each, so Kerb and KERB become one entry handed to makeSureBlockInDrawing.
            For Each n In objectsToPlot
                If n.updateBlock Then

                    For Each b In n.blocks

                        Dim p As String = UCase(b.name)

                        If Not blocks.ContainsKey(p) Then blocks.Add(p, p)
                    Next
                End If
            Next
            If blocks.Count >= 1 Then
                Dim newobject As New clsMyObjectCollection
                For Each b In blocks
                    Dim s As New clsAutocadBlock
                    s.name = b.Key
                    newobject.blocks.Add(s)
                Next
                ' zdat.blockIDList is replaced with a new dictionary, passed to
                ' clsACW.makeSureBlockInDrawing and later handed to every addblock call. A second
                ' makeSureBlockInDrawing call is made when the first returns True.
                zdat.blockIDList = New Dictionary(Of String, ObjectId)
                Dim bX = clsACW.makeSureBlockInDrawing(newobject.blocks, zdat.blockIDList)
                If bX Then
                    bX = clsACW.makeSureBlockInDrawing(newobject.blocks, zdat.blockIDList)
                End If
            End If
        End If
        For Each dictionarydata In objectsToPlot

            ' Each collection adds the layers it uses to scannedFalseLockedList. lockedStatusStore
            ' receives both dictionaries, and lockedList is the one passed to lockedStatusRestore
            ' at the end.
            dictionarydata.findAllLayersUsed(scannedFalseLockedList)
        Next

        ' check if locked and store setting

        clsACW.lockedStatusStore(scannedFalseLockedList, lockedList)


        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing

        Try
            thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            dl1 = thisDoc.LockDocument

            Try

                thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                Dim uselessEntities As New List(Of Entity)

                Using trans As Transaction = thisDoc.TransactionManager.StartTransaction()
                    Dim block As BlockTable = trans.GetObject(thisDoc.Database.BlockTableId, OpenMode.ForWrite)
                    Dim space As BlockTableRecord
                    If Trim(layOutName) <> "" Then
                        Dim dict3 As DBDictionary = trans.GetObject(thisDoc.Database.LayoutDictionaryId, OpenMode.ForRead)
                        If dict3.Contains(layOutName) Then
                            Dim ID As ObjectId = dict3.GetAt(layOutName)
                            Dim layoutItem As Layout = trans.GetObject(ID, OpenMode.ForRead)
                            space = trans.GetObject(layoutItem.BlockTableRecordId, OpenMode.ForWrite)
                        End If
                    Else
                        If useCurrentPaperSpace Then
                            space = trans.GetObject(block(BlockTableRecord.PaperSpace), OpenMode.ForWrite)
                        Else
                            space = trans.GetObject(block(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                        End If
                    End If

                    For Each artist In objectsToPlot
                        ' Deleted collections are passed over entirely, both for drawing and for
                        ' viewports.
                        If artist.isDeleted Then Continue For
                        dictionarydata = artist


                        dictionaryKey = artist.setOutXData
                        ' The first \G#@ part is the bucket key, as in scanDrawing. The whole key,
                        ' separators included, is what the add methods receive.
                        Dim results() As String = Split(dictionaryKey, "\G#@")
                        Dim thebucket As clsAutocadARDApplication
                        If myBucketsOfEntitites.ContainsKey(results(0)) Then
                            thebucket = myBucketsOfEntitites.Item(results(0))

                        Else

                            thebucket = New clsAutocadARDApplication
                            myBucketsOfEntitites.Add(results(0), thebucket)

                        End If

                        ' setExtendedData turns the remaining parts into extendedData, which is
                        ' copied into the bucket at once, before any entity is added.
                        setExtendedData(results)
                        thebucket.extendedDataForAdd = extendedData
                        thebucket.zeroCounters(dictionarydata)

                        ' Each add call runs only when its update flag is set. All of them share
                        ' this transaction and space, the offsets xTrans and yTrans, and the
                        ' uselessEntities list.
                        If dictionarydata.updateLines Then
                            thebucket.addLines(dictionaryKey, dictionarydata.lines, trans, space, highlight, defaultOD, dictionarydata.xTrans, dictionarydata.yTrans, uselessEntities)
                        End If
                        If dictionarydata.updatePolyLines Then
                            thebucket.addPolyLines(dictionaryKey, dictionarydata.polylines, trans, space, highlight, defaultOD, dictionarydata.xTrans, dictionarydata.yTrans, uselessEntities)
                        End If
                        If dictionarydata.updateArcs Then
                            thebucket.addarcs(dictionaryKey, dictionarydata.arcs, trans, space, highlight, defaultOD, dictionarydata.xTrans, dictionarydata.yTrans, uselessEntities)
                        End If
                        If dictionarydata.updateText Then
                            ' Text and mtext are given ByLayer directly; the other kinds get
                            ' defaultOD, which is also ByLayer here.
                            thebucket.addtext(dictionaryKey, dictionarydata.text, trans, space, highlight, LineWeight.ByLayer, dictionarydata.xTrans, dictionarydata.yTrans, uselessEntities)
                        End If
                        If dictionarydata.updateBlock Then

                            thebucket.addblock(dictionaryKey, dictionarydata.blocks, trans, space, highlight, defaultOD, zdat.blockIDList, dictionarydata.xTrans, dictionarydata.yTrans, block, uselessEntities)

                        End If
                        If dictionarydata.updatePoints Then
                            thebucket.addPoints(dictionaryKey, dictionarydata.points3d, trans, space, highlight, dictionarydata.xTrans, dictionarydata.yTrans, uselessEntities)
                        End If
                        If dictionarydata.updateSolids Then
                            thebucket.addsolids(dictionaryKey, dictionarydata.solids, trans, space, highlight, defaultOD, dictionarydata.xTrans, dictionarydata.yTrans, uselessEntities)
                        End If



                        If dictionarydata.updateface Then
                            thebucket.addfaces(dictionaryKey, dictionarydata.faces, trans, space, highlight, defaultOD, dictionarydata.xTrans, dictionarydata.yTrans, uselessEntities)
                        End If
                        If dictionarydata.updateEllipse Then
                            thebucket.addellipse(dictionaryKey, dictionarydata.ellipsess, trans, space, highlight, defaultOD, dictionarydata.xTrans, dictionarydata.yTrans, uselessEntities)
                        End If
                        If dictionarydata.updateMtext Then
                            thebucket.addMtext(dictionaryKey, dictionarydata.mText, trans, space, highlight, LineWeight.ByLayer, dictionarydata.xTrans, dictionarydata.yTrans, uselessEntities)
                        End If
                        If dictionarydata.update3DPoly Then
                            thebucket.add3dPolyLines(dictionaryKey, dictionarydata.polyLine3D, trans, space, highlight, defaultOD, dictionarydata.xTrans, dictionarydata.yTrans, uselessEntities)
                        End If

                    Next

                    ' All collections are drawn in this one transaction. An error before this
                    ' commit discards every collection's entities at once, while buckets created
                    ' on the way stay in the dictionary.
                    trans.Commit()

                End Using

                ' Objects the add methods put in uselessEntities are disposed only after the
                ' transaction has closed.
                For Each ue In uselessEntities
                    If ue IsNot Nothing Then ue.Dispose()
                Next
                ' A collection that describes a viewport (drawViewport) gets it in the layout, its
                ' corner moved as the collection's entities are; one made there before (its handle)
                ' is updated.
                If Trim(layOutName) <> "" Then
                    For Each artist In objectsToPlot
                        If Not artist.drawViewport Or artist.isDeleted Then Continue For
                        artist.ardViewport.LayoutName10 = layOutName
                        clsACW.createViewport(artist.ardViewport, artist.ardViewport.USERmultiOffsetCornerx + artist.xTrans, artist.ardViewport.USERmultiOffsetCornerY + artist.yTrans, artist.setOutXData, layOutName)
                    Next
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            modStandardRoutines.debugPrintException(ex)
            result = False
        Finally

            ' The lock is disposed only if it was obtained, so a failure before LockDocument does
            ' not raise a second error here.
            If dl1 IsNot Nothing Then dl1.Dispose()
        End Try
        ' set locked back to original settings
        clsACW.lockedStatusRestore(lockedList)
        io.resetIgnoreSetting()
        Return result
    End Function

    ''' <summary>
    ''' Writes every bucket to the store chosen by drawObjectSaveMethod, but only when something has
    ''' been edited since the last save. FILE writes one line per bucket: its makeKey, an @, then
    ''' its makeString text. NOD and DB write nothing here.
    ''' </summary>
    Public Sub saveENtities()
        If Not hasbeenedited Then Return
        ' Cleared before writing, so if WriteAllLines fails the next call does nothing until
        ' another edit sets it again.
        hasbeenedited = False

        Dim mylist As New List(Of String)
        Dim name As String
        Dim datalist As New System.Text.StringBuilder

        Select Case drawObjectSaveMethod
            Case "FILE"
                For Each bucket In myBucketsOfEntitites
                    ' The key comes from the bucket's dictionaryDataAndKey.makeKey, not its
                    ' dictionary key; readEntitiesFromNod uses it as the bucket key when reading
                    ' back, so it must not contain @.
                    name = bucket.Value.dictionaryDataAndKey.makeKey
                    datalist = New System.Text.StringBuilder
                    datalist.Append(name)
                    datalist.Append("@")
                    datalist.Append(bucket.Value.makeString)
                    mylist.Add(datalist.ToString())

                Next
                ' WriteAllLines replaces any previous file with the current buckets.
                IO.File.WriteAllLines(filename, mylist.ToArray)

            Case "NOD"
                'I dont think this will be used
                Return
            Case "DB"
        End Select

    End Sub
    ''' <summary>
    ''' Loads buckets from the store chosen by drawObjectSaveMethod. FILE rebuilds one bucket per
    ''' line of the file, replacing buckets with the same key. NOD asks clsEntityDictionary to fill
    ''' the buckets and then rebuilds the handle index, and DB does nothing.
    ''' </summary>
    Public Sub readEntitiesFromNod()
        Select Case drawObjectSaveMethod
            Case "FILE"

                Dim lines As String()
                ' A missing file leaves the buckets as they are.
                If Not modStandardRoutines.PBFileExists(filename) Then Return
                lines = System.IO.File.ReadAllLines(filename)
                Dim bucket As clsAutocadARDApplication
                Dim dict As clsDictionaryDraw
                For Each line In lines
                    ' Splits at the first @ only, so the saved text may itself contain @: K1@a@b
                    ' gives key K1 and text a@b. A line with no @ gives a single part, and reading
                    ' actualLine(1) then raises an error.
                    Dim actualLine() As String = Split(line, "@", 2)
                    Dim key As String = actualLine(0)
                    If myBucketsOfEntitites.ContainsKey(key) = True Then
                        myBucketsOfEntitites.Remove(key)
                    End If
                    bucket = New clsAutocadARDApplication
                    myBucketsOfEntitites.Add(key, bucket)
                    ' Each bucket gets a new clsDictionaryDraw built with A before breakString
                    ' restores its contents. The FILE branch does not rebuild myEntities; only the
                    ' NOD branch calls indexBucketsForEntities.
                    dict = New clsDictionaryDraw("A")
                    bucket.dictionaryDataAndKey = dict
                    bucket.breakString(actualLine(1))

                Next

            Case "NOD"
                Dim daB As New clsEntityDictionary
                daB.returnAllDrawingData(dictionaryName, myBucketsOfEntitites)
                indexBucketsForEntities()

            Case "DB"
        End Select
    End Sub
    ''' <summary>
    ''' Builds the save path inside the data folder, joined through pbFixed: the DrawEntities
    ''' subfolder, then dictionaryName with the extension .csdobj. CreateDirectory makes the
    ''' subfolder when missing and does nothing when it exists, so this can be called before every
    ''' read and write.
    ''' </summary>
    Public Function filename() As String
        Dim extension As String = pbFixed(zdat.filePaths.datafolder) & "DrawEntities"
        My.Computer.FileSystem.CreateDirectory(extension)
        extension = pbFixed(extension) & dictionaryName & ".csdobj"
        Return extension
    End Function
#End Region

    ''' <summary>
    ''' For each changed bucket, rebuilds its entity list with addEntitiesToList and stores it in
    ''' dictionaryDataAndKey.entities. It then points each entity's handle at that bucket in
    ''' myEntities. A handle already indexed is removed first, so it moves to the latest bucket
    ''' instead of raising a duplicate-key error.
    ''' </summary>
    Public Sub addnewBucketsObjIDToIndex(changedblocks As List(Of clsAutocadARDApplication))
        For Each b In changedblocks
            b.dictionaryDataAndKey.entities = b.addEntitiesToList()
            For Each e In b.dictionaryDataAndKey.entities
                If myEntities.ContainsKey(e.handle) Then myEntities.Remove(e.handle)
                myEntities.Add(e.handle, b)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Indexes all buckets from the entity lists they already hold, without rebuilding them; a
    ''' later bucket wins when two lists share a handle.
    ''' </summary>
    Public Sub indexBucketsForEntities()
        For Each bucket In myBucketsOfEntitites
            For Each e In bucket.Value.dictionaryDataAndKey.entities
                If myEntities.ContainsKey(e.handle) Then myEntities.Remove(e.handle)
                myEntities.Add(e.handle, bucket.Value)
            Next
        Next
    End Sub
    Public Sub clearEntities()
        myEntities.Clear()
    End Sub
    ''' <summary>
    ''' Returns False for entities not yet indexed, even if they already sit in a bucket.
    ''' </summary>
    Public Function containsENtity(entityHandle As Long) As Boolean

        If myEntities.ContainsKey(entityHandle) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Returns the bucket that owns a handle, or Nothing when the handle is not indexed.
    ''' </summary>
    Public Function returnbucket(entityHandle As Long) As clsAutocadARDApplication

        If myEntities.ContainsKey(entityHandle) Then
            Return myEntities.Item(entityHandle)
        Else

            Return Nothing
        End If
    End Function
    Public Sub finAnENtity(objectHandle As String)

    End Sub

#Region "dictionarydraw"
    ''' <summary>
    ''' Draws collections as drawSetOutObjectsRoutine does, but files them by each collection's
    ''' dictionaryData key instead of a setOutXData string. Entities get an empty key and empty
    ''' extended data, and each bucket keeps the collection's dictionaryData. After drawing, the
    ''' buckets are indexed by handle and, in NOD mode, stored through clsEntityDictionary. It runs
    ''' once, with no retry and no result.
    ''' </summary>
    Public Sub drawWithDictionary(objectsToPlot As List(Of clsMyObjectCollection))
        Dim thisDoc As Bricscad.ApplicationServices.Document
        Dim bucketKey As String
        Dim dictionaryKey As String
        Dim dictionarydata As clsMyObjectCollection

        Dim defaultOD As Teigha.DatabaseServices.LineWeight = LineWeight.ByLayer
        Dim highlight As Boolean = False
        Dim lockedList As New Dictionary(Of String, clsCHangedLayerSTate)
        Dim scannedFalseLockedList As New Dictionary(Of String, clsCHangedLayerSTate)
        Dim io As New clsIgnoreObjectModify
        ' A Nothing list returns before any layer or lock work starts.
        If objectsToPlot Is Nothing Then Return
        hasbeenedited = True
        If objectsToPlot.Count > 0 Then
            Dim blocks As New Dictionary(Of String, String)
            For Each n In objectsToPlot
                If n.updateBlock Then

                    For Each b In n.blocks

                        Dim p As String = UCase(b.name)

                        If Not blocks.ContainsKey(p) Then blocks.Add(p, p)
                    Next
                End If
            Next
            If blocks.Count >= 1 Then
                Dim newobject As New clsMyObjectCollection
                For Each b In blocks
                    Dim s As New clsAutocadBlock
                    s.name = b.Key
                    newobject.blocks.Add(s)
                Next
                zdat.blockIDList = New Dictionary(Of String, ObjectId)
                Dim bX = clsACW.makeSureBlockInDrawing(newobject.blocks, zdat.blockIDList)
                If bX Then
                    bX = clsACW.makeSureBlockInDrawing(newobject.blocks, zdat.blockIDList)
                End If
            End If
        End If
        For Each dictionarydata In objectsToPlot

            dictionarydata.findAllLayersUsed(scannedFalseLockedList)
        Next

        ' check if locked and store setting

        clsACW.lockedStatusStore(scannedFalseLockedList, lockedList)


        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing

        Dim bucketlist As New List(Of clsAutocadARDApplication)
        Try
            thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            dl1 = thisDoc.LockDocument

            Try

                thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                Dim uselessEntities As New List(Of Entity)
                Using trans As Transaction = thisDoc.TransactionManager.StartTransaction()
                    Dim block As BlockTable = trans.GetObject(thisDoc.Database.BlockTableId, OpenMode.ForWrite)
                    Dim space As BlockTableRecord
                    If Trim(layOutName) <> "" Then
                        Dim dict3 As DBDictionary = trans.GetObject(thisDoc.Database.LayoutDictionaryId, OpenMode.ForRead)
                        If dict3.Contains(layOutName) Then
                            Dim ID As ObjectId = dict3.GetAt(layOutName)
                            Dim layoutItem As Layout = trans.GetObject(ID, OpenMode.ForRead)
                            space = trans.GetObject(layoutItem.BlockTableRecordId, OpenMode.ForWrite)
                        End If
                    Else
                        If useCurrentPaperSpace Then
                            space = trans.GetObject(block(BlockTableRecord.PaperSpace), OpenMode.ForWrite)
                        Else
                            space = trans.GetObject(block(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                        End If
                    End If
                    Dim thebucket As clsAutocadARDApplication
                    For Each artist In objectsToPlot
                        If artist.isDeleted Then Continue For
                        dictionarydata = artist


                        bucketKey = artist.dictionaryData.createdictionaryKey
                        dictionaryKey = ""

                        If myBucketsOfEntitites.ContainsKey(bucketKey) Then
                            thebucket = myBucketsOfEntitites.Item(bucketKey)
                        Else

                            thebucket = New clsAutocadARDApplication
                            myBucketsOfEntitites.Add(bucketKey, thebucket)

                        End If

                        ' Both the key given to the add methods and the bucket's
                        ' extendedDataForAdd are empty in this path.
                        extendedData = ""
                        thebucket.extendedDataForAdd = extendedData
                        ' Replaced on every draw, so the bucket carries the dictionaryData of the
                        ' latest collection that used its key.
                        thebucket.dictionaryDataAndKey = artist.dictionaryData
                        ' Two collections sharing a key put the same bucket in bucketlist twice;
                        ' addnewBucketsObjIDToIndex handles that, as it removes a handle before
                        ' adding it.
                        bucketlist.Add(thebucket)
                        thebucket.zeroCounters(dictionarydata)

                        If dictionarydata.updateLines Then
                            thebucket.addLines(dictionaryKey, dictionarydata.lines, trans, space, highlight, defaultOD, dictionarydata.xTrans, dictionarydata.yTrans, uselessEntities)
                        End If
                        If dictionarydata.updatePolyLines Then
                            thebucket.addPolyLines(dictionaryKey, dictionarydata.polylines, trans, space, highlight, defaultOD, dictionarydata.xTrans, dictionarydata.yTrans, uselessEntities)
                        End If
                        If dictionarydata.updateArcs Then
                            thebucket.addarcs(dictionaryKey, dictionarydata.arcs, trans, space, highlight, defaultOD, dictionarydata.xTrans, dictionarydata.yTrans, uselessEntities)
                        End If
                        If dictionarydata.updateText Then
                            thebucket.addtext(dictionaryKey, dictionarydata.text, trans, space, highlight, LineWeight.ByLayer, dictionarydata.xTrans, dictionarydata.yTrans, uselessEntities)
                        End If
                        If dictionarydata.updateBlock Then

                            thebucket.addblock(dictionaryKey, dictionarydata.blocks, trans, space, highlight, defaultOD, zdat.blockIDList, dictionarydata.xTrans, dictionarydata.yTrans, block, uselessEntities)

                        End If
                        If dictionarydata.updatePoints Then
                            thebucket.addPoints(dictionaryKey, dictionarydata.points3d, trans, space, highlight, dictionarydata.xTrans, dictionarydata.yTrans, uselessEntities)
                        End If
                        If dictionarydata.updateSolids Then
                            thebucket.addsolids(dictionaryKey, dictionarydata.solids, trans, space, highlight, defaultOD, dictionarydata.xTrans, dictionarydata.yTrans, uselessEntities)
                        End If



                        If dictionarydata.updateface Then
                            thebucket.addfaces(dictionaryKey, dictionarydata.faces, trans, space, highlight, defaultOD, dictionarydata.xTrans, dictionarydata.yTrans, uselessEntities)
                        End If
                        If dictionarydata.updateEllipse Then
                            thebucket.addellipse(dictionaryKey, dictionarydata.ellipsess, trans, space, highlight, defaultOD, dictionarydata.xTrans, dictionarydata.yTrans, uselessEntities)
                        End If
                        If dictionarydata.updateMtext Then
                            thebucket.addMtext(dictionaryKey, dictionarydata.mText, trans, space, highlight, LineWeight.ByLayer, dictionarydata.xTrans, dictionarydata.yTrans, uselessEntities)
                        End If
                        If dictionarydata.update3DPoly Then
                            thebucket.add3dPolyLines(dictionaryKey, dictionarydata.polyLine3D, trans, space, highlight, defaultOD, dictionarydata.xTrans, dictionarydata.yTrans, uselessEntities)
                        End If


                    Next
                    ' The data is stored before the commit, so an error here also discards the
                    ' entities drawn in this transaction.
                    If drawObjectSaveMethod = "NOD" Then
                        Dim db As New clsEntityDictionary
                        db.addDrawingData(dictionaryName, bucketlist)

                    End If
                    ' Buckets are indexed by handle inside the transaction, after every collection
                    ' has been drawn.
                    addnewBucketsObjIDToIndex(bucketlist)
                    trans.Commit()

                End Using


                For Each ue In uselessEntities
                    If ue IsNot Nothing Then ue.Dispose()
                Next
            Catch ex As Exception
            End Try
        Catch ex As Exception
            modStandardRoutines.debugPrintException(ex)

        Finally

            dl1.Dispose()
        End Try
        ' set locked back to original settings
        clsACW.lockedStatusRestore(lockedList)
        io.resetIgnoreSetting()
    End Sub
#End Region
    Public Function returnOneBucket(key As String) As clsAutocadARDApplication
        If myBucketsOfEntitites.ContainsKey(key) Then
            Return myBucketsOfEntitites.Item(key)
        Else
            Return Nothing
        End If
    End Function
    Public Sub setExtendedData(newkey() As String)
        If UBound(newkey) = 0 Then
            extendedData = ""
        ElseIf UBound(newkey) = 1 Then
            extendedData = newkey(1)
        Else
            Dim sb As New Text.StringBuilder
            Dim n As Integer
            For n = 1 To UBound(newkey)
                sb.Append(newkey(n))
                sb.Append("\G#@")
            Next
            extendedData = sb.ToString
        End If
    End Sub
#Region "database"

    ''' <summary>
    ''' Draws one collection, newObjects, and files its entities in the bucket named by the part of
    ''' xDataKey before the first \G#@, as drawSetOutObjectsRoutine does per collection. It runs
    ''' once, marks the object edited and calls clsACW.SetUpdateFlag after restoring layer states.
    ''' </summary>
    Public Sub addEntities(xDataKey As String, highlight As Boolean, lineweight As Teigha.DatabaseServices.LineWeight, newObjects As clsMyObjectCollection)
        Dim io As New clsIgnoreObjectModify
        Dim lockedList As New Dictionary(Of String, clsCHangedLayerSTate)
        ' newObjects.checkLayers fills lockedList, which is restored at the end.
        newObjects.checkLayers(lockedList)
        ' The lineweight argument is replaced at once, so every kind of entity here is drawn
        ' ByLayer whatever the caller passes.
        lineweight = LineWeight.ByLayer
        hasbeenedited = True


        Dim docThis As Bricscad.ApplicationServices.Document
        Dim bucket As clsAutocadARDApplication

        ' Blocks are checked for this collection's own names, which are not upper-cased or merged
        ' as in the multi-collection draws.
        If newObjects.updateBlock Then
            zdat.blockIDList = New Dictionary(Of String, ObjectId)
            Dim bX = clsACW.makeSureBlockInDrawing(newObjects.blocks, zdat.blockIDList)
            If bX Then
                bX = clsACW.makeSureBlockInDrawing(newObjects.blocks, zdat.blockIDList)
            End If
        End If
        ' The bucket is created and its extended data set before the document is locked, so a
        ' bucket is added to the dictionary even if drawing later fails.
        Dim newkey() As String = Split(xDataKey, "\G#@")
        If myBucketsOfEntitites.ContainsKey(newkey(0)) Then
            bucket = myBucketsOfEntitites.Item(newkey(0))

        Else

            bucket = New clsAutocadARDApplication
            myBucketsOfEntitites.Add(newkey(0), bucket)

        End If
        setExtendedData(newkey)
        bucket.extendedDataForAdd = extendedData


        bucket.zeroCounters(newObjects)


        Dim doc As Bricscad.ApplicationServices.Document
        doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim block As BlockTable
        Dim space As BlockTableRecord = Nothing
        Try
            Try
                docThis = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                dl1 = docThis.LockDocument()

                Try

                    docThis = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                    Dim uselessEntities As New List(Of Entity)
                    Using trans As Teigha.DatabaseServices.Transaction = docThis.TransactionManager.StartTransaction()
                        block = trans.GetObject(docThis.Database.BlockTableId, OpenMode.ForRead)
                        If Trim(layOutName) <> "" Then
                            Dim dict3 As DBDictionary = trans.GetObject(docThis.Database.LayoutDictionaryId, OpenMode.ForRead)
                            If dict3.Contains(layOutName) Then
                                Dim ID As ObjectId = dict3.GetAt(layOutName)
                                Dim layoutItem As Layout = trans.GetObject(ID, OpenMode.ForRead)
                                space = trans.GetObject(layoutItem.BlockTableRecordId, OpenMode.ForWrite)
                            End If
                        Else
                            If useCurrentPaperSpace Then
                                space = trans.GetObject(block(BlockTableRecord.PaperSpace), OpenMode.ForWrite)
                            Else
                                space = trans.GetObject(block(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                            End If
                        End If

                        ' Each add receives the full xDataKey, separators included, as in
                        ' drawSetOutObjectsRoutine.
                        If newObjects.updateLines Then
                            bucket.addLines(xDataKey, newObjects.lines, trans, space, highlight, lineweight, newObjects.xTrans, newObjects.yTrans, uselessEntities)
                        End If
                        If newObjects.updatePolyLines Then
                            bucket.addPolyLines(xDataKey, newObjects.polylines, trans, space, highlight, lineweight, newObjects.xTrans, newObjects.yTrans, uselessEntities)
                        End If
                        If newObjects.updateArcs Then
                            bucket.addarcs(xDataKey, newObjects.arcs, trans, space, highlight, lineweight, newObjects.xTrans, newObjects.yTrans, uselessEntities)
                        End If
                        If newObjects.updateText Then
                            bucket.addtext(xDataKey, newObjects.text, trans, space, highlight, LineWeight.ByLayer, newObjects.xTrans, newObjects.yTrans, uselessEntities)
                        End If
                        If newObjects.updateBlock Then

                            bucket.addblock(xDataKey, newObjects.blocks, trans, space, highlight, lineweight, zdat.blockIDList, newObjects.xTrans, newObjects.yTrans, block, uselessEntities)

                        End If
                        If newObjects.updatePoints Then
                            bucket.addPoints(xDataKey, newObjects.points3d, trans, space, highlight, newObjects.xTrans, newObjects.yTrans, uselessEntities)
                        End If
                        If newObjects.updateSolids Then
                            bucket.addsolids(xDataKey, newObjects.solids, trans, space, highlight, lineweight, newObjects.xTrans, newObjects.yTrans, uselessEntities)
                        End If
                        If newObjects.updateface Then
                            bucket.addfaces(xDataKey, newObjects.faces, trans, space, highlight, lineweight, newObjects.xTrans, newObjects.yTrans, uselessEntities)
                        End If
                        If newObjects.updateEllipse Then
                            bucket.addellipse(xDataKey, newObjects.ellipsess, trans, space, highlight, lineweight, newObjects.xTrans, newObjects.yTrans, uselessEntities)
                        End If
                        If newObjects.updateMtext Then
                            bucket.addMtext(xDataKey, newObjects.mText, trans, space, highlight, LineWeight.ByLayer, newObjects.xTrans, newObjects.yTrans, uselessEntities)
                        End If
                        If newObjects.update3DPoly Then
                            bucket.add3dPolyLines(xDataKey, newObjects.polyLine3D, trans, space, highlight, lineweight, newObjects.xTrans, newObjects.yTrans, uselessEntities)
                        End If
                        trans.Commit()

                    End Using
                    For Each ue In uselessEntities
                        If ue IsNot Nothing Then ue.Dispose()
                    Next
                    If block IsNot Nothing Then block.Dispose()
                    If space IsNot Nothing Then space.Dispose()

                Catch ex As Exception
                    modStandardRoutines.debugPrintException(ex)
                End Try
            Catch ex As Exception
                modStandardRoutines.debugPrintException(ex)
            End Try
        Finally
            dl1.Dispose()
        End Try
        clsACW.lockedStatusRestore(lockedList)
        ' Among the draw methods, only this one calls SetUpdateFlag, after the layer states are
        ' back.
        clsACW.SetUpdateFlag()
        io.resetIgnoreSetting()
    End Sub
    ''' <summary>
    ''' Keeps the first bucket stored under a key; a later call with the same key leaves the
    ''' existing bucket in place.
    ''' </summary>
    Public Sub addbucket(key As String, newbucket As clsAutocadARDApplication)
        If myBucketsOfEntitites.ContainsKey(key) = False Then
            myBucketsOfEntitites.Add(key, newbucket)
        End If
    End Sub
#End Region

#Region "Match keys"
    ''' <summary>
    ''' Returns buckets whose dictionaryDataAndKey satisfies matchingDict.bucketKeyMatching, keyed
    ''' by each bucket's makeKey rather than its dictionary key. When two buckets give the same
    ''' makeKey, the one met first is kept.
    ''' </summary>
    Public Function matchInheritedDictDraw(matchingDict As clsDictionaryDraw) As Dictionary(Of String, clsAutocadARDApplication)
        Dim returnList As New Dictionary(Of String, clsAutocadARDApplication)
        Dim n1 As Integer
        Dim checkItem As String
        For Each checkbucket In myBucketsOfEntitites
            If matchingDict.bucketKeyMatching(checkbucket.Value.dictionaryDataAndKey) Then
                checkItem = checkbucket.Value.dictionaryDataAndKey.makeKey
                If Not returnList.ContainsKey(checkItem) Then
                    returnList.Add(checkItem, checkbucket.Value)
                Else
                End If
            End If

        Next
        Return returnList
    End Function
    ''' <summary>
    ''' Returns buckets whose key starts with partialKey, re-keyed by parsing the bucket key into a
    ''' clsNewSetoutPlottedPoint and taking its makeKey; the first bucket met for a makeKey is kept.
    ''' Left and = follow Option Compare Text, so abc matches a key starting ABC, and an empty
    ''' partialKey matches every bucket.
    ''' </summary>
    Public Function matchKeyListSetout(partialKey As String) As Dictionary(Of String, clsAutocadARDApplication)
        Dim returnList As New Dictionary(Of String, clsAutocadARDApplication)
        Dim newpartialKeY As String
        Dim partialKeyLength As Integer = Len(partialKey)
        For Each checkbucket In myBucketsOfEntitites
            newpartialKeY = Left(checkbucket.Key, partialKeyLength)
            If newpartialKeY = partialKey Then
                Dim np As New clsNewSetoutPlottedPoint
                np.breakString(checkbucket.Key)
                Dim mk As String = np.makeKey
                If Not returnList.ContainsKey(mk) Then
                    returnList.Add(mk, checkbucket.Value)
                Else
                End If
            End If
        Next
        Return returnList
    End Function
    ''' <summary>
    ''' Returns the buckets that keyDel.matches accepts, keyed by their own dictionary key. Since
    ''' those keys are unique, every accepted bucket is returned.
    ''' </summary>
    Public Function matchKey(keyDel As clsMatchDelete1) As Dictionary(Of String, clsAutocadARDApplication)
        Dim returnList As New Dictionary(Of String, clsAutocadARDApplication)
        Dim n1 As Integer
        Dim checkItem As String
        For Each checkbucket In myBucketsOfEntitites

            If keyDel.matches(checkbucket.Value.dictionaryDataAndKey) Then
                checkItem = checkbucket.Key
                If Not returnList.ContainsKey(checkItem) Then
                    returnList.Add(checkItem, checkbucket.Value)
                Else
                End If
            End If

        Next
        Return returnList
    End Function
#End Region

    ''' <summary>
    ''' Returns every bucket whose key starts with partialKey, ignoring letter case, under its own
    ''' key; an empty partialKey returns them all.
    ''' </summary>
    Public Function matchKeyListAlignAnnotate(partialKey As String) As Dictionary(Of String, clsAutocadARDApplication)
        Dim returnList As New Dictionary(Of String, clsAutocadARDApplication)
        Dim newpartialKeY As String
        Dim partialKeyLength As Integer = Len(partialKey)
        For Each checkbucket In myBucketsOfEntitites
            newpartialKeY = Left(checkbucket.Key, partialKeyLength)
            If newpartialKeY = partialKey Then
                If Not returnList.ContainsKey(checkbucket.Key) Then
                    returnList.Add(checkbucket.Key, checkbucket.Value)
                Else
                End If
            End If
        Next
        Return returnList
    End Function
#Region "match BUCKET"

    ''' <summary>
    ''' Returns buckets whose labelID1 is the text ID-4 and whose roadID7 equals roadID. Buckets
    ''' without dictionaryDataAndKey are skipped, and Add cannot meet a duplicate because each
    ''' bucket key appears once.
    ''' </summary>
    Public Function profileEntities(roadID As Integer) As Dictionary(Of String, clsAutocadARDApplication)
        Dim returnList As New Dictionary(Of String, clsAutocadARDApplication)
        Dim n1 As Integer

        Dim plateCode As String = "ID-" & 4
        For Each checkbucket In myBucketsOfEntitites


            If checkbucket.Value.dictionaryDataAndKey IsNot Nothing Then
                If checkbucket.Value.dictionaryDataAndKey.labelID1 = plateCode Then
                    If checkbucket.Value.dictionaryDataAndKey.roadID7 = roadID Then

                        returnList.Add(checkbucket.Key, checkbucket.Value)
                    End If
                End If
            End If


        Next
        Return returnList
    End Function


    Public Function platentries(plateID As Integer) As Dictionary(Of String, clsAutocadARDApplication)
        Dim returnList As New Dictionary(Of String, clsAutocadARDApplication)
        Dim n1 As Integer
        ' plateID is converted to a string before the comparison with _PLATEID23.text; only
        ' buckets labelled ID-18 are checked.
        Dim platenn As String = plateID
        Dim plateCode As String = "ID-" & 18
        For Each checkbucket In myBucketsOfEntitites


            If checkbucket.Value.dictionaryDataAndKey IsNot Nothing Then
                If checkbucket.Value.dictionaryDataAndKey.labelID1 = plateCode Then
                    If checkbucket.Value.dictionaryDataAndKey._PLATEID23.text = platenn Then

                        returnList.Add(checkbucket.Key, checkbucket.Value)
                    End If
                End If
            End If


        Next
        Return returnList
    End Function

    ''' <summary>
    ''' vcAnnoEntities, roadAnnoEntities and alignAnnoEntities select buckets labelled ID-16 for one
    ''' alignment through roadID7. They differ only in the _planObjectType4 value they require: 2, 3
    ''' and 6.
    ''' </summary>
    Public Function vcAnnoEntities(alignID As Integer) As Dictionary(Of String, clsAutocadARDApplication)
        Dim returnList As New Dictionary(Of String, clsAutocadARDApplication)
        Dim n1 As Integer
        ' vc annotation
        Dim plateCode As String = "ID-" & 16
        For Each checkbucket In myBucketsOfEntitites


            If checkbucket.Value.dictionaryDataAndKey IsNot Nothing Then
                If checkbucket.Value.dictionaryDataAndKey.labelID1 = plateCode Then
                    If checkbucket.Value.dictionaryDataAndKey._planObjectType4.text = 2 Then
                        If checkbucket.Value.dictionaryDataAndKey.roadID7 = alignID Then

                            returnList.Add(checkbucket.Key, checkbucket.Value)
                        End If
                    End If
                End If
            End If

        Next
        Return returnList
    End Function
    Public Function roadAnnoEntities(alignID As Integer) As Dictionary(Of String, clsAutocadARDApplication)
        Dim returnList As New Dictionary(Of String, clsAutocadARDApplication)
        Dim n1 As Integer

        Dim plateCode As String = "ID-" & 16
        For Each checkbucket In myBucketsOfEntitites


            If checkbucket.Value.dictionaryDataAndKey IsNot Nothing Then
                If checkbucket.Value.dictionaryDataAndKey.labelID1 = plateCode Then
                    If checkbucket.Value.dictionaryDataAndKey._planObjectType4.text = 3 Then
                        If checkbucket.Value.dictionaryDataAndKey.roadID7 = alignID Then

                            returnList.Add(checkbucket.Key, checkbucket.Value)
                        End If
                    End If
                End If
            End If


        Next
        Return returnList
    End Function

    Public Function alignAnnoEntities(alignID As Integer) As Dictionary(Of String, clsAutocadARDApplication)
        Dim returnList As New Dictionary(Of String, clsAutocadARDApplication)
        Dim n1 As Integer

        Dim plateCode As String = "ID-" & 16
        For Each checkbucket In myBucketsOfEntitites


            If checkbucket.Value.dictionaryDataAndKey IsNot Nothing Then
                If checkbucket.Value.dictionaryDataAndKey.labelID1 = plateCode Then
                    If checkbucket.Value.dictionaryDataAndKey._planObjectType4.text = 6 Then
                        If checkbucket.Value.dictionaryDataAndKey.roadID7 = alignID Then

                            returnList.Add(checkbucket.Key, checkbucket.Value)
                        End If

                    End If
                End If
            End If


        Next
        Return returnList
    End Function
    ''' <summary>
    ''' Takes buckets labelled ID-16 with _planObjectType4 equal to 7, matched on _bandItem10;
    ''' drainNetworkEntities takes the same buckets but matches on pipeNetworkNo instead.
    ''' </summary>
    Public Function drainEntities(itemID As Integer) As Dictionary(Of String, clsAutocadARDApplication)
        Dim returnList As New Dictionary(Of String, clsAutocadARDApplication)
        Dim n1 As Integer

        Dim plateCode As String = "ID-" & 16
        For Each checkbucket In myBucketsOfEntitites


            If checkbucket.Value.dictionaryDataAndKey IsNot Nothing Then
                If checkbucket.Value.dictionaryDataAndKey.labelID1 = plateCode Then
                    If checkbucket.Value.dictionaryDataAndKey._planObjectType4.text = 7 Then
                        If checkbucket.Value.dictionaryDataAndKey._bandItem10.text = itemID Then

                            returnList.Add(checkbucket.Key, checkbucket.Value)
                        End If
                    End If
                End If
            End If


        Next
        Return returnList
    End Function
    Public Function drainNetworkEntities(networkID As Integer) As Dictionary(Of String, clsAutocadARDApplication)
        Dim returnList As New Dictionary(Of String, clsAutocadARDApplication)
        Dim n1 As Integer

        Dim plateCode As String = "ID-" & 16
        For Each checkbucket In myBucketsOfEntitites


            If checkbucket.Value.dictionaryDataAndKey IsNot Nothing Then
                If checkbucket.Value.dictionaryDataAndKey.labelID1 = plateCode Then
                    If checkbucket.Value.dictionaryDataAndKey._planObjectType4.text = 7 Then
                        If checkbucket.Value.dictionaryDataAndKey.pipeNetworkNo = networkID Then

                            returnList.Add(checkbucket.Key, checkbucket.Value)
                        End If
                    End If
                End If
            End If


        Next
        Return returnList
    End Function

    ''' <summary>
    ''' Narrows the one-argument profileEntities to a single profile.
    ''' </summary>
    Public Function profileEntities(roadID As Integer, profileID As Integer) As Dictionary(Of String, clsAutocadARDApplication)
        Dim returnList As New Dictionary(Of String, clsAutocadARDApplication)

        Dim plateCode As String = "ID-" & 4
        For Each checkbucket In myBucketsOfEntitites


            If checkbucket.Value.dictionaryDataAndKey IsNot Nothing Then
                If checkbucket.Value.dictionaryDataAndKey.labelID1 = plateCode Then
                    If checkbucket.Value.dictionaryDataAndKey.roadID7 = roadID Then
                        ' Val reads the leading number of the profile text, so 3 and 3b both match
                        ' profileID 3. Text with no leading number gives 0, which matches
                        ' profileID 0.
                        If Val(checkbucket.Value.dictionaryDataAndKey._profileID6.text) = profileID Then
                            returnList.Add(checkbucket.Key, checkbucket.Value)
                        End If

                    End If
                End If
            End If


        Next
        Return returnList
    End Function
    ''' <summary>
    ''' Selection depends only on labelID1 being ID-16 and on the leading number of _plotSOurceID3
    ''' equalling vpID. dictionaryDataAndKey is read without a Nothing check, so every bucket must
    ''' have one.
    ''' </summary>
    Public Function profileEntitiesVPPlan(roadID As Integer, vpID As Integer) As Dictionary(Of String, clsAutocadARDApplication)
        Dim returnList As New Dictionary(Of String, clsAutocadARDApplication)

        Dim plateCode As String = "ID-" & 16
        For Each checkbucket In myBucketsOfEntitites


            If checkbucket.Value.dictionaryDataAndKey.labelID1() = plateCode Then
                If Val(checkbucket.Value.dictionaryDataAndKey._plotSOurceID3.text) = vpID Then
                    returnList.Add(checkbucket.Key, checkbucket.Value)
                End If

            End If

        Next
        Return returnList
    End Function
    ''' <summary>
    ''' Same selection as profileEntities(roadID, profileID), but without the Nothing check on
    ''' dictionaryDataAndKey, so every bucket must have one.
    ''' </summary>
    Public Function profileEntitiesByProfile(roadID As Integer, profileID As Integer) As Dictionary(Of String, clsAutocadARDApplication)
        Dim returnList As New Dictionary(Of String, clsAutocadARDApplication)

        Dim plateCode As String = "ID-" & 4
        For Each checkbucket In myBucketsOfEntitites


            If checkbucket.Value.dictionaryDataAndKey.labelID1 = plateCode Then
                If checkbucket.Value.dictionaryDataAndKey.roadID7 = roadID Then
                    If Val(checkbucket.Value.dictionaryDataAndKey._profileID6.text) = profileID Then
                        returnList.Add(checkbucket.Key, checkbucket.Value)
                    End If

                End If
            End If


        Next
        Return returnList
    End Function

    ''' <summary>
    ''' Adds to existinglist, rather than a new dictionary, every bucket whose key starts with
    ''' partialKey, ignoring letter case. Entries already in existinglist are kept as they are.
    ''' </summary>
    Public Sub matchKeyListAlignAnnotate(partialKey As String, existinglist As Dictionary(Of String, clsAutocadARDApplication))
        Dim newpartialKeY As String
        Dim partialKeyLength As Integer = Len(partialKey)
        For Each checkbucket In myBucketsOfEntitites
            newpartialKeY = Left(checkbucket.Key, partialKeyLength)
            If newpartialKeY = partialKey Then
                If Not existinglist.ContainsKey(checkbucket.Key) Then
                    existinglist.Add(checkbucket.Key, checkbucket.Value)
                Else
                End If
            End If

        Next

    End Sub
    ''' <summary>
    ''' Same as the overload above, but searches externalBucketList instead of this object's
    ''' buckets.
    ''' </summary>
    Public Sub matchKeyListAlignAnnotate(partialKey As String, existinglist As Dictionary(Of String, clsAutocadARDApplication), externalBucketList As Dictionary(Of String, clsAutocadARDApplication))
        Dim newpartialKeY As String
        Dim partialKeyLength As Integer = Len(partialKey)
        For Each checkbucket In externalBucketList
            newpartialKeY = Left(checkbucket.Key, partialKeyLength)
            If newpartialKeY = partialKey Then
                If Not existinglist.ContainsKey(checkbucket.Key) Then
                    existinglist.Add(checkbucket.Key, checkbucket.Value)
                Else
                End If
            End If

        Next

    End Sub
#End Region

#Region "delete keys"
    ''' <summary>
    ''' For each key of keysToDelete that names a bucket, calls deleteAllXDATA on it within one
    ''' transaction and removes the bucket from the dictionary. The values of keysToDelete are not
    ''' used. Frozen and locked layers are opened by layerOffAndFrozenList first and restored at the
    ''' end.
    ''' </summary>
    Public Sub deleteXDATA(keysToDelete As Dictionary(Of String, clsAutocadARDApplication))
        If keysToDelete Is Nothing Then Return
        If keysToDelete.Count = 0 Then Return

        Dim thisDoc As Bricscad.ApplicationServices.Document
        Dim bucket As clsAutocadARDApplication
        Dim locked As New Dictionary(Of String, clsCHangedLayerSTate)
        layerOffAndFrozenList(locked)
        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim key As String
        Dim io As New clsIgnoreObjectModify
        Try

            thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            dl1 = thisDoc.LockDocument()

            Try


                thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

                Using trans As Transaction = thisDoc.TransactionManager.StartTransaction()
                    Dim block As BlockTable = trans.GetObject(thisDoc.Database.BlockTableId, OpenMode.ForWrite)
                    Dim space As BlockTableRecord
                    If useCurrentPaperSpace Then
                        space = trans.GetObject(block(BlockTableRecord.PaperSpace), OpenMode.ForWrite)

                    Else
                        space = trans.GetObject(block(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                    End If


                    For Each entry In keysToDelete
                        key = entry.Key
                        If myBucketsOfEntitites.ContainsKey(key) Then
                            bucket = myBucketsOfEntitites.Item(key)
                            bucket.deleteAllXDATA(trans)

                            ' The bucket leaves the dictionary as soon as its own call succeeds.
                            ' If a later bucket fails, the transaction is not committed and the
                            ' drawing changes are discarded, while the earlier buckets stay
                            ' removed.
                            myBucketsOfEntitites.Remove(key)
                        Else
                        End If
                    Next

                    trans.Commit()

                End Using

            Catch ex As Exception

            End Try
        Catch ex As Exception
            modStandardRoutines.debugPrintException(ex)
        Finally
            dl1.Dispose()
        End Try
        clsACW.lockedStatusRestore(locked)
        io.resetIgnoreSetting()

    End Sub
#End Region
    ''' <summary>
    ''' Shows or hides buckets with enumID 16 by their plot source. A source of L is left alone. A
    ''' source equal to destinationType is shown when the leading number of _plotSOurceID3 is in
    ''' vpnumberlist and hidden otherwise, and any other source is hidden.
    ''' </summary>
    Public Sub controlPlanDIsplayNOGOOD(destinationType As String, vpnumberlist As List(Of Integer))
        Dim bucket As clsAutocadARDApplication
        Dim thisDoc As Bricscad.ApplicationServices.Document
        Dim locked As New Dictionary(Of String, clsCHangedLayerSTate)
        layerOffAndFrozenList(locked)
        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim key As String
        Dim io As New clsIgnoreObjectModify
        Try
            thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            dl1 = thisDoc.LockDocument()

            Try

                thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

                Using trans As Transaction = thisDoc.TransactionManager.StartTransaction()
                    Dim block As BlockTable = trans.GetObject(thisDoc.Database.BlockTableId, OpenMode.ForWrite)
                    Dim space As BlockTableRecord
                    If useCurrentPaperSpace Then
                        space = trans.GetObject(block(BlockTableRecord.PaperSpace), OpenMode.ForWrite)

                    Else
                        space = trans.GetObject(block(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                    End If


                    For Each entry In myBucketsOfEntitites
                        If entry.Value.dictionaryDataAndKey.enumID = 16 Then
                            If entry.Value.dictionaryDataAndKey.plotSOurceID2 = "L" Then
                                Continue For
                            End If
                            If entry.Value.dictionaryDataAndKey.plotSOurceID2 = destinationType Then
                                ' Example with destinationType D and vpnumberlist {1, 3}: D with 3
                                ' is shown, D with 2 is hidden, and any other source is hidden.
                                ' CInt rounds the Val result, so 2.6 counts as 3.
                                If vpnumberlist.Contains(CInt(Val(entry.Value.dictionaryDataAndKey._plotSOurceID3.text))) Then
                                    entry.Value.show(trans, space)

                                Else
                                    entry.Value.hide(trans, space)
                                End If
                            Else
                                entry.Value.hide(trans, space)
                            End If
                        End If
                    Next

                    trans.Commit()

                End Using

            Catch ex As Exception

            End Try


        Catch ex As Exception
            modStandardRoutines.debugPrintException(ex)
        Finally
            dl1.Dispose()
        End Try
        clsACW.lockedStatusRestore(locked)
        io.resetIgnoreSetting()

    End Sub
    ''' <summary>
    ''' Removes the named buckets from the dictionary only. Their entities stay in the drawing, the
    ''' Boolean takes no part, and the object is not marked edited.
    ''' </summary>
    Public Sub deleteKey(keysToDelete As Dictionary(Of String, clsAutocadARDApplication), staticEntities As Boolean)

        Dim key As String

        For Each entry In keysToDelete

            key = entry.Key
            If myBucketsOfEntitites.ContainsKey(key) Then
                myBucketsOfEntitites.Remove(key)
            Else
            End If
        Next


    End Sub

    ''' <summary>
    ''' Erases the entities of each named bucket through deleteAllEntities and removes the bucket,
    ''' all in one transaction, then marks the object edited. Keys not in the dictionary are
    ''' skipped, and the values of keysToDelete are not used.
    ''' </summary>
    Public Sub deleteKey(keysToDelete As Dictionary(Of String, clsAutocadARDApplication))
        If keysToDelete Is Nothing Then Return
        If keysToDelete.Count = 0 Then Return
        hasbeenedited = True
        Dim thisDoc As Bricscad.ApplicationServices.Document
        Dim bucket As clsAutocadARDApplication
        Dim locked As New Dictionary(Of String, clsCHangedLayerSTate)
        layerOffAndFrozenList(locked)
        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim key As String
        Dim io As New clsIgnoreObjectModify
        Try
            thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            dl1 = thisDoc.LockDocument()

            Try

                thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

                Using trans As Transaction = thisDoc.TransactionManager.StartTransaction()
                    Dim block As BlockTable = trans.GetObject(thisDoc.Database.BlockTableId, OpenMode.ForWrite)
                    Dim space As BlockTableRecord
                    If useCurrentPaperSpace Then
                        space = trans.GetObject(block(BlockTableRecord.PaperSpace), OpenMode.ForWrite)

                    Else
                        space = trans.GetObject(block(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                    End If


                    For Each entry In keysToDelete

                        key = entry.Key
                        If myBucketsOfEntitites.ContainsKey(key) Then
                            bucket = myBucketsOfEntitites.Item(key)
                            ' If an erase fails, the transaction is not committed, so nothing is
                            ' erased. Buckets handled before the failure are already gone from the
                            ' dictionary.
                            bucket.deleteAllEntities(trans)

                            myBucketsOfEntitites.Remove(key)
                        Else
                        End If
                    Next

                    trans.Commit()

                End Using

            Catch ex As Exception

            End Try


        Catch ex As Exception
            modStandardRoutines.debugPrintException(ex)
        Finally
            dl1.Dispose()
        End Try
        clsACW.lockedStatusRestore(locked)
        io.resetIgnoreSetting()

    End Sub
    ''' <summary>
    ''' Lets each named bucket widen one clsMaxMin with its entities through maxminAllEntities and
    ''' returns it. A Nothing or empty dictionary gives Nothing, and unknown keys add nothing. After
    ''' an error, the extent gathered so far is returned.
    ''' </summary>
    Public Function maxMin(keys As Dictionary(Of String, clsAutocadARDApplication)) As clsMaxMin
        If keys Is Nothing Then Return Nothing
        If keys.Count = 0 Then Return Nothing


        Dim thisDoc As Bricscad.ApplicationServices.Document
        Dim bucket As clsAutocadARDApplication
        Dim locked As New Dictionary(Of String, clsCHangedLayerSTate)
        layerOffAndFrozenList(locked)
        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim key As String
        Dim io As New clsIgnoreObjectModify
        Dim xys As New clsMaxMin

        Try
            thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            dl1 = thisDoc.LockDocument()

            Try
                thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

                Using trans As Transaction = thisDoc.TransactionManager.StartTransaction()
                    Dim block As BlockTable = trans.GetObject(thisDoc.Database.BlockTableId, OpenMode.ForWrite)
                    Dim space As BlockTableRecord
                    If useCurrentPaperSpace Then
                        space = trans.GetObject(block(BlockTableRecord.PaperSpace), OpenMode.ForWrite)

                    Else
                        space = trans.GetObject(block(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                    End If


                    For Each entry In keys

                        key = entry.Key
                        If myBucketsOfEntitites.ContainsKey(key) Then
                            bucket = myBucketsOfEntitites.Item(key)
                            bucket.maxminAllEntities(trans, xys)


                        Else
                        End If
                    Next

                    trans.Commit()

                End Using

            Catch ex As Exception

            End Try


        Catch ex As Exception
            modStandardRoutines.debugPrintException(ex)
        Finally
            dl1.Dispose()
        End Try
        clsACW.lockedStatusRestore(locked)
        io.resetIgnoreSetting()
        Return xys

    End Function
    ''' <summary>
    ''' Returns findInsertPointOfBlock for the first key, in keysToDelete order, that names a
    ''' bucket, and stops there. If no key matches, a newly created clsXYPoint is returned rather
    ''' than Nothing.
    ''' </summary>
    Public Function getvcprofiledetailsinsertpoint(keysToDelete As Dictionary(Of String, clsAutocadARDApplication)) As clsXYPoint
        If keysToDelete Is Nothing Then Return Nothing
        If keysToDelete.Count = 0 Then Return Nothing


        Dim thisDoc As Bricscad.ApplicationServices.Document
        Dim bucket As clsAutocadARDApplication
        Dim locked As New Dictionary(Of String, clsCHangedLayerSTate)
        layerOffAndFrozenList(locked)
        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim key As String
        Dim io As New clsIgnoreObjectModify
        Dim xys As New clsXYPoint

        Try
            thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            dl1 = thisDoc.LockDocument()

            Try
                thisDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

                Using trans As Transaction = thisDoc.TransactionManager.StartTransaction()
                    Dim block As BlockTable = trans.GetObject(thisDoc.Database.BlockTableId, OpenMode.ForWrite)
                    Dim space As BlockTableRecord
                    If useCurrentPaperSpace Then
                        space = trans.GetObject(block(BlockTableRecord.PaperSpace), OpenMode.ForWrite)

                    Else
                        space = trans.GetObject(block(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                    End If


                    For Each entry In keysToDelete

                        key = entry.Key
                        If myBucketsOfEntitites.ContainsKey(key) Then
                            bucket = myBucketsOfEntitites.Item(key)
                            xys = bucket.findInsertPointOfBlock(trans)
                            Exit For
                        Else
                        End If
                    Next

                    trans.Commit()

                End Using

            Catch ex As Exception

            End Try


        Catch ex As Exception
            modStandardRoutines.debugPrintException(ex)
        Finally
            dl1.Dispose()
        End Try
        clsACW.lockedStatusRestore(locked)
        io.resetIgnoreSetting()
        Return xys

    End Function
    ''' <summary>
    ''' Adds appNames(1), _A_A, to the drawing's registered-application table when missing, since
    ''' extended data under an unregistered application name cannot be written. It returns at once
    ''' when no document is open, and every error is swallowed.
    ''' </summary>
    Private Sub addAppName()


        Dim thisDoc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        If thisDoc Is Nothing Then Return

        Dim dl1 As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim io As New clsIgnoreObjectModify
        Try

            Try
                dl1 = thisDoc.LockDocument()
                Dim acaddb As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
                Dim doc As Bricscad.ApplicationServices.Document
                doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                Try

                    Using trans As Transaction = acaddb.TransactionManager.StartTransaction()

                        Dim regTab As RegAppTable = CType(trans.GetObject(acaddb.RegAppTableId, OpenMode.ForWrite), RegAppTable)
                        ' Has is checked first because adding a name that already exists raises an
                        ' error.
                        If regTab.Has(appNames(1)) = False Then
                            Dim regapp As New RegAppTableRecord
                            regapp.Name = appNames(1)
                            regTab.Add(regapp)
                            ' The new record is added both to the table and to the transaction so
                            ' it is kept when the transaction commits.
                            trans.AddNewlyCreatedDBObject(regapp, True)
                        End If


                        trans.Commit()
                    End Using


                Catch ex As Exception
                End Try
            Catch ex As Exception
            End Try
        Finally
            dl1.Dispose()
        End Try
        io.resetIgnoreSetting()
    End Sub


End Class

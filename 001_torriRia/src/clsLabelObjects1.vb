' Gathers cached label entities (polylines, blocks and text) from the active drawing into objList,
' keyed by handle, and records the layers they sit on. It then scans model space for other
' entities on those layers and offers them for deletion. fillListFromCache fills both lists and
' then calls makeDeleteList, which depends on them. The four match flags decide whether a
' candidate must also match a cached label's point, or its point and text, before it is listed.
' Both routines change layer states through clsACW.fixLayerStates and restore them at the end.
' Option Compare Text makes every string = here case-insensitive, including the type-code and text
' tests in searchList.
Option Compare Text
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices

Public Class clsLabelObjects1

    ''' <summary>
    ''' Keyed by entity handle value. fromCacheAdd uses Add, so a repeated handle throws inside its
    ''' per-item Try and the later record is dropped.
    ''' </summary>
    Public objList As New Dictionary(Of Long, clsLabelObjects0)
    ''' <summary>
    ''' Used as a case-insensitive set of layer names, with the value equal to the key.
    ''' makeDeleteList skips any entity whose layer is not in it.
    ''' </summary>
    Public layerList As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' When True, a text candidate is listed only if a cached text label has the same point and the
    ''' same string. This flag is tested before matchtextxy, so it wins when both are set.
    ''' </summary>
    Public matchtext As Boolean
    Public matchtextxy As Boolean
    ''' <summary>
    ''' When a match flag is False, every entity of that type that is on a listed layer and not in
    ''' objList is put on the delete list.
    ''' </summary>
    Public matchblockxy As Boolean
    Public matchpolyxy As Boolean

    ''' <summary>
    ''' Adds records from every bucket of the cache, builds layerList from the records, then runs
    ''' makeDeleteList. Any exception goes to debugPrintException, and the layer states are still
    ''' restored afterwards.
    ''' </summary>
    Public Sub fillListFromCache(ByVal theCache As clsAutocadEntities)


        Dim TheCollections As List(Of clsTalriLor)
        Dim theEntities As Dictionary(Of String, clsAutocadARDApplication)

        theEntities = theCache.returnEntitiesDictBucket


        Dim dictLayers As New Dictionary(Of String, clsCHangedLayerSTate)
        ' Fills dictLayers with the layer states it changes, so that lockedStatusRestore at the
        ' end can put them back.
        clsACW.fixLayerStates(dictLayers)


        Dim thedb As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database


        Try
            Dim doc As Document = Application.DocumentManager.MdiActiveDocument
            Using acLckDocCur As DocumentLock = Bricscad.
                ApplicationServices.Application.DocumentManager.
                                     MdiActiveDocument.LockDocument
                Using acTrans As Transaction = thedb.TransactionManager.
                                             StartTransaction
                    Dim acBlkTbl As BlockTable

                    acBlkTbl = acTrans.GetObject(doc.Database.BlockTableId, OpenMode.ForRead)

                    Dim acBlkTblRec As BlockTableRecord
                    acBlkTblRec = acTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace),
                                                  OpenMode.ForRead)

                    ' An exception here ends the loop over buckets silently, but the records
                    ' already added stay in objList.
                    Try
                        For Each kvp1 In theEntities

                            ' The letters "P", "B" and "T" are the type codes that searchList
                            ' later compares against.
                            TheCollections = kvp1.Value.returnPolyLineCollection

                            fromCacheAdd(TheCollections, "P", acTrans)

                            TheCollections = kvp1.Value.returnBlockCollection
                            fromCacheAdd(TheCollections, "B", acTrans)

                            TheCollections = kvp1.Value.returnTextCollection
                            fromCacheAdd(TheCollections, "T", acTrans)

                        Next

                    Catch ex As Exception

                    End Try


                End Using
            End Using


            ' Runs after the lock and transaction are disposed. Unlike setUpLayers, it adds to
            ' layerList without clearing it first.
            For Each kvp1 In objList
                If layerList.ContainsKey(kvp1.Value.layer) = False Then
                    layerList.Add(kvp1.Value.layer, kvp1.Value.layer)
                End If
            Next

            ' Called outside the Using blocks, because makeDeleteList takes its own document lock
            ' and transaction.
            makeDeleteList()

        Catch ex As System.Exception
            debugPrintException(ex)
        End Try

        clsACW.lockedStatusRestore(dictLayers)

    End Sub

    ''' <summary>
    ''' Walks model space and collects candidates, asks the user to confirm, and deletes only on
    ''' Yes. Layer states are restored and the ignore setting is reset whatever the answer.
    ''' </summary>
    Public Sub makeDeleteList()
        Dim dictLayers As New Dictionary(Of String, clsCHangedLayerSTate)
        clsACW.fixLayerStates(dictLayers)


        Dim thedb As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database

        Dim cdmIgnore As New clsIgnoreObjectModify
        Dim dellist As New List(Of ObjectId)

        Try
            Dim doc As Document = Application.DocumentManager.MdiActiveDocument

            Using acLckDocCur As DocumentLock = Bricscad.
                ApplicationServices.Application.DocumentManager.
                                     MdiActiveDocument.LockDocument
                Using acTrans As Transaction = thedb.TransactionManager.
                                             StartTransaction
                    Dim acBlkTbl As BlockTable

                    acBlkTbl = acTrans.GetObject(doc.Database.BlockTableId, OpenMode.ForRead)

                    Dim acBlkTblRec As BlockTableRecord
                    acBlkTblRec = acTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace),
                                                  OpenMode.ForRead)

                    ' Each entity is tested in order: it must be opened, must not be a cached
                    ' label (its handle is not in objList), and must be on a listed layer.
                    For Each acObjId As ObjectId In acBlkTblRec
                        Try
                            ' The False argument means erased objects are not opened.
                            Dim ent As Entity = acTrans.GetObject(acObjId, OpenMode.ForRead, False)
                            If ent Is Nothing Then

                            ElseIf objList.ContainsKey(ent.Handle.Value) Then

                            ElseIf layerList.ContainsKey(ent.Layer) = False Then
                                'skip 
                            ElseIf ent.GetType.Name = "Polyline" Then
                                If matchpolyxy = True Then
                                    Dim pline As Polyline = TryCast(ent, Polyline)
                                    If pline IsNot Nothing Then
                                        ' A polyline is compared by its first vertex only. For
                                        ' example, a cached start of (100, 50) and a candidate
                                        ' start of (100.0004, 50.0002) are within 0.001 on each
                                        ' axis, so the candidate is listed.
                                        If searchList(pline.GetPoint2dAt(0).X,
                                                   pline.GetPoint2dAt(0).Y, "P", "") = True Then
                                            dellist.Add(acObjId)
                                        End If
                                    End If
                                Else
                                    dellist.Add(acObjId)
                                End If
                            ElseIf ent.GetType.Name = "DBText" Then
                                ' If the cast fails, str1 stays "" and px and py stay 0.
                                Dim str1 As String = ""
                                Dim text As DBText = TryCast(ent, DBText)

                                Dim px As Double
                                Dim py As Double
                                If text IsNot Nothing Then
                                    str1 = text.TextString
                                    ' Text with both justification modes at 0 uses Position; any
                                    ' other justification uses AlignmentPoint. fromCacheAdd uses
                                    ' the same rule, so the two sets of points are comparable.
                                    If text.HorizontalMode = 0 And text.VerticalMode = 0 Then
                                        Try
                                            px = text.Position.X
                                            py = text.Position.Y
                                        Catch ex As Exception

                                        End Try
                                    Else
                                        Try
                                            px = text.AlignmentPoint.X
                                            py = text.AlignmentPoint.Y
                                        Catch ex As Exception

                                        End Try
                                    End If
                                End If

                                If matchtext = True Then
                                    If searchList(px, py, "T", str1) = True Then
                                        dellist.Add(acObjId)
                                    End If
                                ElseIf matchtextxy = True Then
                                    If searchList(px, py, "T", "") = True Then
                                        dellist.Add(acObjId)
                                    End If
                                Else
                                    dellist.Add(acObjId)
                                End If

                            ElseIf ent.GetType.Name = "BlockReference" Then
                                If matchblockxy = True Then
                                    Dim blkreference As BlockReference = TryCast(ent, BlockReference)

                                    If blkreference IsNot Nothing Then
                                        If searchList(blkreference.Position.X,
                                                      blkreference.Position.Y, "B", "") = True Then
                                            dellist.Add(acObjId)
                                        End If
                                    End If
                                Else
                                    dellist.Add(acObjId)
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                    Next
                End Using
            End Using
        Catch ex As System.Exception
            debugPrintException(ex)
        End Try

        ' Nothing is deleted unless the list is non-empty and the user answers Yes to the count
        ' prompt.
        If dellist.Count > 0 Then
            Dim ans As String
            Dim passme As Integer = -9999
            ans = GETTEXT(passme, dellist.Count & "  entities found for deletion.  Continue?")
            If yesNoMessage(ans) = MsgBoxResult.Yes Then
                clsACW.deleteEntity(dellist)
            End If
        End If
        ' Runs even when the user declines or the scan failed.
        clsACW.lockedStatusRestore(dictLayers)
        cdmIgnore.resetIgnoreSetting()

    End Sub

    ''' <summary>
    ''' Scans objList linearly and returns True on the first record with the same type code whose X
    ''' and Y each differ by less than 0.001. For "T", the text must also be equal,
    ''' case-insensitively. Example: a cached "CH 100" at (10, 20) matches a candidate "ch 100" at
    ''' (10.0005, 20), but not one at (10.002, 20).
    ''' </summary>
    Public Function searchList(ByVal x As Double, ByVal y As Double,
                               ByVal otype As String, ByVal checkText As String) As Boolean

        For Each kvp1 In objList
            If kvp1.Value.oType = otype Then
                If Math.Abs(kvp1.Value.x - x) < 0.001 Then
                    If Math.Abs(kvp1.Value.y - y) < 0.001 Then
                        If otype = "T" Then
                            If checkText = kvp1.Value.textString Then Return True
                        Else
                            Return True
                        End If
                    End If
                End If
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Builds one record per cache item. The point is read according to the type code passed in,
    ''' not the entity's class, so a failed cast leaves x and y at 0 but still adds the record.
    ''' </summary>
    Public Sub fromCacheAdd(ByVal collect As List(Of clsTalriLor),
                            ByVal objTypes As String,
                            ByVal trans As Transaction)

        For Each ardentity In collect

            Dim newrecord As clsLabelObjects0
            Dim ent As Entity
            Dim etypeName As String


            Try
                ' An invalid ObjectId makes this throw, and the catch at the end skips just this
                ' item.
                ent = trans.GetObject(ardentity.myObjId, OpenMode.ForRead)
                newrecord = New clsLabelObjects0
                newrecord.CSDRecord = ardentity
                newrecord.isCSDLabel = True
                newrecord.oType = objTypes
                etypeName = ent.GetType.Name

                Select Case objTypes
                    Case "P"
                        Dim pline As Polyline = TryCast(ent, Polyline)
                        If pline IsNot Nothing Then
                            newrecord.x = pline.GetPoint2dAt(0).X
                            newrecord.y = pline.GetPoint2dAt(0).Y


                        End If

                    Case "T"
                        Dim text As DBText = TryCast(ent, DBText)
                        If text IsNot Nothing Then
                            newrecord.textString = text.TextString
                            ' Uses the same justification rule as makeDeleteList: Position for
                            ' default text, AlignmentPoint otherwise.
                            If text.HorizontalMode = 0 And text.VerticalMode = 0 Then
                                Try
                                    newrecord.x = text.Position.X
                                    newrecord.y = text.Position.Y
                                Catch ex As Exception

                                End Try
                            Else
                                Try
                                    newrecord.x = text.AlignmentPoint.X
                                    newrecord.y = text.AlignmentPoint.Y
                                Catch ex As Exception

                                End Try
                            End If
                        End If
                    Case "B"
                        Dim blkreference As BlockReference = TryCast(ent, BlockReference)
                        If blkreference IsNot Nothing Then
                            newrecord.x = blkreference.Position.X
                            newrecord.y = blkreference.Position.Y
                        End If

                End Select

                ' The handle comes from the cache item. makeDeleteList looks up ent.Handle.Value
                ' in objList, so this value is what keeps each label off its own delete list.
                newrecord.handle = ardentity.handle
                newrecord.layer = ent.Layer

                objList.Add(newrecord.handle, newrecord)
            Catch ex As Exception
                Debug.Print("should not get here")

            End Try
        Next


    End Sub


    ''' <summary>
    ''' Rebuilds layerList from scratch and returns the field itself, so changes the caller makes to
    ''' it affect what makeDeleteList scans.
    ''' </summary>
    Public Function setUpLayers() As Dictionary(Of String, String)
        layerList.Clear()
        For Each kvp1 In objList
            If layerList.ContainsKey(kvp1.Value.layer) = False Then
                layerList.Add(kvp1.Value.layer, kvp1.Value.layer)

            End If
        Next
        Return layerList
    End Function

End Class

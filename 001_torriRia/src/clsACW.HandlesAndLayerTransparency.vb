' Reads and changes drawing objects and layer settings in the active BricsCAD document for the
' rest of the class. The entity helpers lock the document, create a clsIgnoreObjectModify, read or
' edit one object inside a transaction, then call resetIgnoreSetting after the lock is released.
' The layer helpers walk the layer table. setModelTransp saves each layer's transparency and off
' state into the shared modelLayerTransp dictionary, then fades or hides layers.
' setModelTranspToOriginal writes those saved values back, so the two calls are meant to be used
' as a pair. transpValue turns a 0–100 percentage into the alpha byte that the transparency
' setters expect.
Option Compare Text

Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Bricscad.Windows
Imports BricscadDb
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Imports System.ComponentModel
Imports Teigha.Runtime

Partial Public Class clsACW


    ''' <summary>
    ''' Returns the COM handle string of a lightweight polyline and passes its layer name back
    ''' through layer. If the ObjectId is not a Polyline, the DirectCast throws and the inner Catch
    ''' swallows it. The caller then gets an empty string and layer keeps whatever value it had on
    ''' entry.
    ''' </summary>
    Public Shared Function getPolyLineHandle(objID As ObjectId, ByRef layer As String) As String

        Dim adoc As Document
        Dim mydoc As Document
        Dim docLock As DocumentLock = Nothing
        Dim myhandle As String = ""
        Dim aTable As Table
        Dim myLine As Polyline


        Dim resetIgnoreObjectModify As clsIgnoreObjectModify


        ' Created before the document is touched; resetIgnoreSetting is called on it only after
        ' the lock has been disposed.
        resetIgnoreObjectModify = New clsIgnoreObjectModify

        Dim acPLObj As AcadLWPolyline
        Try
            mydoc = Application.DocumentManager.MdiActiveDocument
            ' The lock is needed because the caller may run outside a command context, for example
            ' from a modeless form, where database access otherwise fails.
            docLock = mydoc.LockDocument
            Try
                adoc = Application.DocumentManager.MdiActiveDocument
                Using acTrans As Transaction = adoc.TransactionManager.StartTransaction
                    Dim acBlkTbl As BlockTable
                    acBlkTbl = DirectCast(acTrans.GetObject(adoc.Database.BlockTableId, OpenMode.ForRead), BlockTable)


                    Dim acBlkTblRec As BlockTableRecord
                    acBlkTblRec = DirectCast(acTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)

                    ' Opened only for read and committed unchanged; the commit just ends the
                    ' transaction cleanly.
                    myLine = DirectCast(acTrans.GetObject(objID, OpenMode.ForRead),
                        Polyline)

                    ' The handle and layer are read through the COM wrapper (AcadObject), so
                    ' Handle comes back as the hexadecimal handle string rather than a Handle
                    ' structure.
                    acPLObj = DirectCast(myLine.AcadObject, AcadLWPolyline)
                    layer = acPLObj.Layer
                    myhandle = acPLObj.Handle
                    acTrans.Commit()
                End Using


            Catch ex As Exception

            End Try
        Catch ex As Exception
            modStandardRoutines.debugPrintException(ex)
        Finally
            docLock.Dispose()
        End Try


        resetIgnoreObjectModify.resetIgnoreSetting()


        Return myhandle

    End Function


    ''' <summary>
    ''' Same lookup as the overload above, but it does not report the layer. It returns an empty
    ''' string on any failure inside the transaction.
    ''' </summary>
    Public Shared Function getPolyLineHandle(objID As ObjectId) As String

        Dim adoc As Document
        Dim mydoc As Document
        Dim docLock As DocumentLock = Nothing
        Dim myhandle As String = ""
        Dim aTable As Table
        Dim myLine As Polyline


        Dim resetIgnoreObjectModify As clsIgnoreObjectModify


        resetIgnoreObjectModify = New clsIgnoreObjectModify

        Dim acPLObj As AcadLWPolyline
        Try
            mydoc = Application.DocumentManager.MdiActiveDocument
            docLock = mydoc.LockDocument
            Try
                adoc = Application.DocumentManager.MdiActiveDocument
                Using acTrans As Transaction = adoc.TransactionManager.StartTransaction
                    Dim acBlkTbl As BlockTable
                    acBlkTbl = DirectCast(acTrans.GetObject(adoc.Database.BlockTableId, OpenMode.ForRead), BlockTable)


                    Dim acBlkTblRec As BlockTableRecord
                    acBlkTblRec = DirectCast(acTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)

                    myLine = DirectCast(acTrans.GetObject(objID, OpenMode.ForRead),
                        Polyline)

                    acPLObj = DirectCast(myLine.AcadObject, AcadLWPolyline)
                    myhandle = acPLObj.Handle
                    acTrans.Commit()
                End Using


            Catch ex As Exception

            End Try
        Catch ex As Exception
            modStandardRoutines.debugPrintException(ex)
        Finally
            docLock.Dispose()
        End Try


        resetIgnoreObjectModify.resetIgnoreSetting()


        Return myhandle

    End Function


    ''' <summary>
    ''' Reports the layer and, for a plain Line only, its start and end XY points, even when the
    ''' entity has already been erased. Any other entity type leaves p1 and p2 as Nothing, which
    ''' callers can use to tell the cases apart.
    ''' </summary>
    Public Shared Sub getPipesDelete(objID As ObjectId, ByRef layer As String, ByRef p1 As clsXYPoint, ByRef p2 As clsXYPoint)


        Dim acObject As AcadObject
        Dim myLine As Entity

        Dim myhandle As String = ""

        Dim adoc As Document
        Dim mydoc As Document
        Dim docLock As DocumentLock = Nothing
        Dim aTable As Table
        Dim resetIgnoreObjectModify As clsIgnoreObjectModify
        Dim blnAddText As Boolean = False


        resetIgnoreObjectModify = New clsIgnoreObjectModify
        ' Cleared up front so a failed lookup or a non-line entity never returns points left over
        ' from the caller's variables.
        p1 = Nothing
        p2 = Nothing
        Try
            mydoc = Application.DocumentManager.MdiActiveDocument
            docLock = mydoc.LockDocument
            Try
                adoc = Application.DocumentManager.MdiActiveDocument
                Using acTrans As Transaction = adoc.TransactionManager.StartTransaction
                    Dim acBlkTbl As BlockTable
                    acBlkTbl = DirectCast(acTrans.GetObject(adoc.Database.BlockTableId, OpenMode.ForRead), BlockTable)


                    Dim acBlkTblRec As BlockTableRecord
                    acBlkTblRec = DirectCast(acTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)

                    ' Erased objects can only be opened when openErased is True; this is what lets
                    ' a delete handler still read the geometry of the removed pipe.
                    If objID.IsErased Then
                        myLine = DirectCast(acTrans.GetObject(objID, OpenMode.ForRead, True), Entity)
                    Else
                        myLine = DirectCast(acTrans.GetObject(objID, OpenMode.ForRead), Entity)
                    End If

                    layer = myLine.Layer
                    ' The .NET type name is upper-cased, so a Line gives "LINE". Polyline and
                    ' other types fall into Case Else and return no points.
                    Dim mytypes As String = UCase(myLine.GetType.Name)
                    Select Case mytypes
                        Case "LINE"
                            Dim theLine As Line = TryCast(myLine, Line)
                            p1 = New clsXYPoint
                            p1.x = theLine.StartPoint.X
                            p1.y = theLine.StartPoint.Y
                            p2 = New clsXYPoint
                            p2.x = theLine.EndPoint.X
                            p2.y = theLine.EndPoint.Y
                        Case Else

                    End Select

                    acTrans.Commit()
                End Using


            Catch ex As Exception

            End Try
        Catch ex As Exception
            modStandardRoutines.debugPrintException(ex)
        Finally
            docLock.Dispose()
        End Try


        resetIgnoreObjectModify.resetIgnoreSetting()

    End Sub
    ''' <summary>
    ''' Returns the COM handle string and layer of any entity. If the entity is erased, it is
    ''' briefly unerased to read the handle and then erased again in the same transaction. Once
    ''' committed, the object's erased state is the same as on entry.
    ''' </summary>
    Public Shared Function getObjectHandlePIPES(objID As ObjectId, ByRef layer As String) As String

        Dim myLine As Entity
        Dim acObject As AcadObject
        Dim myhandle As String = ""
        Dim adoc As Document
        Dim mydoc As Document
        Dim docLock As DocumentLock = Nothing
        Dim aTable As Table
        Dim resetIgnoreObjectModify As clsIgnoreObjectModify
        Dim ErasedThenReErased As Boolean = False


        resetIgnoreObjectModify = New clsIgnoreObjectModify
        Try
            mydoc = Application.DocumentManager.MdiActiveDocument
            docLock = mydoc.LockDocument
            Try
                adoc = Application.DocumentManager.MdiActiveDocument
                Using acTrans As Transaction = adoc.TransactionManager.StartTransaction
                    Dim acBlkTbl As BlockTable
                    acBlkTbl = DirectCast(acTrans.GetObject(adoc.Database.BlockTableId, OpenMode.ForRead), BlockTable)


                    Dim acBlkTblRec As BlockTableRecord
                    acBlkTblRec = DirectCast(acTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)

                    If objID.IsErased Then
                        ' The erased object must be opened for write, because Erase(False) is the
                        ' call that unerases it, and that needs write access.
                        myLine = DirectCast(acTrans.GetObject(objID, OpenMode.ForWrite, True), Entity)
                        myLine.Erase(False)
                        ErasedThenReErased = True
                    Else
                        myLine = DirectCast(acTrans.GetObject(objID, OpenMode.ForRead), Entity)
                    End If
                    layer = myLine.Layer
                    acObject = DirectCast(myLine.AcadObject, AcadObject)
                    myhandle = acObject.Handle
                    ' Restores the erased state before the commit, so this read never leaves a
                    ' deleted object back in the drawing.
                    If ErasedThenReErased Then
                        myLine.Erase(True)
                    End If
                    acTrans.Commit()
                End Using


            Catch ex As Exception

            End Try
        Catch ex As Exception
            modStandardRoutines.debugPrintException(ex)
        Finally
            docLock.Dispose()
        End Try


        resetIgnoreObjectModify.resetIgnoreSetting()


        Return myhandle
    End Function


    ''' <summary>
    ''' Deletes a table from the drawing for deleting drawing items
    ''' </summary>
    ''' <param name="objID">Table Object ID</param>
    Public Shared Sub deleteTable(objID As ObjectId)
        Dim adoc As Document
        Dim mydoc As Document
        Dim docLock As DocumentLock = Nothing
        Dim aTable As Table
        Dim resetIgnoreObjectModify As clsIgnoreObjectModify


        resetIgnoreObjectModify = New clsIgnoreObjectModify
        Try
            mydoc = Application.DocumentManager.MdiActiveDocument
            docLock = mydoc.LockDocument
            Try
                adoc = Application.DocumentManager.MdiActiveDocument
                Using acTrans As Transaction = adoc.TransactionManager.StartTransaction
                    Dim acBlkTbl As BlockTable
                    acBlkTbl = DirectCast(acTrans.GetObject(adoc.Database.BlockTableId, OpenMode.ForRead), BlockTable)


                    Dim acBlkTblRec As BlockTableRecord
                    acBlkTblRec = DirectCast(acTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)
                    ' Opened for write because Erase modifies the object. The erase only takes
                    ' effect when the following Commit runs.
                    aTable = DirectCast(acTrans.GetObject(objID, OpenMode.ForWrite),
                    Table)
                    aTable.Erase()

                    acTrans.Commit()
                End Using


            Catch ex As Exception

            End Try
        Catch ex As Exception
            modStandardRoutines.debugPrintException(ex)
        Finally
            ' resetIgnoreSetting runs here in Finally and again after the Try block, so the reset
            ' happens on every path out of the lock.
            resetIgnoreObjectModify.resetIgnoreSetting()
            docLock.Dispose()
        End Try


        resetIgnoreObjectModify.resetIgnoreSetting()

    End Sub
    ''' <summary>
    ''' Hides a table in the drawing
    ''' </summary>
    ''' <param name="objID">Table Object ID</param>
    Public Shared Sub setTableInvisible(objID As ObjectId)
        Dim adoc As Document
        Dim mydoc As Document
        Dim docLock As DocumentLock = Nothing
        Dim aTable As Table
        Dim resetIgnoreObjectModify As clsIgnoreObjectModify


        resetIgnoreObjectModify = New clsIgnoreObjectModify
        Try
            mydoc = Application.DocumentManager.MdiActiveDocument
            docLock = mydoc.LockDocument
            Try
                adoc = Application.DocumentManager.MdiActiveDocument
                Using acTrans As Transaction = adoc.TransactionManager.StartTransaction
                    Dim acBlkTbl As BlockTable
                    acBlkTbl = DirectCast(acTrans.GetObject(adoc.Database.BlockTableId, OpenMode.ForRead), BlockTable)


                    Dim acBlkTblRec As BlockTableRecord
                    acBlkTblRec = DirectCast(acTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)
                    aTable = DirectCast(acTrans.GetObject(objID, OpenMode.ForWrite),
                    Table)
                    aTable.Visible = False

                    acTrans.Commit()
                End Using


            Catch ex As Exception

            End Try
        Catch ex As Exception
            modStandardRoutines.debugPrintException(ex)
        Finally
            resetIgnoreObjectModify.resetIgnoreSetting()
            docLock.Dispose()
        End Try


        resetIgnoreObjectModify.resetIgnoreSetting()

    End Sub
    ''' <summary>
    ''' Looks up a layer by name. It returns True and sets layerObjID when the layer exists, and
    ''' returns False with a null ObjectId otherwise. The result is set by assigning to the function
    ''' name. If an exception occurs, a message box is shown and the function returns its default,
    ''' False.
    ''' </summary>
    Public Shared Function layerObjectID(ByVal layerName As String, ByRef layerObjID As ObjectId) As Boolean
        Dim acCurDb As Database
        Dim acLyrTbl As LayerTable
        Dim acTransMgr As Teigha.DatabaseServices.TransactionManager
        Dim acTrans As Transaction

        acCurDb = Application.DocumentManager.MdiActiveDocument.Database
        acTransMgr = acCurDb.TransactionManager
        ' Unlike the entity helpers, this one takes no document lock, so it relies on being called
        ' where the database is already accessible.
        acTrans = acTransMgr.StartTransaction
        Try
            ' Get the layer table from the drawing
            acLyrTbl = acTransMgr.GetObject(acCurDb.LayerTableId,
                                             OpenMode.ForRead, False)

            ' Check to see if it exists
            Dim myBoolVal As Boolean = (acLyrTbl.Has(layerName))

            ' Entry not found!
            If myBoolVal = False Then
                layerObjID = Nothing
                layerObjectID = False
            Else
                layerObjID = acLyrTbl.Item(layerName)
                layerObjectID = True
            End If
            '
            ' Close the table and the transaction
            '
            acLyrTbl.Dispose()
            acTrans.Commit()

        Catch

            MsgBox("Some Error")
        Finally
            acTrans.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Builds a new dictionary of every layer's transparency, keyed by the trimmed, upper-cased
    ''' layer name. Any dictionary the caller passed in is replaced, not merged.
    ''' </summary>
    Public Shared Sub readLayerTransp(ByRef layerlist As Dictionary(Of String, clsLayerTransp))


        ' Dictionary keys are compared with the default ordinal comparer, not with Option Compare
        ' Text, which is why names are normalised before they are used as keys.
        layerlist = New Dictionary(Of String, clsLayerTransp)

        Dim mylayertransp As clsLayerTransp
        Dim mydoc As Document
        Dim docLock As DocumentLock = Nothing
        Try
            mydoc = Application.DocumentManager.MdiActiveDocument
            docLock = mydoc.LockDocument
            Dim acCurDb = Application.DocumentManager.MdiActiveDocument.Database
            Dim acTransMgr As Teigha.DatabaseServices.TransactionManager

            Dim acLyrTbl As LayerTable
            Dim acLyrTblRec As LayerTableRecord
            Dim acTrans As Transaction

            ' Start a transaction
            acTransMgr = acCurDb.TransactionManager



            acTrans = acTransMgr.StartTransaction


            Try
                ' Open the layer table for write
                acLyrTbl = acTransMgr.GetObject(
                               acCurDb.LayerTableId,
                                OpenMode.ForWrite, False
                )

                For Each layerId As ObjectId In acLyrTbl
                    acLyrTblRec = layerId.GetObject(OpenMode.ForWrite)


                    Dim strName As String = acLyrTblRec.Name
                    Dim name2 As String = Trim(strName.ToUpper)

                    Dim nm As Integer
                    Try

                        ' Reading Alpha can throw when a layer's transparency is not stored as an
                        ' alpha value. Such layers are recorded as 255, which is fully opaque.
                        nm = acLyrTblRec.Transparency.Alpha
                    Catch ex As Exception
                        nm = 255
                    End Try

                    mylayertransp = New clsLayerTransp
                    mylayertransp.layername = name2
                    mylayertransp.setting = nm

                    ' Add throws if two layer names reduce to the same trimmed, upper-cased key.
                    ' That exception goes to the inner Catch, which shows "Some Error", and the
                    ' list is then only partly filled.
                    layerlist.Add(name2, mylayertransp)
                    acLyrTblRec.Dispose()
                Next
                '
                ' Close the table and the transaction
                '
                acLyrTbl.Dispose()
                acTrans.Commit()

            Catch
                MsgBox("Some Error")
            Finally
                acTrans.Dispose()
            End Try
        Catch ex As Exception
            modStandardRoutines.debugPrintException(ex)
        Finally
            docLock.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Saves every layer's transparency and off state in modelLayerTransp, then leaves the layers
    ''' named in layerList switched on with their transparency untouched. All other layers are faded
    ''' to the default drawing-layer percentage. layerList is only checked with ContainsKey, so its
    ''' Integer values are not used here, and its keys must already be trimmed and upper-case to
    ''' match.
    ''' </summary>
    Public Shared Sub setModelTransp(layerList As Dictionary(Of String, Integer))


        ' The default is a percentage converted to an alpha byte. For example, 60 gives 255 × 40 /
        ' 100 = 102, and 100 gives 0, which is fully transparent.
        Dim mystransp = transpValue(zdat.myDefaults.txtDTranspDrawingLayers)
        ' The snapshot is rebuilt on every call. Calling this twice without restoring in between
        ' would save the already-faded state as the original.
        modelLayerTransp = New Dictionary(Of String, clsSaveTransparency)

        Dim mydoc As Document
        Dim docLock As DocumentLock = Nothing
        Dim mylayertransp As clsSaveTransparency
        Try
            mydoc = Application.DocumentManager.MdiActiveDocument
            docLock = mydoc.LockDocument
            Dim acCurDb = Application.DocumentManager.MdiActiveDocument.Database
            Dim acTransMgr As Teigha.DatabaseServices.TransactionManager

            Dim acLyrTbl As LayerTable
            Dim acLyrTblRec As LayerTableRecord
            Dim acTrans As Transaction

            ' Start a transaction
            acTransMgr = acCurDb.TransactionManager



            acTrans = acTransMgr.StartTransaction


            Try
                ' Open the layer table for write
                acLyrTbl = acTransMgr.GetObject(
                               acCurDb.LayerTableId,
                                OpenMode.ForWrite, False
                )

                For Each layerId As ObjectId In acLyrTbl
                    acLyrTblRec = layerId.GetObject(OpenMode.ForWrite)

                    Dim strName As String = acLyrTblRec.Name
                    Dim name2 As String = Trim(strName.ToUpper)

                    ' Only the first layer for each normalised name is saved, so a duplicate key
                    ' cannot make Add throw here.
                    If modelLayerTransp.ContainsKey(name2) = False Then

                        Dim nm As Integer
                        Try
                            nm = acLyrTblRec.Transparency.Alpha
                        Catch ex As Exception
                            nm = 255
                        End Try
                        mylayertransp = New clsSaveTransparency
                        mylayertransp.transp = nm
                        ' The saved flag is the layer's IsOff value, and setModelTranspToOriginal
                        ' assigns it straight back to IsOff.
                        mylayertransp.LayerTurnedOn = acLyrTblRec.IsOff
                        modelLayerTransp.Add(name2, mylayertransp)

                    End If
                    If layerList.ContainsKey(name2) Then
                        ' Layers the caller wants to see are switched on but keep their existing
                        ' transparency.
                        acLyrTblRec.IsOff = False
                    Else
                        acLyrTblRec.Transparency = New Teigha.Colors.Transparency(mystransp)
                        ' A fully transparent layer would be invisible anyway, so it is also
                        ' turned off. Any other default just fades the layer and leaves its on/off
                        ' state alone.
                        If mystransp = 0 Then
                            acLyrTblRec.IsOff = True
                        End If
                    End If
                    acLyrTblRec.Name = strName
                    acLyrTblRec.Dispose()
                Next
                '
                ' Close the table and the transaction
                '
                acLyrTbl.Dispose()
                acTrans.Commit()

            Catch
                MsgBox("Some Error")
            Finally
                acTrans.Dispose()
            End Try
        Catch ex As Exception
            modStandardRoutines.debugPrintException(ex)
        Finally
            docLock.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Writes the transparency and off state saved by setModelTransp back to every layer whose
    ''' normalised name is in modelLayerTransp. It does nothing if no snapshot has been taken. The
    ''' snapshot is not cleared afterwards, so calling this again reapplies the same values.
    ''' </summary>
    Public Shared Sub setModelTranspToOriginal()

        If modelLayerTransp Is Nothing Then
            Return
        End If


        Dim mydoc As Document
        Dim docLock As DocumentLock = Nothing

        Dim mylayertransp As clsSaveTransparency

        Dim mystransp As Byte
        Try
            mydoc = Application.DocumentManager.MdiActiveDocument
            docLock = mydoc.LockDocument
            Dim acCurDb = Application.DocumentManager.MdiActiveDocument.Database
            Dim acTransMgr As Teigha.DatabaseServices.TransactionManager

            Dim acTrans As Transaction

            ' Start a transaction
            acTransMgr = acCurDb.TransactionManager
            acTrans = acTransMgr.StartTransaction


            Try
                ' Open the layer table for write
                Using acLyrTbl As LayerTable = acTransMgr.GetObject(
                               acCurDb.LayerTableId,
                               OpenMode.ForWrite, False
               )
                    ' The layer table is enumerated by hand, and each record is placed in a Using
                    ' block so it is disposed on every pass, including when the per-layer Catch
                    ' swallows an error.
                    Dim r As SymbolTableEnumerator = acLyrTbl.GetEnumerator
                    While r.MoveNext
                        Dim layerId As ObjectId = r.Current
                        Using rec As LayerTableRecord = CType(layerId.GetObject(OpenMode.ForWrite), LayerTableRecord)
                            Dim propName1 As String = rec.Name

                            ' The lookup uses the trimmed, upper-cased name. Layers not found,
                            ' including any added after saving, keep their current settings.
                            If modelLayerTransp.ContainsKey(Trim(propName1.ToUpper)) Then
                                Dim strName As String = rec.Name
                                ' An error on one layer is ignored so the remaining layers are
                                ' still restored, and the transaction still commits.
                                Try


                                    mylayertransp = modelLayerTransp.Item(Trim(strName.ToUpper))

                                    ' The saved value is the raw alpha byte read from the layer,
                                    ' so it is passed straight to the Transparency constructor
                                    ' without going through transpValue.
                                    mystransp = mylayertransp.transp
                                    rec.Transparency = New Teigha.Colors.Transparency(mystransp)
                                    rec.IsOff = mylayertransp.LayerTurnedOn
                                    rec.Name = strName
                                Catch ex As Exception

                                End Try

                            End If

                        End Using
                    End While


                End Using


                acTrans.Commit()

            Catch
                MsgBox("Some Error")
            Finally
                acTrans.Dispose()
            End Try
        Catch ex As Exception
            modStandardRoutines.debugPrintException(ex)
        Finally
            docLock.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Converts a transparency percentage to an alpha byte, where 0% gives 255 (opaque) and 100%
    ''' gives 0. Inputs are first clamped to the range 0–100. For example, -5 is treated as 0 and
    ''' gives 255, and 25 gives 191.25, which CByte rounds to 191.
    ''' </summary>
    Public Shared Function transpValue(myvalue As Integer) As Byte

        If myvalue < 0 Then
            myvalue = 0
        End If
        If myvalue > 100 Then
            myvalue = 100
        End If

        Dim mys As Double = 255.0 * (100 - myvalue) / 100
        ' CByte rounds a midpoint to the nearest even number, so 50% gives 127.5 and becomes 128.
        Dim result As Byte = CByte(mys)

        Return result
    End Function
    ''' <summary>
    ''' Sets every layer in the drawing to the same alpha byte. transpNum is used as a raw alpha, so
    ''' a percentage must be converted with transpValue first. No document lock is taken.
    ''' </summary>
    Public Shared Sub changeLayerTransparancy(transpNum As Byte)
        Dim acCurDb As Database
        Dim acTransMgr As Teigha.DatabaseServices.TransactionManager
        Dim acEd As Editor
        Dim acTrans As Transaction
        Dim acLyrTbl As LayerTable
        Dim acLyrTblRec As LayerTableRecord

        acCurDb = Application.DocumentManager.MdiActiveDocument.Database
        acTransMgr = acCurDb.TransactionManager
        acEd = Application.DocumentManager.MdiActiveDocument.Editor

        ' Start a transaction
        acTrans = acTransMgr.StartTransaction

        Try
            ' Open the layer table for write
            acLyrTbl = acTransMgr.GetObject(
                               acCurDb.LayerTableId,
                               OpenMode.ForWrite, False
                           )

            ' Iterate over each layer in the layer table
            For Each objId As ObjectId In acLyrTbl
                ' Open the layer table record for modification
                acLyrTblRec = objId.GetObject(OpenMode.ForWrite)
                Dim strName As String = acLyrTblRec.Name
                ' This overwrites each layer's transparency without saving the old value, so
                ' setModelTranspToOriginal cannot undo it unless setModelTransp captured the
                ' values earlier.
                acLyrTblRec.Transparency = New Teigha.Colors.Transparency(transpNum)
                acLyrTblRec.Name = strName
                acLyrTblRec.Dispose()

            Next

            '
            ' Close the table and the transaction
            '
            acLyrTbl.Dispose()
            acTrans.Commit()

            ' Force a screen update

            acEd.Regen()
        Catch
            MsgBox("Some Error")
        Finally
            acTrans.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads a single-line text entity's alignment point and its string, using a direct Open with
    ''' openErased set to True rather than a transaction. There is no Catch here, so a non-DBText id
    ''' or a failed open throws to the caller.
    ''' </summary>
    Public Shared Sub getTextXY(objID As ObjectId, ByRef x As Double, ByRef y As Double, ByRef thetext As String)
        Using acTrans As DBObject = objID.Open(OpenMode.ForRead, True)
            Dim myText As DBText = DirectCast(acTrans, DBText)
            x = myText.AlignmentPoint.X
            y = myText.AlignmentPoint.Y
            thetext = myText.TextString
        End Using
    End Sub
    ''' <summary>
    ''' Reads the insertion position of a block reference, even if it has been erased. A wrong
    ''' object type throws to the caller.
    ''' </summary>
    Public Shared Sub getBlockXY(objID As ObjectId, ByRef x As Double, ByRef y As Double)
        Using acTrans As DBObject = objID.Open(OpenMode.ForRead, True)
            Dim myblock As BlockReference = DirectCast(acTrans, Teigha.DatabaseServices.BlockReference)
            x = myblock.Position.X
            y = myblock.Position.Y
        End Using
    End Sub
    ''' <summary>
    ''' Converts a handle string to an ObjectId with getObjIDFromHandle, then passes the work to the
    ''' ObjectId overload.
    ''' </summary>
    Public Shared Sub getXData(objhandle As String, ByRef myxdata() As String, ByRef intHandle As Long, longfixed As Boolean)
        Dim myids As New ObjectId
        getObjIDFromHandle(objhandle, myids)
        getXData(myids, myxdata, intHandle, fixforlong)
    End Sub
    ''' <summary>
    ''' Copies each XData value of an object into myxdata as a string and returns its numeric handle
    ''' through INThandle. Index 0 is always left unused.
    ''' </summary>
    Public Shared Sub getXData(objID As ObjectId, ByRef myxdata() As String, ByRef INThandle As Long, longfixed As Boolean)
        Dim rbf As ResultBuffer = Nothing
        ' If the object cannot be opened, the exception is swallowed. rbf then stays Nothing, and
        ' INThandle keeps the caller's value.
        Try

            Using acTrans As DBObject = objID.Open(OpenMode.ForRead, True)

                rbf = acTrans.XData
                INThandle = acTrans.Handle.Value

            End Using
        Catch ex As Exception

        End Try

        ' An object with no XData, or one that failed to open, gives a one-element array whose
        ' only slot is unused. Callers can detect this as UBound = 0.
        If rbf Is Nothing Then
            ReDim myxdata(0)
            Return
        End If
        Dim rbArray As System.Collections.IEnumerator = rbf.GetEnumerator

        Dim j As Integer = 0
        ReDim myxdata(0)
        While (rbArray.MoveNext())
            Dim tv As TypedValue = CType(rbArray.Current, TypedValue)

            j = j + 1
            ' The array grows by one slot for each value and keeps the entries already copied. For
            ' example, three typed values give myxdata(1) to myxdata(3), with UBound 3. Group
            ' codes are dropped, so only the values are kept.
            ReDim Preserve myxdata(j)
            myxdata(j) = tv.Value.ToString()

        End While

    End Sub

End Class

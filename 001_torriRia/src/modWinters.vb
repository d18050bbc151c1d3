''' <summary>
''' Copies one named block definition from a drawing file on disk into the active BricsCAD
''' document's database. CloneBlock reads FromFile into a separate Teigha Database and finds the
''' block table record called BlockName. It then copies it with WblockCloneObjects into the current
''' block table using DuplicateRecordCloning.Replace, so a block of the same name already in the
''' drawing is replaced. Nested Try/Finally blocks dispose the source transaction, the source
''' database and the target transaction, in that order, whether or not the copy succeeds.
''' </summary>
Module modWinters
    Sub CloneBlock(ByVal FromFile As String, ByVal BlockName As String)
        Dim DOC As Bricscad.ApplicationServices.Document
        DOC = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim db As Teigha.DatabaseServices.Database = DOC.Database
        Dim tm As Teigha.DatabaseServices.TransactionManager = DOC.TransactionManager
        Dim tr As Teigha.DatabaseServices.Transaction = tm.StartTransaction()
        Try
        Dim blockSourceDb As New Teigha.DatabaseServices.Database()
        Try
        'Open BlockName file
        blockSourceDb.ReadDwgFile(FromFile, IO.FileShare.Read, True, "")
        'reading the file using transactionmanager
        Dim trBlockSourceDb As Teigha.DatabaseServices.TransactionManager = blockSourceDb.TransactionManager
        Dim trBlock As Teigha.DatabaseServices.Transaction = trBlockSourceDb.StartTransaction()
        Try
        'open the block tables for the blocksourcedb
        Dim blockSourceBlockTable As Teigha.DatabaseServices.BlockTable
        blockSourceBlockTable = blockSourceDb.BlockTableId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead)
        'open the block in the table
        Dim blockSourceBlock As Teigha.DatabaseServices.BlockTableRecord
        blockSourceBlock = blockSourceBlockTable(BlockName).GetObject(Teigha.DatabaseServices.OpenMode.ForRead)
        'open the block table for the current database
        Dim db1BlockTable As Teigha.DatabaseServices.BlockTable
        db1BlockTable = db.BlockTableId.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite)
        Dim xdfMapping As New Teigha.DatabaseServices.IdMapping
        Dim objCollection As New Teigha.DatabaseServices.ObjectIdCollection
        'place objects in blocksourceblock in objectcollection
        objCollection.Add(blockSourceBlock.ObjectId)
        'transfer blocksourceblock to the current database
        db.WblockCloneObjects(objCollection, db1BlockTable.ObjectId, xdfMapping, Teigha.DatabaseServices.DuplicateRecordCloning.Replace, False)
        ' Only the target transaction is committed; the source transaction is only read from and
        ' is just disposed.
        tr.Commit()
        Finally
        trBlock.Dispose()
        trBlockSourceDb.Dispose()
        End Try
        Finally
        blockSourceDb.Dispose()
        End Try
        Finally
        tr.Dispose()
        tm.Dispose()
        End Try
    End Sub

End Module

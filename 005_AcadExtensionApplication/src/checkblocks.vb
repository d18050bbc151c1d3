' Loads a drawing file into a side database and imports it into the active drawing as a block
' definition. It then places one scaled reference to that block in model space on the HANGERS
' layer. Each attribute definition in the block gets a matching attribute reference holding Test.
' All changes to the active drawing share one transaction, so they appear together on commit.
Imports Bricscad.ApplicationServices
Imports Bricscad.DatabaseServices
Imports Bricscad.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports acApp = Bricscad.ApplicationServices.Application

Module checkblocks
    Public Sub InsertBlock(ByVal BlockPath As String, thePoint As Point3d)

        Dim doc As Document = acApp.DocumentManager.MdiActiveDocument
        Dim openPath As String = BlockPath

        '' Find the file using Host Services
        openPath = HostApplicationServices.Current.FindFile(openPath, doc.Database, FindFileHint.Default)

        Dim doc1 As Document = acApp.DocumentManager.MdiActiveDocument
        Using myDatabase As New Database(False, False)
        'Read the drawing file into our database
        myDatabase.ReadDwgFile(openPath, IO.FileShare.Read, True, Nothing)

        ''Create a transaction on the new database
        Using myTransaction As Transaction = doc1.TransactionManager.StartTransaction()
            ' Insert copies the side database's contents into a block definition named by the
            ' unresolved BlockPath and returns the id that the new reference points at.
            Dim blackId As ObjectId = doc.Database.Insert(BlockPath, myDatabase, False)
            Dim blkTbl As BlockTable = myTransaction.GetObject(doc.Database.BlockTableId, OpenMode.ForRead)
            Dim blkTblRec As BlockTableRecord = myTransaction.GetObject(blkTbl(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
            Dim blkRef As New BlockReference(thePoint, blackId)
            ' One factor from currentscale is applied to all three axes, which keeps the block's
            ' proportions.
            Dim d As Double = currentscale()
            Dim myscale As New Scale3d(d, d, d)
            blkRef.ScaleFactors = myscale

            ' modificato 17/09/2025 -- inizio
            blkRef.Layer = "HANGERS"
            ' modificato 17/09/2025 -- fine

            Try
                blkTblRec.AppendEntity(blkRef)
                myTransaction.TransactionManager.AddNewlyCreatedDBObject(blkRef, True)
            Finally

            End Try

            Dim btr As BlockTableRecord
            btr = myTransaction.GetObject(blkRef.BlockTableRecord, OpenMode.ForRead)
            Dim ent As Entity
            For Each id As ObjectId In btr
                ent = myTransaction.GetObject(id, OpenMode.ForRead)
                If TypeOf ent Is AttributeDefinition Then
                    Dim attdef As AttributeDefinition = ent
                    Dim attref As New AttributeReference
                    ' BlockTransform already carries the insertion point and scale set above, so
                    ' each attribute lands where its definition sits in the placed block.
                    attref.SetAttributeFromBlock(attdef, blkRef.BlockTransform)
                    Dim aid As ObjectId = blkRef.AttributeCollection.AppendAttribute(attref)
                    attref.TextString = "Test"
                    myTransaction.AddNewlyCreatedDBObject(attref, True)
                End If
            Next

            myTransaction.Commit()

            ' The source database is closed after the commit, once its contents have been
            ' copied, and is released on every path when the outer block ends.
            myDatabase.CloseInput(True)
            myDatabase.Dispose()
        End Using
        End Using
    End Sub

End Module

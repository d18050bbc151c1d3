' Adds reduced survey points to the drawing and provides helpers around them. createnewpoints
' makes sure a 'surveypoint' block definition exists and copies the current scale into the module.
' It then passes each point from coordin_reduced_pts to SA_POINTS.stringer_addpoint before
' rebuilding the block-point list with get_all_blockpts. STRC_getnextnumber finds a free point
' number in that list, and InsertBlockpaper places a scaled 'surveypoint' reference in paper space
' using the scale last copied in.
Option Compare Text
Option Strict On
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports BricscadDb

Module mod_createpts_c3d
	''' <summary>
	''' Starts at 1 and is overwritten by createnewpoints; InsertBlockpaper uses it for all three
	''' scale factors.
	''' </summary>
	Dim currentscale As Double = 1
	Private acadObj As BricscadDb.AcadObject
    Public debugging As Boolean
    Dim opoint As SA_POINTS.surveypoint
	Dim ICOUNT As Integer
	Public numptscreated As Integer
	Dim MaximumFields As Integer


    Public Sub createnewpoints(fieldfile As String)

        numptscreated = -1
        Dim I As Integer

        Dim values(2) As Double


        MaximumFields = 4
        Dim newrec As Integer = 88888
        Dim myblock As BricscadDb.AcadBlock
        Dim myblockpresent As Boolean = False
        ' The block is looked up by name through the COM document and created only when absent, so
        ' the points can refer to it.
        For Each myBlock In sub_registry.App.ActiveDocument.Blocks
            If myBlock.Name = "surveypoint" Then
                myblockpresent = True
                Exit For
            End If
        Next
        If Not myblockpresent Then
            SA_POINTS.createnewblock("surveypoint")

        End If

        currentscale = Stringer_globals.currentscale

        Dim errorpts As New ArrayList

        ' reactive_paused stays True only while the points are added; get_all_blockpts then
        ' rereads them.
        reactive_paused = True
        For I = 0 To UBound(coordin_reduced_pts)
            ' The number is shifted by offsetamount, but a positive orig_number takes over: Number
            ' 5 with offsetamount 1000 becomes 1005, or 12 if orig_number is 12. Results of zero
            ' or less are skipped.
            coordin_reduced_pts(I).Number = coordin_reduced_pts(I).Number + offsetamount
            If coordin_reduced_pts(I).orig_number > 0 Then
                coordin_reduced_pts(I).Number = coordin_reduced_pts(I).orig_number
            End If
            If coordin_reduced_pts(I).Number > 0 Then
                SA_POINTS.stringer_addpoint(coordin_reduced_pts(I))

                ' Points for which Setkeyrecord returns False on Stringer.curcodeonly, read after
                ' checkifstring handles the description, are collected in errorpts.
                subcheckifstring.checkifstring(coordin_reduced_pts(I).Rawdescription)
                If mod_main.Setkeyrecord(Stringer.curcodeonly) = False Then
                    errorpts.Add(coordin_reduced_pts(I))
                End If
            End If

        Next

        reactive_paused = False
        Call MOD_BLOCKPTS.get_all_blockpts()
        If errorpts.Count > 0 Then

        End If

    End Sub
    ''' <summary>
    ''' Returns the lowest number from 1 up to 1,000,000 not used as a key in all_pointsarray, e.g.
    ''' 3 for keys 1, 2 and 4. It returns 1 when the array is Nothing, and 0 when every number in
    ''' the range is taken.
    ''' </summary>
    Public Function STRC_getnextnumber() As Long
        Dim testercount As Long = 0
        If MOD_BLOCKPTS.all_pointsarray Is Nothing Then
            STRC_getnextnumber = 1

        Else
            For testercount = 1 To 1000000
                If Not MOD_BLOCKPTS.all_pointsarray.ContainsKey(testercount) Then
                    STRC_getnextnumber = testercount
                    Exit For
                End If

            Next
        End If
    End Function
    ''' <summary>
    ''' Inserts a reference at the point's easting and northing, with zero elevation and rotation,
    ''' into paper space under a document lock and a transaction. If the 'surveypoint' definition is
    ''' missing or any step throws, the error is shown in a message box, the transaction is not
    ''' committed and the function returns Nothing.
    ''' </summary>
    Public Function InsertBlockpaper(ByVal incomingpoint As SA_POINTS.surveypoint) As BricscadDb.AcadBlockReference

        Dim blkName As String = "surveypoint"
        Dim rotate As Double = 0
        Dim blockPosition As New Point3d(incomingpoint.Easting, incomingpoint.Northing, 0)

        Dim myDocument = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

        Dim mylockdocument As Bricscad.ApplicationServices.DocumentLock = myDocument.LockDocument()
        Using mylockdocument
            Dim acDb As Teigha.DatabaseServices.Database = myDocument.Database

            Dim ed As Bricscad.EditorInput.Editor = myDocument.Editor

            ' Start a Transaction
            Using tr As Teigha.DatabaseServices.Transaction = myDocument.TransactionManager.StartTransaction()
                Try
                    Using xdb As New Teigha.DatabaseServices.Database(False, True)

                        Dim blkId As Teigha.DatabaseServices.ObjectId = CType(tr.GetObject(acDb.BlockTableId, Teigha.DatabaseServices.OpenMode.ForRead), Teigha.DatabaseServices.BlockTable).Item(blkName)


                        ' Open the Block table for read
                        Dim acBlkTbl As Teigha.DatabaseServices.BlockTable

                        acBlkTbl = CType(tr.GetObject(acDb.BlockTableId, Teigha.DatabaseServices.OpenMode.ForRead, True), Teigha.DatabaseServices.BlockTable)

                        Dim acBlkTblRec As Teigha.DatabaseServices.BlockTableRecord
                        acBlkTblRec = CType(tr.GetObject(acBlkTbl(Teigha.DatabaseServices.BlockTableRecord.PaperSpace), Teigha.DatabaseServices.OpenMode.ForWrite, True), Teigha.DatabaseServices.BlockTableRecord)

                        Dim blkRef As Teigha.DatabaseServices.BlockReference
                        blkRef = New Teigha.DatabaseServices.BlockReference(blockPosition, blkId)

                        blkRef.Rotation = rotate
                        blkRef.ScaleFactors = New Scale3d(currentscale, currentscale, currentscale)

                        acBlkTblRec.AppendEntity(blkRef)
                        tr.AddNewlyCreatedDBObject(blkRef, True)
                        ' The COM wrapper of the new entity is what the caller receives once the
                        ' commit succeeds.
                        InsertBlockpaper = CType(blkRef.AcadObject, BricscadDb.AcadBlockReference)
                        tr.Commit()

                    End Using
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try


            End Using

        End Using

    End Function

End Module

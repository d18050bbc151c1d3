' Keeps a shared in-memory list that pairs each alignment name with the hex handle of a tiny
' marker Mline in model space. drawAlignment creates that Mline at the alignment's starting point,
' tags it with XData under the AJEBCSDALIGNMENT application and records it in the list.
' updateAlignmentManager rebuilds the list from scratch by scanning model space for tagged Mlines,
' erasing duplicates and any whose name is not in the given project list. redraw and
' deleteCSDGripEditableAlignment look entries up by name and turn the stored handle back into an
' ObjectId through returnObjectID before opening the entity. Option Compare Text makes every plain
' = comparison between names case-insensitive.
Option Compare Text
Imports System.Drawing
Imports Bricscad.Runtime
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

''' <summary>
''' One tracked marker: the alignment name and the handle of its Mline as text, which returnObjectID
''' later reads as base-16.
''' </summary>
Public Class BELVETECAlignmentItem
    Public alignmentName As String
    Public objHandle As String
    Public Sub New(ByVal alignmentName As String, ByVal objHandle As String)
        Me.alignmentName = alignmentName
        Me.objHandle = objHandle
    End Sub
End Class
Public Class BELVETECAlignmentDrawManager
    ''' <summary>
    ''' Guard flag that makes updateAlignmentManager ignore calls made while a scan is already
    ''' running.
    ''' </summary>
    Public Shared processingData As Boolean = False
    ''' <summary>
    ''' Shared list filled by drawAlignment and updateAlignmentManager, and searched by
    ''' alignmentExists, redraw and the delete method.
    ''' </summary>
    Public Shared alignmentManager As New List(Of BELVETECAlignmentItem)
    Public Shared useGripEditableAlignment As Boolean = True
    ''' <summary>
    ''' Builds one point per IP of the named alignment, in IP order, keeping only the x and y that
    ''' returnIP writes back. The loop is 1-based up to ipCount, so an alignment with zero IPs gives
    ''' an empty list.
    ''' </summary>
    Public Shared Function returnAlignmentIPs(ByVal alignmentName As String) As List(Of BELVETECGeom.point)
        Dim nRetPoints As New List(Of BELVETECGeom.point)
        Dim thisAlign As clsMyAlignment
        Dim tempAlign = myalign.findAlignment(alignmentName)
        thisAlign = myalign.GetAlignmentByNo(tempAlign, True)
        Dim j As Integer, i As Integer = thisAlign.ipCount()
        Dim x, y, sta, ang, radius As Double
        Dim tangent As Integer
        For j = 1 To i
            thisAlign.returnIP(j, x, y, sta, ang, radius, tangent)
            nRetPoints.Add(New BELVETECGeom.point(x, y))
        Next
        Return nRetPoints
    End Function
    ''' <summary>
    ''' Resolves a stored handle string against the active document's database, reading the text as
    ''' hex, so "1F" becomes handle 31. An unknown handle gives a new, null ObjectId. If the text
    ''' cannot be converted, the exception is swallowed and the function ends without a Return,
    ''' which yields the default ObjectId.
    ''' </summary>
    Public Shared Function returnObjectID(ByVal handleAsString As String) As ObjectId
        Try
            Dim AcDoc As Document = Application.DocumentManager.MdiActiveDocument
            Dim destDb As Database = AcDoc.Database
            Dim id As ObjectId
            Dim gotHandle As Long = Convert.ToInt64(handleAsString, 16)
            Dim myHandle As New Handle(gotHandle)
            If destDb.TryGetObjectId(myHandle, id) = True Then
                Return id
            Else
                Return New ObjectId
            End If
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Rescans model space and rebuilds alignmentManager, and reDraw asks each kept Mline to
    ''' regenerate its graphics. Example: projectAlignments holds {"A"} and model space has Mlines
    ''' tagged A, A and B. The first A is kept and recorded, the second A and the B are erased, and
    ''' the list ends with one item.
    ''' </summary>
    Public Shared Sub updateAlignmentManager(ByVal reDraw As Boolean, ByVal projectAlignments As List(Of String))
        If processingData = False Then
            processingData = True
            Try
                Dim alignsFound As New List(Of String)
                Dim ed As Editor = Application.DocumentManager.MdiActiveDocument.Editor

                Dim AcDoc As Document = Application.DocumentManager.MdiActiveDocument
                Dim destDb As Database = AcDoc.Database

                ' The list is cleared before the scan, so entries made earlier by drawAlignment
                ' survive only if their Mline is found again.
                alignmentManager.Clear()
                Dim nCount As Integer = 0
                Using AcDoc.LockDocument()
                    Using acTrans As Transaction = destDb.TransactionManager.StartTransaction()
                        Dim acBlkTbl As BlockTable = TryCast(acTrans.GetObject(destDb.BlockTableId, OpenMode.ForRead), BlockTable)
                        Dim acBlkTblRec As BlockTableRecord = TryCast(acTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)
                        For Each objID As Teigha.DatabaseServices.ObjectId In acBlkTblRec
                            nCount += 1
                            Dim entityObject As Teigha.DatabaseServices.DBObject = Nothing
                            Try
                                Try
                                    ' Each entity is opened for write so that it can be erased in
                                    ' place. Entities that fail to open are left as Nothing and
                                    ' skipped.
                                    entityObject = acTrans.GetObject(objID, OpenMode.ForWrite, False, False)
                                Catch ex As System.Exception

                                End Try
                                If Not entityObject Is Nothing Then
                                    If TypeOf entityObject Is Mline Then
                                        Dim thisMline As Teigha.DatabaseServices.Mline = entityObject
                                        If Not thisMline.XData Is Nothing Then
                                            ' Index 0 is the 1001 application name and index 1 is
                                            ' the 1000 alignment name, matching the buffer that
                                            ' drawAlignment writes. Mlines whose XData has another
                                            ' application name are left untouched.
                                            If thisMline.XData.AsArray()(0).Value = "AJEBCSDALIGNMENT" Then
                                                If projectAlignments.Contains(thisMline.XData.AsArray()(1).Value) Then
                                                    ' alignsFound makes the first Mline met in
                                                    ' model-space order the one that is kept for each
                                                    ' name.
                                                    If alignsFound.Contains(thisMline.XData.AsArray()(1).Value) = False Then
                                                        alignmentManager.Add(New BELVETECAlignmentItem(thisMline.XData.AsArray()(1).Value, thisMline.ObjectId.Handle.ToString))
                                                        alignsFound.Add(thisMline.XData.AsArray()(1).Value)
                                                        If reDraw = True Then thisMline.RecordGraphicsModified(True)
                                                    Else
                                                        thisMline.Erase()
                                                    End If
                                                Else
                                                    thisMline.Erase()
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Catch ex As System.Exception
                                processingData = False
                            End Try
                        Next
                        ' The commit makes the erasures permanent. Disposing the transaction
                        ' without it would undo them.
                        acTrans.Commit()
                    End Using
                End Using
            Catch ex As System.Exception
                processingData = False
            End Try
            processingData = False
        End If
    End Sub
    ''' <summary>
    ''' Linear search over the tracked list. The comparison ignores case because of Option Compare
    ''' Text.
    ''' </summary>
    Public Shared Function alignmentExists(ByVal alignmentName As String) As Boolean
        For Each alignItem In alignmentManager
            If alignItem.alignmentName = alignmentName Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Regenerates the graphics of every Mline tracked under the name. If the name is not tracked,
    ''' a new marker is drawn on the given layer instead. Any failure is swallowed.
    ''' </summary>
    Public Shared Sub redraw(ByVal alignmentName As String, ByVal layer As String)
        Try
            If alignmentExists(alignmentName) = True Then
                Dim ed As Editor = Application.DocumentManager.MdiActiveDocument.Editor

                Dim AcDoc As Document = Application.DocumentManager.MdiActiveDocument
                Dim destDb As Database = AcDoc.Database
                Using acTrans As Transaction = destDb.TransactionManager.StartTransaction()
                    For Each alignItem In alignmentManager
                        If alignItem.alignmentName = alignmentName Then
                            ' The handle goes through returnObjectID. If an entry's handle no
                            ' longer resolves, GetObject throws and the outer Catch ends the whole
                            ' redraw.
                            Dim thisMsline As Mline = CType(acTrans.GetObject(returnObjectID(alignItem.objHandle), OpenMode.ForWrite), Mline)
                            thisMsline.RecordGraphicsModified(True)
                        End If
                    Next
                    acTrans.Commit()
                End Using
            Else
                drawAlignment(alignmentName, layer)
            End If
        Catch ex As System.Exception

        End Try
    End Sub
    ''' <summary>
    ''' Erases every tracked Mline with the given name, then drops those entries from the list.
    ''' </summary>
    Public Shared Sub deleteCSDGripEditableAlignment(ByVal alignmentName As String)
        Try
            Dim ed As Editor = Application.DocumentManager.MdiActiveDocument.Editor

            Dim AcDoc As Document = Application.DocumentManager.MdiActiveDocument
            Dim destDb As Database = AcDoc.Database

            Using AcDoc.LockDocument()
                Using acTrans As Transaction = destDb.TransactionManager.StartTransaction()
                    For Each alignItem In alignmentManager
                        ' The per-item Try lets one bad handle fail on its own without stopping
                        ' the other erasures in the same transaction.
                        Try
                            If alignItem.alignmentName.ToUpper = alignmentName.ToUpper Then
                                Dim thisMsline As Mline = CType(acTrans.GetObject(returnObjectID(alignItem.objHandle), OpenMode.ForWrite), Mline)
                                thisMsline.Erase()
                            End If
                        Catch ex As System.Exception

                        End Try
                    Next
                    acTrans.Commit()
                End Using
            End Using
            ' The matches are collected first and removed afterwards, because removing from
            ' alignmentManager inside its own For Each would throw.
            Dim itemsToDelete As New List(Of BELVETECAlignmentItem)
            For Each alignItem In alignmentManager
                If alignItem.alignmentName = alignmentName Then itemsToDelete.Add(alignItem)
            Next
            For Each alignItem In itemsToDelete
                alignmentManager.Remove(alignItem)
            Next
        Catch ex As System.Exception

        End Try
    End Sub
    ''' <summary>
    ''' Does nothing when findAlignment returns 0 or no alignment object comes back. Otherwise it
    ''' needs at least one geometry item from returnBELVETECAlignGeom before it creates the marker.
    ''' </summary>
    Public Shared Sub drawAlignment(ByVal alignmentName As String, ByVal layer As String)

        Try
            Dim tempAlign As Integer = myalign.findAlignment(alignmentName)
            If tempAlign <> 0 Then
                Dim thisAlign As clsMyAlignment = myalign.GetAlignmentByNo(tempAlign, True)
                If Not thisAlign Is Nothing Then
                    Dim x, y, z As Double
                    ' The marker is anchored at the alignment's starting station with zero offset.
                    ' z is read but not used.
                    thisAlign.pointLocation(thisAlign.startingStation, 0, x, y, z)
                    Dim basePt As New BELVETECGeom.point(x, y)

                    Dim retAlignGeom As List(Of BELVETECAlignmentGeom) = thisAlign.returnBELVETECAlignGeom(True)

                    If retAlignGeom.Count > 0 Then
                        Dim ed As Editor = Application.DocumentManager.MdiActiveDocument.Editor

                        Dim AcDoc As Document = Application.DocumentManager.MdiActiveDocument
                        Dim destDb As Database = AcDoc.Database
                        Dim thisMsline As Mline
                        Using AcDoc.LockDocument()
                            Using acTrans As Transaction = destDb.TransactionManager.StartTransaction()

                                thisMsline = New Mline
                                Dim acBlkTbl As BlockTable = DirectCast(acTrans.GetObject(destDb.BlockTableId, OpenMode.ForRead), BlockTable)
                                Dim acBlkTblRec As BlockTableRecord = DirectCast(acTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)
                                With thisMsline
                                    ' With a scale of 0.0001 and a second vertex 0.0001 away in
                                    ' both X and Y, the Mline is a very small entity at basePt on
                                    ' the layer that was passed in.
                                    .Scale = 0.0001
                                    .Style = destDb.CmlstyleID
                                    .Normal = Vector3d.ZAxis
                                    .Justification = MlineJustification.Top

                                    .AppendSegment(New Teigha.Geometry.Point3d(basePt.X, basePt.Y, 0))

                                    .AppendSegment(New Teigha.Geometry.Point3d(basePt.X + 0.0001, basePt.Y + 0.0001, 0))

                                    .Visible = True
                                    .Layer = layer
                                    Dim regAppTable As RegAppTable = DirectCast(acTrans.GetObject(destDb.RegAppTableId, OpenMode.ForRead), RegAppTable)
                                    ' The application name has to be registered in the RegAppTable
                                    ' before XData can use it. The table is upgraded to write only
                                    ' when the name is missing.
                                    If Not regAppTable.Has("AJEBCSDALIGNMENT") Then
                                        regAppTable.UpgradeOpen()
                                        Dim regAppTblRcd As New RegAppTableRecord
                                        regAppTblRcd.Name = "AJEBCSDALIGNMENT"
                                        regAppTable.Add(regAppTblRcd)
                                        acTrans.AddNewlyCreatedDBObject(regAppTblRcd, True)
                                    End If

                                    ' The 1001 code holds the application name and the 1000 code
                                    ' holds the alignment name. updateAlignmentManager reads them
                                    ' back as indexes 0 and 1.
                                    .XData = New Teigha.DatabaseServices.ResultBuffer(New Teigha.DatabaseServices.TypedValue(1001, "AJEBCSDALIGNMENT"), New Teigha.DatabaseServices.TypedValue(1000, alignmentName))
                                    acBlkTblRec.AppendEntity(thisMsline)
                                    acTrans.AddNewlyCreatedDBObject(thisMsline, True)
                                End With
                                acTrans.Commit()
                                ' The handle is recorded after the commit, once the Mline has been
                                ' added to the database and holds a handle.
                                alignmentManager.Add(New BELVETECAlignmentItem(alignmentName, thisMsline.ObjectId.Handle.ToString))
                            End Using
                        End Using
                        ' Releases the managed wrapper after the transaction has closed. The
                        ' database entity stays in the drawing.
                        If Not thisMsline Is Nothing Then thisMsline.Dispose()
                    End If
                End If
            End If
        Catch ex As System.Exception

        End Try
    End Sub
End Class

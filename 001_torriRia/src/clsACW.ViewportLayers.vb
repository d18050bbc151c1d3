Option Compare Text
Imports Teigha.DatabaseServices
Imports Bricscad.ApplicationServices

Partial Public Class clsACW

    ''' <summary>
    ''' Freezes, in the viewport of that layout with that handle, the model space layers (oldName)
    ''' of the labels drawn for it in paper space, so the model copies do not show through. A
    ''' missing viewport or layer is skipped.
    ''' </summary>
    Public Shared Sub freezeLayerInLayout(ByVal layers As List(Of clsMatchedStrings), ByVal layoutName As String, ByVal viewportHandle As Long)
        Dim db As Database = Application.DocumentManager.MdiActiveDocument.Database
        Dim ig As New clsIgnoreObjectModify
        Using acLckDoc As DocumentLock = Application.DocumentManager.MdiActiveDocument.LockDocument()
            Using acTrans As Transaction = db.TransactionManager.StartTransaction()
                Dim vp As Viewport = getviewport(New clsARDViewport With {.LayoutName10 = layoutName, .viewPortHandle6 = viewportHandle}, acTrans)
                If vp IsNot Nothing Then
                    Dim lt As LayerTable = acTrans.GetObject(db.LayerTableId, OpenMode.ForRead)
                    Dim ids As New ObjectIdCollection
                    For Each l In layers
                        If lt.Has(l.oldName) Then ids.Add(lt(l.oldName))
                    Next
                    If ids.Count > 0 Then vp.FreezeLayersInViewport(ids.GetEnumerator())
                End If
                acTrans.Commit()
            End Using
        End Using
        ig.resetIgnoreSetting()
    End Sub
End Class

' Keeps an ordered list of boundary polylines and connects them to the drawing, to an editing grid
' and to the XML loader. Each boundary's elementID is used as a drawing handle, so zooming,
' highlighting and the deletion check all resolve it with HandleToObject and treat any exception
' as a missing object. The grid round trip (writeToFlex, then the user edits, then readFromFlex)
' carries only ID, type, setting and description; readBoundaryCoords must run afterwards to fill
' coordinates from the drawing. List order matters, because checkOuter accepts an "Outer" boundary
' only at index 0, and moveUp/moveDown exist to reorder it.
Option Compare Text

<Serializable()>
Public Class clsDTMBDYPoly1

    Private highLight As Boolean
    Public bdyList As List(Of clsDTMBDYPoly0)

    ''' <summary>
    ''' Shifts every stored vertex of every boundary in place by the same offset; the drawing
    ''' objects themselves are not moved.
    ''' </summary>
    Public Sub move(ByVal delx As Double, ByVal dely As Double)
        Dim oneBDY As clsDTMBDYPoly0
        Dim i As clsXYPoint
        For Each oneBDY In Me.bdyList
            For Each i In oneBDY.bdycoords
                i.X += delx
                i.Y += dely
            Next
        Next
    End Sub
    Sub New()
        Me.bdyList = New List(Of clsDTMBDYPoly0)
        Me.highLight = False
    End Sub
    Public Sub addLineFromXML(ByVal oneLine As String)
        Dim aBoundary As New torriRia.clsDTMBDYPoly0
        Call aBoundary.breakString(oneLine)
        Me.bdyList.Add(aBoundary)
    End Sub


    ''' <summary>
    ''' Looks up the polyline by its handle and zooms to its bounding box grown by 15 drawing units
    ''' on each side; any failure in the lookup, cast or bounding box is reported as a deleted
    ''' boundary.
    ''' </summary>
    Public Sub zoomTo(ByVal item As String)
        Dim adoc As BricscadApp.AcadDocument
        Dim boundaryObject As BricscadDb.AcadLWPolyline
        adoc = clsACW.acadDWG
        Try
            boundaryObject = adoc.HandleToObject(item)
            Dim Min(2) As Double
            Dim Max(2) As Double
            Call boundaryObject.GetBoundingBox(Min, Max)
            Min(0) = Min(0) - 15
            Min(1) = Min(1) - 15
            Max(0) = Max(0) + 15
            Max(1) = Max(1) + 15
            Call clsACW.ZoomWindow(Min, Max)
        Catch ex As Exception
            MsgBox("This boundary has been deleted", , "Civil Site Design")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the handle lookup or the bounding-box call throws, False otherwise; the
    ''' padding on Min/Max plays no part in the result.
    ''' </summary>
    Public Function itemDeleted(ByVal item As String) As Boolean
        Dim adoc As BricscadApp.AcadDocument
        Dim boundaryObject As BricscadDb.AcadLWPolyline
        adoc = clsACW.acadDWG
        Try
            boundaryObject = adoc.HandleToObject(item)
            Dim Min(2) As Double
            Dim Max(2) As Double
            Call boundaryObject.GetBoundingBox(Min, Max)
            Min(0) = Min(0) - 15
            Min(1) = Min(1) - 15
            Max(0) = Max(0) + 15
            Max(1) = Max(1) + 15
            itemDeleted = False
        Catch ex As Exception
            itemDeleted = True
        End Try
    End Function

    Public Sub writeToFlex(ByVal flex As DataGridView)
        Call clearFlex(flex, False)
        Dim oneBDY As clsDTMBDYPoly0
        Dim rowNum As Integer = 0
        For Each oneBDY In Me.bdyList
            ' Adds a row whenever the grid has fewer than rowNum + 2 rows, so at least one row
            ' always stays beyond the one being written; with a one-row grid, writing row 0 first
            ' grows it to two rows.
            If (rowNum + 2) > flex.Rows.Count Then
                flex.Rows.Add()
            End If
            flex.Rows(rowNum).Cells(0).Value = oneBDY.elementID
            flex.Rows(rowNum).Cells(1).Value = oneBDY.bdyType
            flex.Rows(rowNum).Cells(2).Value = oneBDY.bdySetting
            flex.Rows(rowNum).Cells(3).Value = oneBDY.bdyDescription
            rowNum = rowNum + 1
        Next
    End Sub


    ''' <summary>
    ''' Finds the first boundary whose elementID equals item (case-insensitive under Option Compare
    ''' Text) and swaps it with the one above; unknown IDs, the top entry and lists of 0 or 1 items
    ''' are left unchanged.
    ''' </summary>
    Public Sub moveUp(ByVal item As String, ByVal flex As DataGridView)


        If Me.bdyList.Count <= 1 Then
            Exit Sub
        End If
        Dim pos1 As Integer = -1
        Dim j As Integer
        For j = 0 To Me.bdyList.Count - 1
            If item = Me.bdyList.Item(j).elementID Then
                pos1 = j
                Exit For
            End If
        Next
        If pos1 < 0 Then
            Exit Sub
        End If
        If pos1 = 0 Then
            Exit Sub
        End If
        ' Only the list is reordered here; the grid cells are not rewritten, so the caller must
        ' refresh the grid to show the new order.
        Call Me.switch(pos1, pos1 - 1)
        Try
            ' Moves the grid selection to the row the item now occupies; a missing row throws and
            ' is ignored.
            flex.CurrentCell = flex.Rows(pos1 - 1).Cells(0)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Swaps two list entries; both indexes must already be in range, which moveUp and moveDown
    ''' check before calling.
    ''' </summary>
    Private Sub switch(ByVal pos1 As Integer, ByVal pos2 As Integer)
        Dim pos1bdy As clsDTMBDYPoly0 = Me.bdyList.Item(pos1)
        Me.bdyList.Item(pos1) = Me.bdyList.Item(pos2)
        Me.bdyList.Item(pos2) = pos1bdy
    End Sub

    ''' <summary>
    ''' Mirror of moveUp: swaps the first matching boundary with the one below it, doing nothing for
    ''' the last entry or an unknown ID.
    ''' </summary>
    Public Sub moveDown(ByVal item As String, ByVal flex As DataGridView)
        If Me.bdyList.Count <= 1 Then
            Exit Sub
        End If
        Dim pos1 As Integer = -1
        Dim j As Integer
        For j = 0 To Me.bdyList.Count - 1
            If item = Me.bdyList.Item(j).elementID Then
                pos1 = j
                Exit For
            End If
        Next
        If pos1 < 0 Then
            Exit Sub
        End If
        If pos1 = Me.bdyList.Count - 1 Then
            Exit Sub
        End If

        Call Me.switch(pos1, pos1 + 1)
        Try
            flex.CurrentCell = flex.Rows(pos1 + 1).Cells(0)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds a new list without every boundary whose elementID matches, so duplicate IDs are all
    ''' removed; the list reference is replaced, not edited.
    ''' </summary>
    Public Sub delete(ByVal item As String)
        Dim j As clsDTMBDYPoly0
        Dim newList As New List(Of clsDTMBDYPoly0)
        For Each j In Me.bdyList
            If j.elementID <> item Then
                newList.Add(j)
            End If
        Next
        Me.bdyList = newList
    End Sub

    ''' <summary>
    ''' Rebuilds the list from the grid, skipping rows whose first cell is blank, including the
    ''' empty new-entry row; blank type and setting fall back to "Show" and "Exact".
    ''' </summary>
    Public Sub readFromFlex(ByVal flex As DataGridView)
        Me.bdyList = New List(Of clsDTMBDYPoly0)
        Dim row As DataGridViewRow
        For Each row In flex.Rows
            If Trim(row.Cells(0).Value) <> "" Then
                Dim newBoundary As New torriRia.clsDTMBDYPoly0
                newBoundary.elementID = row.Cells(0).Value
                newBoundary.bdyType = row.Cells(1).Value
                newBoundary.bdySetting = row.Cells(2).Value
                newBoundary.bdyDescription = row.Cells(3).Value
                If Trim(newBoundary.bdyType) = "" Then
                    newBoundary.bdyType = "Show"
                End If
                If Trim(newBoundary.bdySetting) = "" Then
                    newBoundary.bdySetting = "Exact"
                End If


                Me.bdyList.Add(newBoundary)
            End If
        Next
    End Sub


    Public Sub highLightALLPoly(ByVal flag As Boolean)
        Dim adoc As BricscadApp.AcadDocument
        Dim boundaryObject As BricscadDb.AcadLWPolyline
        adoc = clsACW.acadDWG
        ' Each boundary is tried on its own, so a handle that no longer resolves is skipped
        ' without stopping the rest.
        For Each boundary In Me.bdyList
            Try
                boundaryObject = adoc.HandleToObject(boundary.elementID)
                Call boundaryObject.Highlight(flag)
            Catch ex As Exception

            End Try
        Next
    End Sub

    ''' <summary>
    ''' Highlights only the first boundary whose ID matches and then returns; if its lookup throws,
    ''' the loop carries on and may reach a later entry with the same ID.
    ''' </summary>
    Public Sub highLightOnePoly(ByVal flag As Boolean, ID As String)
        Dim adoc As BricscadApp.AcadDocument
        Dim boundaryObject As BricscadDb.AcadLWPolyline
        adoc = clsACW.acadDWG
        For Each boundary In Me.bdyList
            Try
                If boundary.elementID = ID Then
                    boundaryObject = adoc.HandleToObject(boundary.elementID)
                    Call boundaryObject.Highlight(flag)
                    Exit Sub
                End If
            Catch ex As Exception

            End Try
        Next
    End Sub
    ''' <summary>
    ''' Sets the highlight of every boundary that still resolves and zooms to the union of their
    ''' bounding boxes, padded by 15 units.
    ''' </summary>
    Public Sub showAll(ByVal highlighSetting As Boolean)
        Dim adoc As BricscadApp.AcadDocument
        Dim boundaryObject As BricscadDb.AcadLWPolyline
        Dim Min(2) As Double
        Dim Max(2) As Double
        Dim xmin(2) As Double
        Dim xmax(2) As Double
        Dim first As Boolean = True
        adoc = clsACW.acadDWG
        For Each boundary In Me.bdyList
            Try
                boundaryObject = adoc.HandleToObject(boundary.elementID)
                Call boundaryObject.Highlight(highlighSetting)
                Call boundaryObject.GetBoundingBox(Min, Max)
                ' The first successful box seeds the union and later boxes only widen it: boxes
                ' (0,0)-(10,5) and (20,-3)-(25,4) give (0,-3)-(25,5), padded to (-15,-18)-(40,20).
                If first = True Then
                    first = False
                    xmin(0) = Min(0)
                    xmin(1) = Min(1)
                    xmax(0) = Max(0)
                    xmax(1) = Max(1)
                Else
                    xmin(0) = Math.Min(xmin(0), Min(0))
                    xmin(1) = Math.Min(xmin(1), Min(1))
                    xmax(0) = Math.Max(xmax(0), Max(0))
                    xmax(1) = Math.Max(xmax(1), Max(1))
                End If
            Catch ex As Exception

            End Try
        Next
        ' If no boundary resolved, xmin and xmax are still zero, so the zoom window becomes
        ' (-15,-15)-(15,15).
        xmin(0) = xmin(0) - 15
        xmin(1) = xmin(1) - 15
        xmax(0) = xmax(0) + 15
        xmax(1) = xmax(1) + 15
        Call clsACW.ZoomWindow(xmin, xmax)

    End Sub
    Public Sub readBoundaryCoords(ByVal tolerance As Double)
        Dim boundary As clsDTMBDYPoly0
        For Each boundary In Me.bdyList
            Call boundary.readPolyLine(tolerance)
        Next
    End Sub

    ''' <summary>
    ''' Out-of-range num returns False and leaves bdyclass untouched; in range it hands back the
    ''' boundary and returns that boundary's usable flag, so a False result can still come with
    ''' bdyclass set.
    ''' </summary>
    Public Function returnBdy(ByVal num As Integer, ByRef bdyclass As torriRia.clsDTMBDYPoly0) As Boolean
        If num < 0 Or num > Me.bdyList.Count - 1 Then
            returnBdy = False
        Else
            bdyclass = Me.bdyList.Item(num)
            returnBdy = bdyclass.usable
        End If
    End Function
    ''' <summary>
    ''' Returns False for an empty list or when "Outer" appears at any index past 0; outerused is
    ''' only ever set to True, so the caller must initialise it. [Outer, Show] gives True with
    ''' outerused True; [Show, Outer] gives False.
    ''' </summary>
    Public Function checkOuter(ByRef outerused As Boolean) As Boolean
        If Me.bdyList.Count = 0 Then
            checkOuter = False
            Exit Function
        End If
        If Me.bdyList(0).bdyType = "Outer" Then
            outerused = True
        End If
        For j = 1 To Me.bdyList.Count - 1
            If Me.bdyList(j).bdyType = "Outer" Then
                checkOuter = False
                Exit Function
            End If
        Next
        checkOuter = True
    End Function
End Class

''' <summary>
''' Breaks already-filled columns into width-limited pages, then stacks the pages vertically. Call
''' addpages first, then computepages to set each page's number and insert point, then
''' computeAllInserts to lay out each page's columns from that point.
''' </summary>
Public Class clsAllPages2
    Public pages2 As New List(Of clsOnePageHolder0)
    Public globals As clsObjGlobals
    Public Sub computeAllInserts()
        For Each onepage In pages2
            onepage.computerowscolumns()
        Next
    End Sub

    Public Sub computepages(initialx As Double, initialy As Double)
        Dim xVal = initialx
        Dim YVal = initialy
        For i = 0 To pages2.Count - 1
            If i > 0 Then
                ' Each page after the first steps by the clearance plus the larger of the title
                ' height and that page's tallest column; clearance 10, title 200 and column 250
                ' add 260.
                Dim wantedHeight = Math.Max(globals.titlesheetHeighty7, pages2(i).maximumHeight())
                YVal += globals.scaleSettings.txtDRowClearance.Value + wantedHeight
            End If
            pages2(i).pageNumber = i + 1
            pages2(i).insertPoint.x = xVal
            pages2(i).insertPoint.y = YVal
        Next
    End Sub
    Public Sub addpages(firstCollection As List(Of clsFirstContainerRowOrCol1))
        pages2.Clear()
        Dim newpage As New clsOnePageHolder0(globals)
        pages2.Add(newpage) 'first page

        For Each col In firstCollection
            If Not newpage.addcolumn(col) Then 'start a new page
                newpage = New clsOnePageHolder0(globals)
                pages2.Add(newpage)
                newpage.addcolumn(col)
            End If
        Next
        ' The last page can be empty only when firstCollection was empty, and then pages2 ends
        ' with no pages.
        Dim testend = pages2.Count - 1
        If pages2(testend).rowColList.Count = 0 Then
            pages2.RemoveAt(testend)
        End If
    End Sub
End Class

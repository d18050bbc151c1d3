''' <summary>
''' Stacks plot items into one column with a height limit, then places them one under another from
''' the column's insert point. Items are admitted through addObject while pages are built. The page
''' calls computeItemPlotLocations after it has set insertPt.
''' </summary>
Public Class clsFirstContainerRowOrCol1
    Public plotitems1 As New List(Of clsObjPlotItems1)
    Private globals As clsObjGlobals
    Public totalHeight As Double = 0
    Public columnNumber As Integer
    Private testMaximumHeight As Double

    Public parent As clsOnePageHolder0
    Public insertPt As New clsXYPoint

    Sub New(ByVal dGlobal As clsObjGlobals)
        globals = dGlobal
    End Sub
    Public Function addObject(ByVal oneObj As clsObjPlotItems1) As Boolean
        If exceedsLimit(oneObj) Then
            Return False
        Else
            plotitems1.Add(oneObj)
            Return True
        End If
    End Function
    ''' <summary>
    ''' Updates totalHeight when it returns False, so each item should pass through it once. The
    ''' first item is always accepted whatever its height, and later items also add
    ''' spacingBetweenRows9. With a limit of 100 and spacing 5, items of 40 and 50 give 95; a
    ''' further item of 10 would reach 110 and be refused, leaving 95.
    ''' </summary>
    Public Function exceedsLimit(ByVal oneobj As clsObjPlotItems1) As Boolean
        testMaximumHeight = totalHeight + oneobj.totalHeightPlotted()
        If plotitems1.Count = 0 Then
            totalHeight = testMaximumHeight
            Return False
        End If
        testMaximumHeight += globals.spacingBetweenRows9
        If testMaximumHeight > globals.maximumColumnHeight1 Then
            Return True
        Else
            totalHeight = testMaximumHeight
            Return False
        End If
    End Function

    Public Function maxWidth() As Double
        Dim maxvalue = 0.0
        For Each onePlotItem In plotitems1
            maxvalue = Math.Max(maxvalue, onePlotItem.totalWidthPlotted())
        Next
        Return maxvalue
    End Function
    Public Sub computeItemPlotLocations()
        Dim xValue = insertPt.x
        Dim yValue = insertPt.y
        For i = 0 To plotitems1.Count - 1
            plotitems1(i).parent = Me
            plotitems1(i).rowNumber = i + 1
            plotitems1(i).locals3.insertPoint.x = xValue
            plotitems1(i).locals3.insertPoint.y = yValue
            yValue += (plotitems1(i).totalHeightPlotted() + globals.spacingBetweenRows9)
            ' now do the rows columns and pages
            plotitems1(i).rowcolumnpage()
        Next
    End Sub
End Class

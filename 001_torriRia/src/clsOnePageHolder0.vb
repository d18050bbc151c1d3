''' <summary>
''' Holds one page's columns, placed left to right within a width limit. addcolumn admits columns
''' while pages are built. Afterwards, computerowscolumns starts from insertPoint and gives each
''' column its number and position, then has the column place its own items.
''' </summary>
Public Class clsOnePageHolder0
    Public rowColList As List(Of clsFirstContainerRowOrCol1)
    Private globals As clsObjGlobals
    Public totalWIdth As Double = 0
    Public pageNumber As Integer
    Public insertPoint As New clsXYPoint
    Public Function maximumHeight() As Double
        Dim maxValue = 0.0
        For Each onecol In rowColList
            maxValue = Math.Max(maxValue, onecol.totalHeight)
        Next
        Return maxValue
    End Function
    Public Sub computerowscolumns()
        Dim xValue = insertPoint.x
        Dim yValue = insertPoint.y
        For i = 0 To rowColList.Count - 1
            rowColList(i).parent = Me
            rowColList(i).columnNumber = i + 1
            rowColList(i).insertPt.x = xValue
            rowColList(i).insertPt.y = yValue
            rowColList(i).computeItemPlotLocations()
            xValue += globals.spacingBetweenColumns8 + rowColList(i).maxWidth
        Next
    End Sub
    Sub New(ByVal dglobal As clsObjGlobals)
        globals = dglobal
        rowColList = New List(Of clsFirstContainerRowOrCol1)
    End Sub
    Function addcolumn(ByVal column As clsFirstContainerRowOrCol1)
        If exceedsLimit(column) Then
            Return False
        Else
            rowColList.Add(column)
            Return True
        End If

    End Function
    ''' <summary>
    ''' Records the running width when it returns False. A column's width is read when it is added,
    ''' so items added to it later are not counted. The first column always fits. With a limit of
    ''' 500 and spacing 20, columns of 200 and 250 make 470; a further 100 would reach 590 and is
    ''' refused.
    ''' </summary>
    Public Function exceedsLimit(ByVal oneobj As clsFirstContainerRowOrCol1) As Boolean
        Dim testTotalWidth = totalWIdth + oneobj.maxWidth
        If rowColList.Count = 0 Then
            totalWIdth = testTotalWidth
            Return False
        Else
            testTotalWidth += globals.spacingBetweenColumns8
            If testTotalWidth > globals.maximumWidth2 Then
                Return True
            Else
                totalWIdth = testTotalWidth
                Return False
            End If
        End If

    End Function
End Class

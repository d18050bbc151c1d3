Option Compare Text

Public Class clsPlotItemEdit1
    Public allTextOneItem As List(Of clsPlotItemEdit0)

    Public Sub New()
        allTextOneItem = New List(Of clsPlotItemEdit0)
    End Sub

    ''' <summary>
    ''' Returns the first item on line lineID whose editItem5 matches, or Nothing if none does.
    ''' </summary>
    Public Function searchFor(lineID As String, editItem As String) As clsPlotItemEdit0
        For Each item In allTextOneItem
            If item.lineIDInStyle4 = lineID AndAlso item.editItem5 = editItem Then Return item
        Next
        Return Nothing
    End Function
End Class

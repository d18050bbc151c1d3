Imports System.Windows.Forms
Public Class clsFlexRowSorter
    Implements System.IComparable
    Public acell As DataGridViewCell

    ''' <summary>
    ''' Orders by the row index of acell; equal rows return 0. Nothing sorts after any instance.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer _
       Implements IComparable.CompareTo
        If obj Is Nothing Then Return -1


        Dim otherTemperature As clsFlexRowSorter = CType(obj, clsFlexRowSorter)
        If Me.acell.RowIndex < otherTemperature.acell.RowIndex Then
            Return -1
        ElseIf Me.acell.RowIndex = otherTemperature.acell.RowIndex Then
            Return 0
        Else
            Return 1
        End If

    End Function ' CompareTo

End Class

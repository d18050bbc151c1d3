''' <summary>
''' One label to plot for a random VC plot: the item (list number) and the label style.
''' </summary>
Public Class clsPlotting
    Public plotItem As String
    Public plotStyle As String
End Class

''' <summary>
''' Pairs a drawing element with a plot style name and its style object.
''' </summary>
Public Class clsPlotTextItemsNoXdata

    Public element As objectELement
    Public plotStyleName As String
    Public plotstyle As clsPlotDrawAllItems
End Class

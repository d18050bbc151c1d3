''' <summary>
''' The label edits of labels plotted without XDATA (zdat.labelEditNOXDATA), beside clsPlotItemEdit2.
''' Nothing calls a member of it yet.
''' </summary>
Public Class clsNOXDATAPlotItemEdit2
End Class

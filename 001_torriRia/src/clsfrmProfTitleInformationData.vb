''' <summary>
''' Holds the title block's saved settings: heading position, spacing and offsets, drawing ID, text
''' items, per-line styles and road name.
''' </summary>
Public Class clsFrmProfTitleInformationData
  Public cboHeadingLocation As String 'centre left right
  Public txtDDefaultLineSpacing As Double
  Public txtDDistanceBelowPlot As Double
  Public txtDXOffset As Double
  Public txtIDrawingID As Integer
  Public plotTextItems As List(Of clsPlotTextItems)
  Public plotLineSettings As List(Of clsTextLineNoSpecification)
  Public roadname As String
End Class

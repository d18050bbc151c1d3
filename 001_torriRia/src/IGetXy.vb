''' <summary>
''' A point with x and y values.
''' </summary>
Public Interface IGetXy
    Property xval As Double
    Property yval As Double
End Interface

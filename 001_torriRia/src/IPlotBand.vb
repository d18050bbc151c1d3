''' <summary>
''' A profile band that decides whether it is drawn.
''' </summary>
Public Interface IPlotBand
    Function bandLocation() As String
    Function drawBand() As Boolean
    Function drawlines() As Boolean
End Interface

''' <summary>
''' The settings of one profile band: where it is placed and how it is drawn.
''' </summary>
Public Interface IPlotBandLocation
    Function bandLocation() As String
    Sub breakString(data As String)
    Sub drawBandData(data As clsBandPlotHolder)
    Function fid() As String
    Function formString() As String
    Function makeString() As String
    Function multiLine() As Boolean
    Function plotBand() As Boolean
    Function plotLines() As Boolean
    Function profileName() As String
    Function returnBandSpec() As clsPlottingDrawHeading
    Function returnGUID() As String
End Interface

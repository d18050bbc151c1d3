Namespace Global.RoadsDrainsCommunicator
    ''' <summary>
    ''' Settings handed to one plot or edit call: the layout scales and band levels a label is placed
    ''' by, and the flags of the edit that asked for the plot. The layout scales start at 1, so an
    ''' item that applies the drawing scale in a layout keeps its size until a caller sets them.
    ''' </summary>
    Public Class clsPlotSettings99
        Public layoutXScale As Double = 1.0#
        Public layoutYScale As Double = 1.0#
        Public layoutBandTop As Double
        Public layoutBandMid As Double
        Public layoutBandBottom As Double
        Public ignoreDelete As Boolean
        Public resetEdits As Boolean
        Public resetLayoutCommand As Boolean
        Public flipEditCommand As Boolean
        Public detailsFlipped As Boolean
        Public lineFlipped As Boolean
        Public vcProfileEditprefix As String = ""
        Public roadID As Integer
        Public profileID As Integer
        Public vcIPNo As Integer
        Public entityXYFound As clsAutocadEntityReturn
    End Class
End Namespace

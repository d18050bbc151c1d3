''' <summary>
''' This is not written by clsPipeRoadProfile0.makestring; assignChainagesToPipes rebuilds it each
''' time.
''' </summary>
Public Class clsPipePositionOnRoad
    Public ChainageOnRoad As Double
    Public LengthFromStart As Double
    Public Offset As Double
    Public status As pipeOnRoad
    Public truncated As Boolean 'set true only when ChainageOnRoad < Chainage of start of Alignment. Internally ChainageOnROad .lt. 0

    Public plotCH As Double  's used when trimming at ends of Alignment. Not stored to file, NONPERSISTENT-RUNTIME ONLY
    Public plotLevel As Double
End Class

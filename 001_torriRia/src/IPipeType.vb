''' <summary>
''' One pipe type of a pipe table: sizes, clearances, roughness and flow.
''' </summary>
Public Interface IPipeType
    ''' <summary>
    ''' Every property except parentClass is ReadOnly, so these values are set only inside the
    ''' implementing class.
    ''' </summary>
    ReadOnly Property area As Double
    ReadOnly Property bottomclearance7 As Double
    ReadOnly Property bottomwallthicknessD As Double
    ReadOnly Property capacityReduction15 As Double
    ReadOnly Property cover5 As Double
    ReadOnly Property internalDiameter3 As Double
    ReadOnly Property manningsn10 As Double
    ReadOnly Property minimumslope11 As Double
    ReadOnly Property nominalDiameter2 As String
    ReadOnly Property parallelSpacing14 As Double
    ''' <summary>
    ''' A writable link to the owning pipe table.
    ''' </summary>
    Property parentClass As clsPipeTable1
    ReadOnly Property pipeDescription1UNUSED As String
    ReadOnly Property piperoughness9 As Double
    ReadOnly Property sideclearance8 As Double
    ReadOnly Property sidewallthicknessD As Double
    ReadOnly Property topclearance6 As Double
    ReadOnly Property topwallthicknessD As Double
    ReadOnly Property volsBottomDepth13 As Double
    ReadOnly Property volsSideClearance8 As Double
    Function flowdepth() As Double
    ''' <summary>
    ''' Slope is the only argument, so any other input must come from the implementer.
    ''' </summary>
    Function manningsflow(slope As Double) As Double
    ''' <summary>
    ''' Takes a list the caller owns instead of returning text, so one list can gather several pipe
    ''' types.
    ''' </summary>
    Sub save(output As List(Of String))
    Function totalHeight() As Double
    Function totalWIdth() As Double
End Interface

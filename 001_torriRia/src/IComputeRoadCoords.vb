''' <summary>
''' The road coordinates of one section: chainage, point, bearing and plot limits.
''' </summary>
Public Interface IComputeRoadCoords
    Sub addSection(tsection As clsSection1)
    Function getChainage() As Double
    Function getPlotLim(position As Integer) As Double
    ''' <summary>
    ''' ByRef lets the implementer write the point and bearing back into the caller's three
    ''' variables.
    ''' </summary>
    Sub getXYBear(ByRef tx As Double, ByRef ty As Double, ByRef tbear As Double)
    Function offsethere(offset As Double) As clsTagsIntersection
    Sub passInChainage(tchainage As Double, tcx As Double, tcy As Double, tbearing As Double)
    Sub passInOffsetCoords(tleft As Double, tright As Double, tx1 As Double, ty1 As Double, tx2 As Double, ty2 As Double)
    ''' <summary>
    ''' Takes the same six values as passInOffsetCoords, in the same order, but ByRef, so they can
    ''' be read back out.
    ''' </summary>
    Sub returnOffsetCoords(ByRef tleft As Double, ByRef tright As Double, ByRef tx1 As Double, ByRef ty1 As Double, ByRef tx2 As Double, ByRef ty2 As Double)
    ''' <summary>
    ''' Uses the same position index as getPlotLim.
    ''' </summary>
    Sub setplotLim(position As Integer, value As Double)
    Sub storeShiftChainageAndOffset(tshiftCh As Double, tshifOffset As Double, position As Integer)
End Interface

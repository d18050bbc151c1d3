''' <summary>
''' Something with a bounding box that can be tested for overlap.
''' </summary>
Public Interface IMaxMinBoxes
    Sub initialiseMaxMin()
    Function overlapswith(x1 As Double, y1 As Double, x2 As Double, y2 As Double) As Boolean
    Sub updateMaxMin(maxminitem As clsMaxMinVals)
    Sub updateMaxMin()
End Interface

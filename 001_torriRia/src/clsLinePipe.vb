''' <summary>
''' A drawn line, arc or polyline taken as a pipe: its handle and kind, its length along the
''' entity and its plan end points.
''' </summary>
Public Class clsLinePipe
    Public entityHandle As String
    Public entitytype As modEnums.pipesEnumNewEntities
    Public length As Double
    Public startPt As New clsXYPoint
    Public endPt As New clsXYPoint
End Class

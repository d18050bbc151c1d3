' Describes one piece of alignment geometry with a Teigha colour: either a straight piece from
' start to end, or an arc that also carries a second point.
Imports Teigha.Colors

Public Class BELVETECAlignmentGeom
    ''' <summary>
    ''' ReadOnly, so only the constructor decides it: the three-point constructor sets True, and the
    ''' two-point one sets False and leaves secondPoint as Nothing.
    ''' </summary>
    Public ReadOnly isArc As Boolean
    Public startPoint, endPoint, secondPoint As BELVETECGeom.point
    Public colour As EntityColor

    Public Sub New(ByVal startPoint As BELVETECGeom.point, ByVal endPoint As BELVETECGeom.point, ByVal colour As EntityColor)
        Me.startPoint = startPoint
        Me.endPoint = endPoint

        Me.colour = colour
        Me.isArc = False
    End Sub

    Public Sub New(ByVal startPoint As BELVETECGeom.point, ByVal endPoint As BELVETECGeom.point, ByVal secondPoint As BELVETECGeom.point, ByVal colour As EntityColor)
        Me.startPoint = startPoint
        Me.endPoint = endPoint
        Me.secondPoint = secondPoint
        Me.colour = colour
        Me.isArc = True
    End Sub
End Class

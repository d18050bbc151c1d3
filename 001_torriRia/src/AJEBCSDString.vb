''' <summary>
''' Holds one set of string settings: alignment name, road flag, template, sampled surface, spacings
''' for tangent, arc and spiral parts, and left and right widths. The constructor copies its nine
''' arguments into public fields without checks, so zero or negative spacings and widths reach
''' readers exactly as given.
''' </summary>
Public Class AJEBCSDString

    Public alignmentName As String
    Public isRoad As Boolean
    Public templateName As String
    Public sampledSurface As String
    Public tangentSpacing As Double
    Public arcSpacing As Double
    Public spiralSpacing As Double
    Public leftWidth As Double
    Public rightWidth As Double


    Public Sub New(ByVal alignmentName As String, ByVal isRoad As Boolean, ByVal templateName As String, ByVal sampledSurface As String, ByVal tangentSpacing As Double, ByVal arcSpacing As Double, ByVal spiralSpacing As Double, ByVal leftWidth As Double, ByVal rightWidth As Double)
        Me.alignmentName = alignmentName
        Me.isRoad = isRoad
        Me.templateName = templateName
        Me.sampledSurface = sampledSurface
        Me.tangentSpacing = tangentSpacing
        Me.arcSpacing = arcSpacing
        Me.spiralSpacing = spiralSpacing
        Me.leftWidth = leftWidth
        Me.rightWidth = rightWidth
    End Sub
End Class

''' <summary>
''' Names for the points at which an alignment is labelled.
''' </summary>
Public Module modAlignmentDetails
    ''' <summary>
    ''' A point's source (major, minor, geometry, file), the kind of element that starts there
    ''' (tangent, arc, in/out spiral, start or end) and, for geometry points, the change of element
    ''' it marks (tangentArc is a tangent followed by an arc, and so on).
    ''' </summary>
    Public Enum alignmentLabellingPts As Integer
        major = 1
        minor = 2
        geometry = 3
        file = 4
        startChainage = 10
        endChainage = 11
        tangent = 12
        arc = 13
        inspiral = 14
        outspiral = 15
        tangentTangent = 20
        tangentArc = 21
        tangentSpiral = 22
        arcTangent = 23
        arcArc = 24
        arcSpiral = 25
        spiralTangent = 26
        spiralArc = 27
        spiralSpiral = 28
    End Enum
End Module

''' <summary>
''' Holds an alignment name and a centre point as public fields; the constructor stores both without
''' checking either value.
''' </summary>
Public Class AJEBCSDKerbReturn
    Public specifiedAlignmentName As String
    Public centrePoint As BELVETECGeom.point

    Public Sub New(ByVal specifiedAlignmentName As String, ByVal centrePoint As BELVETECGeom.point)
        Me.specifiedAlignmentName = specifiedAlignmentName
        Me.centrePoint = centrePoint
    End Sub
End Class

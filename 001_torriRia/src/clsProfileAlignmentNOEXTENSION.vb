''' <summary>
''' Exposes a public surface name field and alignment and profile-point methods whose bodies are
''' empty, so calls leave their ByRef arguments unchanged.
''' </summary>
Public Class clsProfileAlignmentNOEXTENSION

    Public surfaceNameToUse As String
    Sub New()
    End Sub

    Public Sub setALignmentName(ByRef name As String, ByVal surfaceName As String)
    End Sub
    Friend Sub returnJustProfilePoints(ByRef finalProfile() As profileType)
    End Sub

    Friend Sub returnProfilePoints(ByRef extraPts() As Double, ByRef finalProfile() As profileType)
    End Sub


End Class

''' <summary>
''' Exposes createProfile, which takes an alignment name and a design profile name.
''' </summary>
Public Class clsCreateProfiles

    Public Sub createProfile(ByVal alignmentName As String, ByVal designProfileName As String)

    End Sub

End Class

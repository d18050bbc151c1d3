''' <summary>
''' Holds a road's name, its existing-surface name and two data objects; returnKey gives
''' 0002_ROADDATA_ followed by the trimmed, upper-cased road name.
''' </summary>
Public Class clsProfileRoadDataVC
    Implements IBucket
    Public roadname As String
    ' the Master Profile
    Public existingsurfaceName As String
    Public vc As New clsVCCopy
    Public RD As New clsSection3


    Public Sub BucketRoutine() Implements IBucket.BucketRoutine

    End Sub

    Public Function returnKey() As String
        Return "0002_ROADDATA_" + Trim(UCase(roadname))

    End Function

End Class

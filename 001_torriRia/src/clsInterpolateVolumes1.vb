Public Class clsInterpolateVolumes1     '13-07-2022
    Public ch1 As Double    'we set this in the two module subs
    Public ch2 As Double    'we set this in the two module subs
    Public materials() As clsInterpolateVolumes0        'excludes cumulative volumes - rows of material categories coveragge subgrade
    Public excluded As Boolean
    Public chainageName As String

    ''' <summary>
    ''' materials starts with one slot, and that slot holds Nothing until a row is assigned.
    ''' </summary>
    Public Sub New()
        ReDim materials(0)
    End Sub

End Class

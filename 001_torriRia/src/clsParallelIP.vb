''' <summary>
''' Holds one frame point's coordinates, radius, entry and exit transition lengths, and hand.
''' </summary>
Public Class clsParallelIP
    Public IntPtX As Double
    Public IntPtY As Double
    Public radius As Double
    Public LengthTransIn As Double
    Public LengthTransOut As Double
    Public hand As Integer

    Public Sub New()
    End Sub


End Class

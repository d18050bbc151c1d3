''' <summary>
''' Simple data holders: one entry keeps a chainage, two offsets starting at -1E30, a setting and an
''' InRange flag, and the list class starts with one such entry.
''' </summary>
Public Class clsFrmXsectPlotMask0
    Public chainage As Double
    Public offset1 As Double = -10 ^ 30
    Public offset2 As Double = -10 ^ 30
    Public setting As Integer
    Public InRange As Boolean
End Class


Public Class clsFrmXsectPlotMask1
    Public chainages As New List(Of clsFrmXsectPlotMask0)

    Public Sub New()
        Dim newOne As New clsFrmXsectPlotMask0
        chainages.Add(newOne)

    End Sub
End Class

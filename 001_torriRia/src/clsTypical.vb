''' <summary>
''' Pairs a distance with a slope value and has no behaviour.
''' </summary>
Public Class clsTypical
    Public distance As Double

    Public slope As Double

End Class

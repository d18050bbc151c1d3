''' <summary>
''' One material's figures for a pair of chainages. It holds data only and does no calculation.
''' </summary>
Public Class clsInterpolateVolumes0        '13-07-2022

    Public Material As String      'cover, sub grade etc
    Public ch1Area As Double
    Public ch2Area As Double
    Public volume As Double
    Public cumulativeVolume As Double     '0 - number of columns will be two plus six times number of materials
    Public textValue As String

End Class

''' <summary>
''' Drawing-wide plot defaults: while zuseSetbandHeight is on, bands that take the set band height
''' are zdefaultBandHeight high (plot mm); otherwise they report 0.
''' </summary>
Public Class clsDefaultSettings
    Public zuseSetbandHeight As Boolean
    Public zdefaultBandHeight As Double
End Class

' Holds one chainage's elevation, friction and radius values plus its horizontal sight styles.
Option Explicit On
Public Class clsChainageStandard0
    Public chainage, elevation, maxE, friction, radius, checkRadius As Double
    Public styles As New List(Of clsHSightStyles)
End Class

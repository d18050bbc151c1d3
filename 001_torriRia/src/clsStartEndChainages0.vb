' Holds a road name with its start and end chainages.
Option Explicit On
Public Class clsStartEndChainages0
    Public startChainage, endChainage As Double
    Public roadName As String
End Class

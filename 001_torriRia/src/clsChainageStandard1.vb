' A container whose data list holds further instances of this same class.
Option Explicit On
Public Class clsChainageStandard1
    Public data As New List(Of clsChainageStandard1)
End Class

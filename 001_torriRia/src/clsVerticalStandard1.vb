' Holds the list of vertical curve standard records.
Option Explicit On
Public Class clsVerticalStandard1
    Public standards As New List(Of clsVerticalStandard0)
End Class

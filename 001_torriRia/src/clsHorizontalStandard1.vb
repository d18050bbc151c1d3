Option Explicit On
Public Class clsHorizontalStandard1
    ''' <summary>
    ''' holds the list of curve classes details
    ''' </summary>
    Public standards As New List(Of clsHorizontalStandard0)
End Class

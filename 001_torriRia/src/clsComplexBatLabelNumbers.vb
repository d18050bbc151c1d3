''' <summary>
''' Pairs a label with an integer number that starts at zero on construction.
''' </summary>
Public Class clsComplexBatLabelNumbers
    Public label As String
    Public number As Integer

    Private Sub Class_Initialize_Renamed()
        number = 0
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

End Class

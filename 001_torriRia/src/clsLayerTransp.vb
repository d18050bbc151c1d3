''' <summary>
''' Pairs a layer name with an integer setting, written as "name,setting".
''' </summary>
Public Class clsLayerTransp

    Public layername As String
    Public setting As Integer

    Function makeSTring() As String
        Return layername & "," & setting.ToString
    End Function
End Class

''' <summary>
''' Plain record pairing a numeric offset with a layer name, with no behaviour.
''' </summary>
Public Class clsXsectRetainingSymbol0
    Public offset As Double
    Public layer As String
    Public Sub New()

    End Sub
End Class

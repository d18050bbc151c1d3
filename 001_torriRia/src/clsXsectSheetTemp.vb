''' <summary>
''' Holds a single left x and y coordinate pair; both start at zero.
''' </summary>
Public Class clsXsectSheetTemp
    Public xleft, yleft As Double
    Sub New()
    End Sub
End Class

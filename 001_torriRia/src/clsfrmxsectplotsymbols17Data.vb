''' <summary>
''' Holds symbol-plot settings: the symbols, drawing ID and target layer.
''' </summary>
Public Class clsfrmxsectplotsymbols17Data

    Public SYmbols() As SymbolListTYPE
    Public txtIDrawingID As Integer
    Public cboSymbolLayer As String = "0"
End Class

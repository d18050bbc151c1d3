''' <summary>
''' Holds a single pipe chainage length and has no behaviour of its own.
''' </summary>
Public Class clsPipeChainages
    Public length As Double
End Class

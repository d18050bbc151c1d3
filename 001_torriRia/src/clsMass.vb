Option Compare Text
Public Class clsMass
    Public verticalscale As Double 'space on page vertically for each 100cm depth
    Public horizontalLineSpacing As Double 'vertical spacing between each horizontal line
    Public verticalStart As Double
    Public chSpacing As Double 'distance between level lines
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Expects at least four comma-separated values in this order. Fewer raises an index error, and
    ''' Val reads non-numeric text as 0.
    ''' </summary>
    Public Sub breakstring(data As String)
        Dim things() As String = Split(data, ",")

        verticalscale = Val(things(0))
        horizontalLineSpacing = Val(things(1))
        verticalStart = Val(things(2))
        chSpacing = Val(things(3))
    End Sub

End Class

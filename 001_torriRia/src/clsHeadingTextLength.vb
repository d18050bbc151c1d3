''' <summary>
''' Pairs a text and a plot ID with a length, and makeKey joins them as text-plotID.
''' </summary>
Public Class clsHeadingTextLength
    Public text As String = ""
    Public plotID As String = 0
    Public length As Double
    Public Function makeKey() As String
        Return text & "-" & plotID.ToString
    End Function
End Class

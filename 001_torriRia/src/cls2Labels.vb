''' <summary>
''' Pairs two labels, and makeKey joins them as label1|label2, so A and B give A|B.
''' </summary>
Public Class cls2Labels
    Public label1 As String
    Public label2 As String

    Public Function makeKey() As String
        Return Me.label1 & "|" & Me.label2
    End Function
End Class

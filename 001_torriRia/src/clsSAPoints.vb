''' <summary>
''' Holds one numbered, tagged and coded point with x, y and z coordinates.
''' </summary>
Public Class clsSAPoints
    Public pointNo As Integer
    Public tag As String
    Public code As String
    Public x As Double
    Public y As Double
    Public z As Double
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Passes x and y to swapDouble, then negates both; z is not changed.
    ''' </summary>
    Public Sub flip()
        swapDouble(x, y)
        x = -x
        y = -y
    End Sub

    Public Function makestring() As String
        Dim sb As New System.Text.StringBuilder()
        ' G17 keeps enough digits for each Double to be read back unchanged. The output is
        ' space-separated.
        sb.Append(x.ToString("G17"))
        sb.Append(" ")
        sb.Append(y.ToString("G17"))
        sb.Append(" ")
        sb.Append(z.ToString("G17"))

        Return sb.ToString()
    End Function

End Class

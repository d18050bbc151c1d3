''' <summary>
''' Holds one polyline vertex with an optional arc radius and direction flag. deepClone copies all
''' five fields into an instance the caller supplies, and makestring writes only x and y, G17
''' formatted, with a comma between them through appendItem.
''' </summary>
Public Class clsPolyGeometryIP

    Public x As Double
    Public y As Double
    Public radius As Double
    Public ccwFlag As Boolean
    Public isArc As Boolean

    Public Sub deepClone(ByVal newIP As clsPolyGeometryIP)
        newIP.x = x
        newIP.y = y
        newIP.radius = radius
        newIP.ccwFlag = ccwFlag
        newIP.isArc = isArc
    End Sub

    Public Function makestring() As String
        Dim sb As New Text.StringBuilder
        appendItem(sb, x.ToString("G17"), ",")
        sb.Append(y.ToString("G17"))
        makestring = sb.ToString
    End Function
End Class

' Holds one house connection label placement (style name, distance, reference point, location
' mode, offset and scale) and writes it to and reads it from a single pipe-delimited line.
Option Compare Text
Public Class clsPlotItemRandomHouseCon8
    Public plotstyle As String
    Public distance As Double
    Public fromP As String
    Public location As String
    Public offset As Double
    Public scale As Double

    ''' <summary>
    ''' Numbers use the invariant culture, and a trailing "|" ends the line; for example,
    ''' "S1|12.5|From Start|Lot Side|2|1|".
    ''' </summary>
    Public Function makeardstring() As String
        Dim builder As New System.Text.StringBuilder
        builder.Append(plotstyle)
        builder.Append("|")
        builder.Append(distance.ToString(System.Globalization.CultureInfo.InvariantCulture))
        builder.Append("|")
        builder.Append(fromP)
        builder.Append("|")
        builder.Append(location)
        builder.Append("|")
        builder.Append(offset.ToString(System.Globalization.CultureInfo.InvariantCulture))
        builder.Append("|")
        builder.Append(scale.ToString(System.Globalization.CultureInfo.InvariantCulture))
        builder.Append("|")
        Return builder.ToString
    End Function
    Public Sub breakstring(ByVal data As String)
        Dim arr As String()
        arr = Split(data, "|")
        ' With On Error Resume Next, a missing field just skips its assignment and leaves that
        ' member as it was.
        On Error Resume Next

        plotstyle = Trim(arr(0))
        distance = Val(arr(1))
        fromP = Trim(arr(2))
        location = Trim(arr(3))
        offset = Val(arr(4))
        scale = Val(arr(5))
        ' A scale at or below 0.00001, including a missing or non-numeric one read as 0, becomes
        ' 1.
        If scale <= 0.00001 Then
            scale = 1
        End If
    End Sub

End Class

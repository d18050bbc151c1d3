' Stores rainfall intensity tables per location. Each location holds eight return-period tables,
' and each table is a list of time and intensity pairs. Lines nest "\G#@" between tables and "\#@"
' between pairs, and the two markers differ so the outer split leaves each table's pairs intact.
Option Compare Text
Public Class clsRainTable000
    Public time As Integer
    Public intensity As Double
    Public Sub New()
    End Sub
    Public Function makeString() As String
        ' One pair is written as "time|intensity", and breakString reads it back by position.
        Dim s As String = CStr(time) & "|"
        s &= intensity.ToString("G17")
        Return s
    End Function
    Public Sub breakString(data As String)
        Dim ss() As String = Split(data, "|")
        time = Val(ss(0))
        intensity = myUVal(ss(1))
    End Sub
End Class
Public Class clsRainTable0
    Public txtsLocation As String
    Public tables As List(Of clsRainTable00)
    Public Sub New()

    End Sub
    Public Function makestring() As String
        'output string

        Dim sb As New System.Text.StringBuilder
        appendItem(sb, txtsLocation)
        For Each xs As clsRainTable00 In tables
            sb.Append("\G#@")
            sb.Append(xs.makestring)
        Next
        Return sb.ToString
    End Function
    Public Sub breakstring(data As String)
        Dim ss() As String
        ss = Split(data, "\G#@")
        Dim ss2() As String
        ss2 = Split(ss(0), "|")
        txtsLocation = ss2(0)

        tables = New List(Of clsRainTable00)
        Dim xt As clsRainTable00
        ' Exactly eight tables are read after the location, so a line holding fewer throws.
        For i As Integer = 1 To 8
            xt = New clsRainTable00
            xt.breakstring(ss(i))
            tables.Add(xt)
        Next
    End Sub
End Class
Public Class clsRainTable00
    Public cboReturnPeriod As String
    Public intensity As List(Of clsRainTable000)
    ''' <summary>
    ''' Needs at least one pair sorted by ascending time.
    ''' </summary>
    Public Function lookup(tc As Double) As Double
        ' Times outside the table are clamped: with a first time of 10, a tc of 5 returns the
        ' first intensity.
        If tc < intensity(0).time Then Return intensity(0).intensity
        Dim t2 As Integer = intensity.Count - 1
        If tc > intensity(t2).time Then Return intensity(t2).intensity
        ' Passes the first pair bracketing tc, within a 0.001 tolerance, to RoadPtsInterpolate.
        For i As Integer = 0 To t2 - 1
            If inBetweenWithTolerance(tc, intensity(i).time, intensity(i + 1).time, 0.001) Then
                Return myUtility.RoadPtsInterpolate(intensity(i).time, intensity(i).intensity,
                                          intensity(i + 1).time, intensity(i + 1).intensity, tc)
            End If
        Next
    End Function
    Public Function makestring() As String
        Dim sb As New System.Text.StringBuilder
        appendItem(sb, cboReturnPeriod)
        For Each rr As clsRainTable000 In intensity
            sb.Append("\#@")
            sb.Append(rr.makeString)
        Next
        Return sb.ToString
    End Function
    Public Sub breakstring(data As String)
        Dim ss() As String
        ss = Split(data, "\#@")
        Dim ss2() As String
        ss2 = Split(ss(0), "|")
        ' Errors are skipped, so a malformed pair is added with whatever breakString managed to
        ' set.
        On Error Resume Next
        cboReturnPeriod = ss2(0)

        intensity = New List(Of clsRainTable000)
        Dim qqq As clsRainTable000
        For i As Integer = 1 To UBound(ss)
            ' Blank segments are skipped, so only filled pairs are added.
            If Trim(ss(i)) <> "" Then
                qqq = New clsRainTable000
                qqq.breakString(ss(i))
                intensity.Add(qqq)
            End If
        Next
    End Sub
    Public Sub New()
        intensity = New List(Of clsRainTable000)
    End Sub
End Class

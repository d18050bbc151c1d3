''' <summary>
''' A rational-method catchment drawn as a polyline, draining to pit globalPitID. One line of
''' RatCatch.txt: "1-number/*\" then the fields.
''' </summary>
Public Class clsDrainRationalData
    ''' <summary>
    ''' catchmentNumber appears twice in makeString's output: once in the "1-" prefix and again as
    ''' the first field.
    ''' </summary>
    Public catchmentNumber As Integer
    Public globalPitID As Integer
    Public polyID As String = ""
    Public userLabel As String = ""
    Public area As Double
    Public cFactor As Double
    Public timeOfCOncentration As Double
    Public Length As Double
    Public PolySlope As Double
    Public Roughness As Double

    ''' <summary>
    ''' The prefix is written before any appendItem call, so the fields follow it in the same order
    ''' that breakstring reads them by index. The doubles use "G17", which writes enough digits for
    ''' a double to read back unchanged.
    ''' </summary>
    Public Function makeString() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append("1-")
        sb.Append(catchmentNumber)
        sb.Append("/*\")
        appendItem(sb, catchmentNumber)
        appendItem(sb, globalPitID)
        appendItem(sb, polyID)
        appendItem(sb, userLabel)
        appendItem(sb, area.ToString("G17"))
        appendItem(sb, cFactor.ToString("G17"))
        appendItem(sb, timeOfCOncentration.ToString("G17"))
        appendItem(sb, Length.ToString("G17"))
        appendItem(sb, PolySlope.ToString("G17"))
        appendItem(sb, Roughness.ToString("G17"))
        Return sb.ToString
    End Function

    ''' <summary>
    ''' No field count is checked, so data with fewer than ten "|" fields throws at the first
    ''' missing index. Val gives 0 for text that does not start with a number.
    ''' </summary>
    Public Sub breakstring(ByVal data As String)
        Dim s() As String = Split(data, "|")
        catchmentNumber = Val(s(0))
        globalPitID = Val(s(1))
        polyID = s(2)
        userLabel = s(3)
        area = myUVal(s(4))
        cFactor = myUVal(s(5))
        timeOfCOncentration = myUVal(s(6))
        Length = myUVal(s(7))
        PolySlope = myUVal(s(8))
        Roughness = myUVal(s(9))
    End Sub
End Class

''' <summary>The catchments that drain to one pit.</summary>
Public Class clsDrainRationalData2
    ''' <summary>
    ''' All catchments in list drain to the pit pitNo.
    ''' </summary>
    Public pitNo As Integer
    Public list As New List(Of clsDrainRationalData)
End Class

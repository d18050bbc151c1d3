''' <summary>
''' Holds a junction's elevation, demand, computed head and pressure and a pattern name, linked to a
''' pit object, and converts them to and from text.
''' </summary>
Public Class clsDrainepaNETJunction
    Public pit As clsDrainPits
    Public elevation As Double
    Public demand As Double
    Public computedHead As Double
    Public computedPressure As Double
    Public pattern As String
    Public isEPANET As String

    Public Sub breakstring(data As String)
        Dim breakdatas() As String
        breakdatas = Strings.Split(data, "|", , CompareMethod.Text)
        elevation = myUVal(breakdatas(0))
        demand = myUVal(breakdatas(1))
        computedHead = myUVal(breakdatas(2))
        computedPressure = myUVal(breakdatas(3))
        pattern = breakdatas(4)
        isEPANET = "1" 'to mark the junction as an EPANET junction
        pit.jType = epaNetJunctionType.junction
    End Sub
    Public Function makeString()
        Dim myStr As New Text.StringBuilder
        myStr.Append(2001)
        myStr.Append("/*\")
        appendItem(myStr, elevation.ToString("G17"))
        appendItem(myStr, demand.ToString("G17"))
        appendItem(myStr, computedHead.ToString("G17"))
        appendItem(myStr, computedPressure.ToString("G17"))
        appendItem(myStr, pattern)
        Return myStr.ToString
    End Function

End Class

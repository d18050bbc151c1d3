' One specified flow at a pit, where a positive value means inflow, together with its destination.
' It round-trips through a line split on "|", and the flow is written with G17 to keep its full
' precision.
Option Compare Text
Public Class clsPitSpecifiedFlow0

    Public flow As Double 'here +ve is inFLOW
    Public destination As specifiedFlowDestination

    Public Function makestring() As String
        Dim s As New System.Text.StringBuilder

        appendItem(s, flow.ToString("G17"))
        appendItem(s, Me.destination)
        makestring = s.ToString
    End Function
    Public Sub breakstring(ByVal data As String)
        Dim separator As String = "|"
        Dim bits As String() = Split(data, separator)
        flow = myUVal(bits(0))
        destination = Val(bits(1))
    End Sub
End Class

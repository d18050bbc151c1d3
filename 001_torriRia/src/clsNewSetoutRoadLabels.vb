' Stores the label settings for one road in a set-out and converts them to and from a
' "roadNewSetLabel|"-tagged, pipe-delimited string whose field order matches the breakString
' indices. surfaceNum is not part of the string.
Option Compare Text
Public Class clsNewSetoutRoadLabels
    Public label As String
    Public extraOffset As Double
    Public extraLevel As Double
    Public surface As String
    Public lineAngleOffset As Double
    Public rotation As String
    Public textOffset As Double
    Public chkUseEdgeForStartOffset As String
    Public chkSavePNForProfiles As String
    Public surfaceNum As Integer
    Public Function makestring() As String
        ' Three of the numbers are written with the invariant culture, which matches Val's
        ' period-only parsing on the way back. textOffset uses the default ToString.
        makestring = "roadNewSetLabel|" _
            & label & "|" _
            & extraOffset.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" _
            & extraLevel.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" _
            & surface & "|" _
            & lineAngleOffset.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" _
            & rotation & "|" _
            & textOffset.ToString & "|" _
            & chkUseEdgeForStartOffset & "|" _
            & chkSavePNForProfiles & "|"
    End Function
    Public Sub breakString(ByVal data As String)
        '  |extraOffset|extraLevel|surface|lineAngleOffset|rotation|textOffset
        Dim xx() As String = Split(data, "|")
        On Error Resume Next

        label = xx(1)
        extraOffset = Val(xx(2))
        extraLevel = Val(xx(3))
        surface = xx(4)
        lineAngleOffset = Val(xx(5))
        rotation = xx(6)
        ' Unlike the other numbers, this assigns the text directly, so the conversion is implicit
        ' and culture-dependent rather than Val. Text that cannot be converted is skipped under On
        ' Error Resume Next and leaves textOffset unchanged.
        textOffset = xx(7)
        chkUseEdgeForStartOffset = xx(8)
        chkSavePNForProfiles = xx(9)
    End Sub
    ''' <summary>
    ''' Produces the short list text, with label and surface separated by one space.
    ''' </summary>
    Public Function makeFormString() As String
        Return label & " " & surface
    End Function
End Class

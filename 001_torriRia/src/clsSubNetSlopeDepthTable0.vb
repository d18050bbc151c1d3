' Stores one SUBDEPTH record of chainage range, codes, layer, thicknesses and slopes. makeString
' writes the record as one pipe-delimited line, and breakString reads such a line back into the
' fields.
Option Compare Text
Public Class clsSubNetSlopeDepthTable0
    Public startCh As Double
    Public endCh As Double
    Public insideCode As String = ""
    Public outSideCOde As String = ""
    Public layer As String = ""
    Public insideMatchLayer As String = ""
    Public insideThick1 As Double
    Public insideThick2 As Double
    Public slope1 As Double
    Public slope2 As Double
    Public outsideThickness1 As Double
    Public outsideThickness2 As Double
    Public slopeModeIS As String = "S"
    Public calculateBy1To7 As String
    Public adjustThick As Double
    Public Function makeString() As String
        Dim ic As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture
        ' Numbers use the invariant culture so that breakString's Val, which reads only a period
        ' as the decimal point, parses them back.
        makeString = FID() & "|" & startCh.ToString(ic) & "|" & endCh.ToString(ic) & "|" & insideCode & "|" & outSideCOde & "|" & layer & "|"
        makeString = makeString & insideMatchLayer & "|" & insideThick1.ToString(ic) & "|" & insideThick2.ToString(ic) & "|" & slope1.ToString(ic) & "|" & slope2.ToString(ic) & "|" & outsideThickness1.ToString(ic) & "|" & outsideThickness2.ToString(ic) & "|" & slopeModeIS & "|" & calculateBy1To7 & "|"
        ' Field order here must match the indices read in breakString, from the tag at 0 to
        ' adjustThick at 15, and each line ends with a pipe.
        makeString = makeString & adjustThick.ToString(ic) & "|"
    End Function
    Public Function FID() As String
        Return "SUBDEPTH"
    End Function
    Public Sub breakString(Data As String)
        ' The tag in v(0) is not checked. If the line has too few fields, the failing assignments
        ' are skipped and those fields keep their earlier values.
        On Error Resume Next
        Dim v() As String = Split(Data, "|")
        startCh = Val(v(1))
        endCh = Val(v(2))
        insideCode = v(3)
        outSideCOde = v(4)
        layer = v(5)
        insideMatchLayer = v(6)
        insideThick1 = Val(v(7))
        insideThick2 = Val(v(8))
        slope1 = Val(v(9))
        slope2 = Val(v(10))
        outsideThickness1 = Val(v(11))
        outsideThickness2 = Val(v(12))
        slopeModeIS = v(13)
        calculateBy1To7 = v(14)
        adjustThick = Val(v(15))
    End Sub
End Class

' Holds one drain override and converts it to and from a comma-separated line whose first field is
' the tag "fancyDrains". breakString reads from field 1 onward, so the tag is skipped, and makeKey
' joins the formatted chainage with the side to give a lookup key.
Option Compare Text

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Class clsXsectOverRide
    Public optSurface As Integer
    Public cboInsideSurface As String
    Public cboExistingInsideSUrface As String 'not used
    Public txtDNearestOffset As Double
    Public txtDSpecifiedOffset As Double
    Public txtDChainage As Double
    Public side As String

    Public Function makeARDString() As String
        Dim s As String

        s = "fancyDrains" & ","
        s = s & Trim(Str(optSurface)) & ","
        s = s & cboInsideSurface & ","
        s = s & cboExistingInsideSUrface & ","
        ' The format drops leading zeros and keeps three decimals in invariant culture, so 12.5
        ' becomes "12.500" and 0.25 becomes ".250", which Val reads back as 0.25.
        s = s & Trim(txtDNearestOffset.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & ","
        s = s & Trim(txtDSpecifiedOffset.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & ","
        s = s & Trim(txtDChainage.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & ","
        s = s & side & ","

        Return s
    End Function

    Public Sub breakString(ByRef param As String)
        Dim sBits() As String
        Dim ii As Integer
        sBits = Split(param, ",")
        ' Because errors are resumed, a short line leaves each field it lacks at its previous
        ' value instead of failing.
        On Error Resume Next

        optSurface = Val(sBits(1))
        cboInsideSurface = Trim(sBits(2))
        cboExistingInsideSUrface = Trim(sBits(3))
        txtDNearestOffset = Val(sBits(4))
        txtDSpecifiedOffset = Val(sBits(5))
        txtDChainage = Val(sBits(6))
        side = Trim(sBits(7))
    End Sub

    Public Function makeKey() As String
        Return Trim(myUtility.fPbFormat(txtDChainage, 10, 3)) & side
    End Function

End Class

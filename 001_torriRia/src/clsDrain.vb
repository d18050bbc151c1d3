' Holds one drain's surface and offset settings and converts them to and from a comma-separated
' record tagged "fancyDrains". breakString reads the fields in the same order that makeARDString
' writes them.
Option Explicit On
Imports System.Math
Imports System.Globalization
Imports Microsoft.VisualBasic.Compatibility

Public Class clsDrain
    '    'things that need to be saved
    Public optSurface As Integer
    Public cboInsideSurface As String
    Public cboExistingInsideSUrface As String
    Public txtDNearestOffset As Double
    Public txtDSpecifiedOffset As Double
    Public txtDChainage As Double
    Public side As String
    Function makeARDString() As String
        Dim astr As String
        astr = "fancyDrains,"

        astr = astr & Trim(Str(optSurface)) & ","
        astr = astr & cboInsideSurface & ","
        astr = astr & cboExistingInsideSUrface & ","
        ' Numbers get three decimals with a dot separator whatever the locale; 0.5 becomes ".500"
        ' because # digits add no leading zero, and Val still reads it back as 0.5.
        astr = astr & Trim(txtDNearestOffset.ToString("########.000", CultureInfo.InvariantCulture)) & ","
        astr = astr & Trim(txtDSpecifiedOffset.ToString("########.000", CultureInfo.InvariantCulture)) & ","
        astr = astr & Trim(txtDChainage.ToString("########.000", CultureInfo.InvariantCulture)) & ","
        astr = astr & side & ","
        makeARDString = astr
    End Function
    Sub breakString(ByRef param As String)
        Dim vc() As String
        vc = Split(param, ",", , CompareMethod.Text)
        ' Index 0 holds the tag, and with On Error Resume Next a short record leaves its missing
        ' fields at their previous values.
        On Error Resume Next
        optSurface = CInt(Val(vc(1)))
        cboInsideSurface = Trim(vc(2))
        cboExistingInsideSUrface = Trim(vc(3))
        txtDNearestOffset = Val(vc(4))
        txtDSpecifiedOffset = Val(vc(5))
        txtDChainage = Val(vc(6))
        side = Trim(vc(7))
    End Sub
End Class

' Holds one constant-level entry over a chainage range and converts it to and from a
' separator-delimited text line, with helpers mapping check boxes to the "1"/"0" active flag.
Option Compare Text

Imports System.Windows.Forms
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Class clsVCConstant

    Public txtDSTartChainage As Double
    Public txtDEndChainage As Double
    Public txtDConstantLevel As Double
    Public chkActive As String

    Public Function makeARDString() As String
        Dim retString As String
        retString = "VCConstant" & zdat.cSep
        ' Three decimals with invariant culture turn 12.5 into "12.500", while 0.25 gives ".250"
        ' since leading zeros are suppressed; Val reads both back.
        retString = retString & Trim(txtDSTartChainage.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        retString = retString & Trim(txtDEndChainage.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        retString = retString & Trim(txtDConstantLevel.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        retString = retString & chkActive & zdat.cSep
        Return retString
    End Function

    Public Sub breakString(ByRef param As String)
        ' If the line has fewer fields, each failing assignment is skipped and that field keeps
        ' its previous value.
        On Error Resume Next
        Dim bits() As String
        bits = Split(param, zdat.cSep)
        ' Index 0 holds the "VCConstant" tag, so data starts at 1.
        txtDSTartChainage = Val(bits(1))
        txtDEndChainage = Val(bits(2))
        txtDConstantLevel = Val(bits(3))
        chkActive = Trim(bits(4))
    End Sub

    Public Function readCheckBox(ByRef chkBox As CheckBox) As String
        If chkBox.Checked = True Then
            Return "1"   'important - this MUST BE 1 inthe file - valueString in the form reader searches for 1
        Else
            Return "0"
        End If

    End Function
    Public Sub SetCheckBox(ByRef chkBox As CheckBox, ByRef value As String)
        ' Anything other than "1", including empty, unchecks the box.
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If

    End Sub


End Class

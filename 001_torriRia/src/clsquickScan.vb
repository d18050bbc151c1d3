' Holds crossfall and width check flags, low and high limits, and a start and end chainage, stored
' as one record delimited by zdat.cSep. The record begins with the literal quickScan tag, so
' breakString reads fields from index 1. The two check flags are kept as "1" or "0" strings and
' mapped to and from form check boxes by readCheckBox and SetCheckBox.
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility
Imports System.Globalization

Public Class clsquickScan
    Public chkCheckCrossfalls As String
    Public chkCheckWidths As String

    Public txtdXFallLow As Double
    Public txtdXFallHigh As Double

    Public txtdWidthLow As Double
    Public txtdWidthHigh As Double

    Public txtDStartChain As Double
    Public txtDEndChain As Double

    Public Function makeARDString() As String
        Dim returnValue As String = "quickScan" & zdat.cSep
        returnValue = returnValue & chkCheckCrossfalls & zdat.cSep
        returnValue = returnValue & chkCheckWidths & zdat.cSep

        ' Invariant culture with three decimals keeps the text parseable by Val in any locale. The
        ' format drops a leading zero, so 0.25 is written as ".250" and 12.5 as "12.500". Every
        ' field, including the last, is followed by a separator.
        returnValue = returnValue & Trim(Val(txtdXFallLow).ToString("########.000", CultureInfo.InvariantCulture)) & zdat.cSep
        returnValue = returnValue & Trim(Val(txtdXFallHigh).ToString("########.000", CultureInfo.InvariantCulture)) & zdat.cSep

        returnValue = returnValue & Trim(Val(txtdWidthLow).ToString("########.000", CultureInfo.InvariantCulture)) & zdat.cSep
        returnValue = returnValue & Trim(Val(txtdWidthHigh).ToString("########.000", CultureInfo.InvariantCulture)) & zdat.cSep

        returnValue = returnValue & Trim(Val(txtDStartChain).ToString("########.000", CultureInfo.InvariantCulture)) & zdat.cSep
        returnValue = returnValue & Trim(Val(txtDEndChain).ToString("########.000", CultureInfo.InvariantCulture)) & zdat.cSep
        Return returnValue
    End Function

    Public Sub breakString(ByRef param As String)
        Dim splits() As String = Split(param, zdat.cSep)
        ' Fields missing from a short record keep their previous values, and Val turns non-numeric
        ' text into 0.
        On Error Resume Next
        chkCheckCrossfalls = Trim(splits(1))
        chkCheckWidths = Trim(splits(2))

        txtdXFallLow = Val(splits(3))
        txtdXFallHigh = Val((splits(4)))
        txtdWidthLow = Val((splits(5)))
        txtdWidthHigh = Val((splits(6)))
        txtDStartChain = Val((splits(7)))
        txtDEndChain = Val((splits(8)))
    End Sub

    Public Function readCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox) As String
        If chkBox.Checked = True Then Return "1"
        Return "0"
    End Function

    Public Sub SetCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox, ByRef value As String)
        ' Any value other than "1", including Nothing, clears the box.
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub

End Class

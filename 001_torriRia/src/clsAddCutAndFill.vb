' Holds the settings of a cut-and-fill column and writes them to, or reads them from, one
' comma-separated record of a tag followed by thirteen fields. RENAME updates settingValue when
' the setting is a profile and a name changes.
Option Compare Text
Option Explicit On
Public Class clsAddCutAndFill
    Public surface, heading1, heading2, setting, settingValue, numDec As String
    Public cutPrefix, cutSuffix, fillPrefix, fillSuffix As String
    Public cutFillUnits, cutFillSignConvention, addUnitsToHeading As String
    Public txtDRowHeight As Double

    Private Sub addCutAndFillClass_Initialize()
        heading1 = "Cut"
        heading2 = "Fill"
        numDec = "3"
    End Sub
    Sub New()
        addCutAndFillClass_Initialize()
    End Sub

    Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        If useNumber Then
            makeARDString = ts(60).a & ","
        Else
            makeARDString = ts(60).t & ","
        End If

        makeARDString = makeARDString & heading1 & ","
        makeARDString = makeARDString & heading2 & ","
        makeARDString = makeARDString & setting & ","
        makeARDString = makeARDString & settingValue & ","
        makeARDString = makeARDString & numDec & ","
        makeARDString = makeARDString & Me.cutFillUnits & ","
        makeARDString = makeARDString & Me.cutFillSignConvention & ","
        makeARDString = makeARDString & Me.addUnitsToHeading & ","
        ' Prefix and suffix text passes through noComma first. breakString splits on commas, so a
        ' comma left in any field would shift every later field by one position.
        makeARDString = makeARDString & noComma(cutPrefix) & ","
        makeARDString = makeARDString & noComma(cutSuffix) & ","
        makeARDString = makeARDString & noComma(fillPrefix) & ","
        makeARDString = makeARDString & noComma(fillSuffix) & ","
        makeARDString = makeARDString & Trim(myUtility.fPbFormat(txtDRowHeight, 10, 3)) & ","

        Exit Function
    End Function
    Sub RENAME(ByVal OLDNAME As String, ByVal NEWNAME As String)
        ' Only the PROFILE setting passes settingValue through RENAMEyUK with the old and new
        ' names; OFFSET, LABEL and any other setting leave it unchanged.
        Select Case UCase(setting)
            Case "OFFSET"
            Case "LABEL"
            Case "PROFILE"
                settingValue = RENAMEyUK(settingValue, OLDNAME, NEWNAME)

        End Select


    End Sub
    Sub breakString(ByRef aString As String)
        Dim bits() As String
        bits = Split(aString, ",")
        If UBound(bits) >= 2 Then
            heading1 = Trim(bits(1))
            heading2 = Trim(bits(2))
        Else
            heading1 = "Cut"
            heading2 = "Fill"
        End If

        ' Fields are read by position: 3 setting, 4 value, 5 decimals, 6 units, 7 sign convention,
        ' 8 units-in-heading flag, 9 to 12 cut and fill prefix and suffix, 13 row height. In a
        ' shorter record each missing index raises an error that is skipped, so those fields keep
        ' their old values. A blank numDec, or one outside 0 to 4, becomes '3'.
        On Error Resume Next
        setting = Trim(bits(3))
        settingValue = Trim(bits(4))
        numDec = Trim(bits(5))
        If Trim(numDec) = "" Then numDec = "3"
        If Val(numDec) < 0 Or Val(numDec) > 4 Then numDec = "3"

        cutFillUnits = Trim(bits(6))
        cutFillSignConvention = Trim(bits(7))
        addUnitsToHeading = Trim(bits(8))
        cutPrefix = Trim(bits(9))
        cutSuffix = Trim(bits(10))
        fillPrefix = Trim(bits(11))
        fillSuffix = Trim(bits(12))
        txtDRowHeight = Val(bits(13))
    End Sub

End Class

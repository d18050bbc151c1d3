' Holds the settings for adding a profile row and converts them to and from one comma-separated
' record. Field 0 is taken from entry 58 of ts, and fields 1 to 12 are written by makeARDString
' and read back by breakString at the same indexes. The constructor sets defaults that stay in
' place for any field a short record does not supply. RENAME updates a profile name stored in
' settingValue.
Option Compare Text

Public Class clsAddProfiles
    Public surface As String, setting As String, settingValue As String
    Public vcDisplay As String, heading1 As String, heading2 As String
    Public LayerSelect As String, decimals As String, cboExistingSurface As String
    Public txtDRowHeight As Double, txtDDatumAdjustment As Double
    Public chkCheckAlignIP As String
    '
    '--------------------------------------------------------------------------------
    Private Sub Class_Initialize_Renamed()
        '--------------------------------------------------------------------------------
        setting = "OFFSET"
        settingValue = "0.0"
        surface = "DESIGN"
        decimals = "3"
    End Sub
    Public Sub New()
        MyBase.New()
        ' Defaults are an OFFSET setting of 0.0 on the DESIGN surface, with 3 decimals.
        Class_Initialize_Renamed()
    End Sub
    '
    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        Dim s As String
        If useNumber = True Then
            ' useNumber picks the a member of the entry instead of the t member for field 0;
            ' breakString never reads field 0, so either form loads the same way.
            s = ts(58).a & ","
        Else
            s = ts(58).t & ","
        End If
        s = s & setting & ","
        s = s & settingValue & ","
        s = s & surface & ","
        s = s & vcDisplay & ","
        s = s & heading1 & ","
        s = s & heading2 & ","
        s = s & LayerSelect & ","
        s = s & decimals & ","
        s = s & cboExistingSurface & ","
        ' Row height and datum adjustment go through myUtility.fPbFormat with arguments 10 and 3
        ' and are then trimmed of surrounding spaces.
        s = s & Trim(myUtility.fPbFormat(txtDRowHeight, 10, 3)) & ","
        s = s & Trim(myUtility.fPbFormat(txtDDatumAdjustment, 10, 3)) & ","
        s = s & chkCheckAlignIP & ","
        makeARDString = s
    End Function
    '
    '--------------------------------------------------------------------------------
    Public Sub RENAME(ByVal OLDNAME As String, ByVal NEWNAME As String)
        '--------------------------------------------------------------------------------
        Select Case UCase(setting)
            ' Only a PROFILE setting holds a name in settingValue; OFFSET, LABEL and any other
            ' setting leave it unchanged.
            Case "OFFSET" : Exit Sub
            Case "LABEL" : Exit Sub
            Case "PROFILE"
                settingValue = RENAMEyUK(settingValue, OLDNAME, NEWNAME)
        End Select
    End Sub
    '
    '--------------------------------------------------------------------------------
    Public Sub breakString(ByRef aString As String)
        '--------------------------------------------------------------------------------
        Dim bits() As String
        bits = Split(aString, ",")
        ' Fields 1 to 4 are read only when at least five fields exist. Otherwise they keep their
        ' earlier values. Missing heading fields 5 and 6 take default headings.
        If UBound(bits) >= 4 Then
            setting = Trim(bits(1))
            settingValue = Trim(bits(2))
            surface = Trim(bits(3))
            vcDisplay = Trim(bits(4))
            If UBound(bits) >= 6 Then
                heading1 = Trim(bits(5))
                heading2 = Trim(bits(6))
            Else
                heading1 = "Plot"
                heading2 = "Profile"
            End If
        End If
        ' Fields 7 to 12 are optional: reading a missing index raises an error that is skipped, so
        ' that field keeps its earlier value.
        On Error Resume Next
        LayerSelect = Trim(bits(7))
        decimals = Trim(bits(8))
        If decimals = "" Then decimals = "3"
        ' Blank or out-of-range decimals reset to "3", e.g. "7" or "-1" becomes "3", while "0" to
        ' "4" are kept. When field 8 is missing, this check applies to the earlier value.
        If Val(decimals) < 0 Or Val(decimals) > 4 Then decimals = "3"
        cboExistingSurface = Trim(bits(9))
        txtDRowHeight = Val(bits(10))
        txtDDatumAdjustment = Val(bits(11))
        chkCheckAlignIP = bits(12)
    End Sub

End Class

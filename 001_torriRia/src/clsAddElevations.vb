' Holds the settings for an elevations row: the setting with its settingValue, the surface, two
' headings, the decimals and the row height. makeARDString writes them as a comma-separated record
' behind a tag from ts(54), and breakString reads the same positions back, falling back to
' defaults for short or failing input. RENAME keeps a profile reference in step when that profile
' is renamed.
Option Compare Text

Public Class clsAddElevations

    Public surface As String
    Public setting As String
    Public settingValue As String

    Public heading1 As String
    Public heading2 As String
    Public decimals As String
    Public txtDRowHeight As Double
    Private Sub Class_Initialize_Renamed()
        setting = "OFFSET"
        settingValue = "0.0"
        surface = "DESIGN"
        decimals = "3"

    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String

        Dim string1 As String

        If useNumber Then
            string1 = ts(54).a + ","
        Else
            string1 = ts(54).t + ","
        End If


        string1 = string1 + setting + ","
        string1 = string1 + settingValue + ","
        string1 = string1 + surface + ","
        string1 = string1 + heading1 + ","
        string1 = string1 + heading2 + ","
        string1 = string1 + decimals + ","
        string1 = string1 + Trim(myUtility.fPbFormat(txtDRowHeight, 10, 3)) + ","
        Return string1

    End Function

    ''' <summary>
    ''' Only the "PROFILE" setting names another object, so only then is settingValue replaced, when
    ''' it equals OLDNAME ignoring case and surrounding spaces. OFFSET, LABEL and any other setting
    ''' are left alone.
    ''' </summary>
    Public Sub RENAME(ByVal OLDNAME As String, ByVal NEWNAME As String)

        Select Case UCase(setting)
            Case "OFFSET"
                Exit Sub
            Case "LABEL"
                Exit Sub
            Case "PROFILE"
                If (Trim(UCase(settingValue)) = Trim(UCase(OLDNAME))) Then settingValue = NEWNAME
        End Select

    End Sub
    Public Sub breakString(ByRef aString As String)

        Dim SplitV() As String
        SplitV = Split(aString, ",")

        On Error GoTo ew5

        ' Fewer than five fields, or any error before the headings, jumps to ew5. That restores
        ' setting, settingValue and surface to their defaults and leaves the other members as they
        ' were.
        If UBound(SplitV) < 4 Then
            GoTo ew5
        End If


        setting = Trim(SplitV(1))

        settingValue = Trim(SplitV(2))

        surface = Trim(SplitV(3))

        On Error GoTo ew7
        ' A record of exactly five fields carries no headings, so the headings are set by the
        ' GETTEXT calls at ew7 instead.
        If UBound(SplitV) < 5 Then
            GoTo ew7
        End If

        heading1 = Trim(SplitV(4))
        heading2 = Trim(SplitV(5))
        GoTo ew6
ew7:

        heading1 = GETTEXT(1205, "Plot")
        heading2 = GETTEXT(1206, "Elevations")

ew6:

        ' Missing fields 6 or 7 leave decimals and txtDRowHeight unchanged; a blank decimals, or
        ' one outside 0 to 4, becomes "3". The Exit Sub below keeps the ew5 defaults from running
        ' after a successful read.
        On Error Resume Next
        decimals = Trim(SplitV(6))

        If decimals = "" Then
            decimals = "3"
        End If

        If Val(decimals) < 0 Or Val(decimals) > 4 Then
            decimals = "3"
        End If

        txtDRowHeight = Val(SplitV(7))
        Exit Sub
ew5:
        surface = "DESIGN"
        setting = "OFFSET"
        settingValue = "0.0"

    End Sub

End Class

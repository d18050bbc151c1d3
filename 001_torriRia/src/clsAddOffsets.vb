' Keeps the settings for an offset column: two headings, a setting kind and its value, a decimal
' count and a row height. makeARDString writes them as a comma-separated record whose first field
' comes from ts(59), and breakString reads them back by the same positions. RENAME updates
' settingValue only when setting is "PROFILE".
Option Compare Text
Option Strict On
Option Explicit On

Public Class clsAddOffsets
    Public heading1 As String
    Public heading2 As String
    Public setting As String
    Public settingValue As String
    Public numDec As String
    Public txtDRowHeight As Double

    Private Sub Class_Initialize_Renamed()
        heading1 = "Offset"
        heading2 = ""
        numDec = "3"
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Public Overloads Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        Dim s As String
        ' useNumber chooses between the .a and .t forms of ts(59) for the leading field.
        If useNumber Then
            s = ts(59).a & ","
        Else
            s = ts(59).t & ","
        End If
        s = s & heading1 & ","
        s = s & heading2 & ","
        s = s & setting & ","
        s = s & settingValue & ","
        s = s & numDec & ","
        s = s & Trim(myUtility.fPbFormat(txtDRowHeight, 10, 3)) & ","
        makeARDString = s
    End Function
    Public Sub RENAME(ByVal OLDNAME As String, ByVal NEWNAME As String)
        Select Case UCase(setting)
            Case "LABEL"
                ' no renames needed
            Case "PROFILE"
                ' only change this if in addition this is the profile setout info
                settingValue = RENAMEyUK(settingValue, OLDNAME, NEWNAME)
        End Select

    End Sub
    ''' <summary>
    ''' With fewer than three parts, both headings fall back to their defaults. Missing later fields
    ''' keep their existing values because errors are ignored.
    ''' </summary>
    Public Sub breakString(ByRef aString As String)
        Dim s() As String
        s = Split(aString, ",")
        If UBound(s) >= 2 Then
            heading1 = Trim(s(1))
            heading2 = Trim(s(2))
        Else
            heading1 = "Offset"
            heading2 = ""
        End If

        On Error Resume Next
        setting = Trim(s(3))
        settingValue = Trim(s(4))

        On Error Resume Next
        numDec = Trim(s(5))
        ' limit to between 0 and 4
        If numDec = "" Then numDec = "3"
        ' Val turns non-numeric text into 0, which is in range, so "abc" is kept while "5" or "-1"
        ' become "3".
        If Val(numDec) < 0 Or Val(numDec) > 4 Then numDec = "3"
        txtDRowHeight = Val(s(6))

    End Sub


End Class

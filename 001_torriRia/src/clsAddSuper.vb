' Holds the superelevation row headings, decimal count and row height, and converts them to and
' from a comma-separated record whose field 0 comes from entry 57 of ts.
Option Compare Text

Public Class clsAddSuper
    Public surface As String, heading1 As String, heading2 As String
    Public cboDecimals As Integer, txtDRowHeight As Double
    '
    '--------------------------------------------------------------------------------
    Private Sub Class_Initialize_Renamed()
        '--------------------------------------------------------------------------------
        heading1 = "Super"
        heading2 = "Elevation"
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    '
    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        Dim s As String
        If useNumber = True Then
            s = ts(57).a & ","
        Else
            s = ts(57).t & ","
        End If
        s = s & heading1 & ","
        s = s & heading2 & ","
        ' Str puts a leading space before non-negative numbers, so Trim is needed: 3 becomes " 3"
        ' and then "3".
        s = s & Trim(Str(cboDecimals)) & ","
        s = s & Trim(myUtility.fPbFormat(txtDRowHeight, 10, 3)) & ","
        makeARDString = s
    End Function
    '
    '--------------------------------------------------------------------------------
    Public Sub breakString(ByRef aString As String)
        '--------------------------------------------------------------------------------
        Dim bits() As String
        bits = Split(aString, ",")
        If UBound(bits) >= 2 Then
            heading1 = Trim(bits(1))
            heading2 = Trim(bits(2))
        Else
            ' A record too short for both headings falls back to the texts from GETTEXT for 1207
            ' and 1208, with the given default words.
            heading1 = GETTEXT(1207, "Super")
            heading2 = GETTEXT(1208, "Elevation")
        End If
        On Error Resume Next
        cboDecimals = CInt(Val(bits(3)))
        ' Decimals outside 0 to 4 become 3, e.g. 6 gives 3. When field 3 is missing, the
        ' conversion is skipped and this check applies to the earlier value.
        If cboDecimals < 0 Or cboDecimals > 4 Then cboDecimals = 3
        txtDRowHeight = Val(bits(4))
    End Sub

End Class

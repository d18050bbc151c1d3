' Holds the vertical-details row headings and row height, and converts them to and from a
' comma-separated record whose field 0 comes from entry 52 of ts.
Option Compare Text

Public Class clsAddVerticalDetails
    Public heading1 As String, heading2 As String, txtDRowHeight As Double
    '
    '--------------------------------------------------------------------------------
    Private Sub Class_Initialize_Renamed()
        '--------------------------------------------------------------------------------
        heading1 = "Vertical"
        heading2 = "Details"
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    '
    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        Dim s As String
        If useNumber = True Then
            s = ts(52).a & ","
        Else
            s = ts(52).t & ","
        End If
        s = s & heading1 & ","
        s = s & heading2 & ","
        s = s & Trim(myUtility.fPbFormat(txtDRowHeight, 10, 3)) & ","
        makeARDString = s
    End Function
    '
    '--------------------------------------------------------------------------------
    Public Sub breakString(ByRef aString As String)
        '--------------------------------------------------------------------------------
        Dim bits() As String
        bits = Split(aString, ",")
        ' Headings are reset before reading, so a record missing field 1 or 2 yields the defaults
        ' rather than headings from an earlier load. The row height has no reset and keeps its
        ' earlier value when field 3 is missing.
        heading1 = "Vertical"
        heading2 = "Details"
        On Error Resume Next
        heading1 = Trim(bits(1))
        heading2 = Trim(bits(2))
        txtDRowHeight = Val(bits(3))
    End Sub

End Class

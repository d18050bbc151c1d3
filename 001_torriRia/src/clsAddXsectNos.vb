' Holds the section-number row headings and row height, and converts them to and from a
' comma-separated record whose field 0 comes from entry 64 of ts. makeARDString writes the
' headings at fields 1 and 2 and the height at field 3, the same indexes breakString reads.
Option Compare Text

Public Class clsAddXsectNos
    Public surface As String, heading1 As String, heading2 As String, txtDRowHeight As Double
    '
    '--------------------------------------------------------------------------------
    Private Sub Class_Initialize_Renamed()
        '--------------------------------------------------------------------------------
        heading1 = "Section"
        heading2 = "Number"
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    '
    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        Dim s As String
        If useNumber = True Then
            s = ts(64).a & ","
        Else
            s = ts(64).t & ","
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
        ' Both headings are taken only when field 2 exists; with fewer fields both revert to the
        ' defaults, even if field 1 is present.
        If UBound(bits) >= 2 Then
            heading1 = Trim(bits(1))
            heading2 = Trim(bits(2))
        Else
            heading1 = "Section"
            heading2 = "Number"
        End If
        On Error Resume Next
        ' A missing row height field is skipped, leaving the earlier height.
        txtDRowHeight = Val(bits(3))
    End Sub

End Class

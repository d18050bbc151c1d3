' Keeps a point-number column's two headings and row height. makeARDString writes them as a
' comma-separated record led by a field from ts(67), and breakString reads them back, restoring
' the "Point"/"Number" headings when fewer than three parts are present.
Option Compare Text
Option Strict Off
Option Explicit On

Public Class clsAddPointNo
    Public surface As String
    Public heading1 As String
    Public heading2 As String
    Public txtDRowHeight As Double
    Private Sub Class_Initialize_Renamed()
        heading1 = "Point"
        heading2 = "Number"
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    Public Overloads Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        Dim s As String
        If useNumber Then
            s = ts(67).a & ","
        Else
            s = ts(67).t & ","
        End If
        s = s & heading1 & ","
        s = s & heading2 & ","
        s = s & Trim(myUtility.fPbFormat(txtDRowHeight, 10, 3)) & ","
        makeARDString = s
    End Function
    Public Sub breakString(ByRef aString As String)
        Dim s() As String
        s = Split(aString, ",")
        If UBound(s) >= 2 Then
            heading1 = Trim(s(1))
            heading2 = Trim(s(2))
        Else
            heading1 = "Point"
            heading2 = "Number"
        End If
        On Error Resume Next
        ' A record without a fourth part leaves the row height unchanged.
        txtDRowHeight = Val(s(3))

    End Sub
End Class

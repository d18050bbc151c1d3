' Splits a comma-separated line into a trimmed type and two labels and keeps the raw line. On
' Error Resume Next leaves the members for missing fields unchanged.
Option Compare Text

Public Class clsSubSplitTypeAndLabels
    Public subgradeTYPE_Renamed As String
    Public Label1 As String
    Public Label2 As String

    Public paramString As String

    Public Sub breakString(ByRef data As String)
        On Error Resume Next
        paramString = data

        Dim ss() As String
        ss = Split(data, ",")

        subgradeTYPE_Renamed = Trim(ss(0))
        Label1 = Trim(ss(1))
        Label2 = Trim(ss(2))
    End Sub
End Class

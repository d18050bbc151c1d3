' Holds the settings for a distance row tagged from ts(53) and converts them to and from a
' comma-separated record of tag, heading1, heading2, decimals and row height.
Option Compare Text

Public Class clsAddHecto

    Public heading1 As String
    Public heading2 As String
    Public decimals As Integer
    Public txtDRowHeight As Double
    Private Sub Class_Initialize_Renamed()
        heading1 = "Distance"
        heading2 = "  "
        decimals = 3
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String

        Dim string1 As String
        If useNumber Then
            string1 = ts(53).a + ","
        Else
            string1 = ts(53).t + ","
        End If

        string1 = string1 + heading1 + ","
        string1 = string1 + heading2 + ","
        string1 = string1 + Trim(Str(decimals)) + ","
        string1 = string1 + Trim(myUtility.fPbFormat(txtDRowHeight, 10, 3)) + ","

        Return string1

    End Function
    Public Sub breakString(ByRef aString As String)

        Dim SplitV() As String
        SplitV = Split(aString, ",")
        ' Defaults are set before errors are skipped, so a record with no heading fields yields
        ' "Distance" and an empty second heading, not the constructor's "  ".
        heading1 = "Distance"
        heading2 = ""
        On Error Resume Next

        heading1 = Trim(SplitV(1))
        heading2 = Trim(SplitV(2))
        decimals = Val(SplitV(3))

        ' Decimals outside 0 to 4 become 3; a missing field 3 keeps the earlier value.
        If decimals < 0 Or decimals > 4 Then
            decimals = 3
        End If

        txtDRowHeight = Val(SplitV(4))


    End Sub
End Class

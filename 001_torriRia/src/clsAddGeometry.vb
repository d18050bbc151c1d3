' Holds the settings for a horizontal geometry row and converts them to and from a comma-separated
' record. The record holds a tag from ts(56), two headings, the number of chainages, the decimals
' for chainages, lengths and radii, and the row height. breakString reads fields back by position,
' so the order of the chainage, length and radius decimals must match makeARDString.
Option Compare Text

Public Class clsAddGeometry

    Public surface As String
    Public heading1 As String
    Public heading2 As String
    Public noChainages As Integer
    Public cboDecimalsLengths As Integer
    Public cboDecimalsRadius As Integer
    Public cboDecimalsChainage As Integer
    Public txtDRowHeight As Double
    Private Sub Class_Initialize_Renamed()
        heading1 = "Horizontal"
        heading2 = "Geometry"

    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String

        Dim string1 As String
        If useNumber Then
            string1 = ts(56).a + ","
        Else
            string1 = ts(56).t + ","
        End If


        string1 = string1 + heading1 + ","
        string1 = string1 + heading2 + ","
        ' Str puts a leading space before non-negative numbers, hence the Trim.
        string1 = string1 + Trim(Str(noChainages)) + ","

        string1 = string1 + Trim(Str(cboDecimalsChainage)) + ","
        string1 = string1 + Trim(Str(cboDecimalsLengths)) + ","
        string1 = string1 + Trim(Str(cboDecimalsRadius)) + ","

        string1 = string1 + Trim(myUtility.fPbFormat(txtDRowHeight, 10, 3)) + ","

        Return string1

    End Function
    Public Sub breakString(ByRef aString As String)


        Dim SplitV() As String
        SplitV = Split(aString, ",")

        ' Fewer than three fields restore "Horizontal" and "Geometry".
        If UBound(SplitV) >= 2 Then
            heading1 = Trim(SplitV(1))
            heading2 = Trim(SplitV(2))
        Else
            heading1 = "Horizontal"
            heading2 = "Geometry"
        End If

        ' A missing field raises an error that is skipped, so its member keeps its earlier value
        ' while the range check after it still runs. Any decimal count outside 0 to 4, such as 6,
        ' becomes 3. Val results are rounded into Integer, so "2.6" becomes 3.
        On Error Resume Next


        noChainages = Val(SplitV(3))
        cboDecimalsChainage = Val(SplitV(4))
        If cboDecimalsChainage < 0 Or cboDecimalsChainage > 4 Then
            cboDecimalsChainage = 3
        End If

        cboDecimalsLengths = Val(SplitV(5))
        If cboDecimalsLengths < 0 Or cboDecimalsLengths > 4 Then
            cboDecimalsLengths = 3
        End If

        cboDecimalsRadius = Val(SplitV(6))
        If cboDecimalsRadius < 0 Or cboDecimalsRadius > 4 Then
            cboDecimalsRadius = 3
        End If

        txtDRowHeight = Val(SplitV(7))


    End Sub

End Class

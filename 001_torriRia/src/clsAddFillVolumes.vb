' Holds the settings for a fill volume row and converts them to and from a comma-separated record:
' a tag from ts(62), then heading1, heading2, numDec and the row height. Each field ends in a
' comma, so the output splits into one extra empty field.
Option Compare Text

Public Class clsAddFillVolumes

    Public surface As String

    Public heading1 As String
    Public heading2 As String
    Public numDec As String
    Public txtDRowHeight As Double
    Private Sub Class_Initialize_Renamed()
        heading1 = "Fill Volume"
        heading2 = ""
        numDec = "3"

    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' useNumber selects ts(62).a rather than ts(62).t for the tag.
    ''' </summary>
    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String

        Dim string1 As String

        If useNumber Then
            string1 = ts(62).a + ","
        Else
            string1 = ts(62).t + ","
        End If


        string1 = string1 + heading1 + ","
        string1 = string1 + heading2 + ","
        string1 = string1 + numDec + ","
        string1 = string1 + Trim(myUtility.fPbFormat(txtDRowHeight, 10, 3)) + ","

        Return string1
    End Function
    Public Sub breakString(ByRef aString As String)


        Dim SplitV() As String
        SplitV = Split(aString, ",")
        ' Fewer than three fields bring back "Fill Volume" and an empty second heading.
        If UBound(SplitV) >= 2 Then
            heading1 = Trim(SplitV(1))
            heading2 = Trim(SplitV(2))
        Else
            heading1 = "Fill Volume"
            heading2 = ""
        End If

        ' Errors from missing fields 3 or 4 are skipped, keeping the earlier numDec and row
        ' height. A blank numDec, or one below 0 or above 4 such as "5", resets to "3".
        On Error Resume Next
        numDec = Trim(SplitV(3))

        If numDec = "" Then
            numDec = "3"
        End If

        If Val(numDec) < 0 Or Val(numDec) > 4 Then
            numDec = "3"
        End If

        txtDRowHeight = Val(SplitV(4))

    End Sub


End Class

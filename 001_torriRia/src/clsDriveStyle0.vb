' Holds one row of a drive style and converts it to and from a pipe-delimited line whose first
' field is the DRVSTYLE tag.
Option Compare Text
Public Class clsDriveStyle0
    Public code As String
    Public width As Double
    Public minSlope As Double
    Public maxSlope As Double
    Public variable As String
    Public endOfSection As String
    Public Sub New()
        code = ""
        variable = ""
    End Sub
    Public Function makeString() As String

        ' Numbers use the invariant culture so they are written with a period, which Val reads
        ' back; code A and width 3.5 give DRVSTYLE|A|3.5|… ending in a trailing bar.
        Dim outStr As String = fID() & "|" & code & "|" & width.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & minSlope.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & maxSlope.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        outStr = outStr & variable & "|" & endOfSection & "|"

        Return outStr
    End Function
    Public Sub breakString(data As String)
        Dim strArr() As String
        strArr = Split(data, "|")
        ' Index 0 holds the tag and is skipped; with Resume Next a line with too few fields leaves
        ' the remaining members unchanged.
        On Error Resume Next


        code = strArr(1)
        width = Val(strArr(2))
        minSlope = Val(strArr(3))
        maxSlope = Val(strArr(4))
        variable = strArr(5)
        endOfSection = strArr(6)
        Exit Sub

    End Sub

    Public Function fID() As String
        Return "DRVSTYLE"
    End Function


End Class

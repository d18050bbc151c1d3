' Holds one driveway profile row and converts it to and from a pipe-delimited line tagged DRVPROF
' with ten data fields.
Option Compare Text
Public Class clsDrivewayProfile0
    Public polyLine As String
    Public startCh As Double
    Public endCh As Double
    Public width As Double
    Public shape As String
    Public profileStyle As String
    Public side As String
    Public bdyPoly As String
    Public interiorPoly As String
    Public description As String

    ''' <summary>
    ''' side and description are left as Nothing, which concatenation writes as empty text.
    ''' </summary>
    Public Sub New()
        polyLine = ""
        shape = ""
        profileStyle = ""
        bdyPoly = ""
        interiorPoly = ""
    End Sub
    Public Function makeString() As String

        ' Numbers use the invariant culture so Val, which expects a period, reads them back;
        ' description is last and has no trailing bar.
        Dim outStr As String = fID() & "|" & polyLine & "|" & startCh.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & endCh.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & width.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        outStr = outStr & shape & "|" & profileStyle & "|" & side & "|" & bdyPoly & "|" & interiorPoly & "|" & description

        Return outStr
    End Function
    Public Sub breakString(data As String)
        Dim strArr() As String
        strArr = Split(data, "|")
        ' Fields map by position from index 1, so a text value containing a bar shifts every field
        ' after it.
        On Error Resume Next

        polyLine = strArr(1)
        startCh = Val(strArr(2))
        endCh = Val(strArr(3))
        width = Val(strArr(4))
        shape = strArr(5)
        profileStyle = strArr(6)
        side = strArr(7)
        bdyPoly = strArr(8)
        interiorPoly = strArr(9)
        description = strArr(10)

        Exit Sub

    End Sub

    Public Function fID() As String
        Return "DRVPROF"
    End Function
End Class

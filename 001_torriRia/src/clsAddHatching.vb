Option Compare Text

Public Class clsAddHatching

    Public surfaceName As String
    Public profileName As String
    Public fillPattern As String
    Public cutPattern As String
    Public fillScale As Double
    Public cutScale As Double
    Public fillLayer As String
    Public cutLayer As String

    Private Sub Class_Initialize_Renamed()
        ' zdat.myDefaults must be set before this object is created.
        surfaceName = zdat.myDefaults.mexistingSUrface
        profileName = ""
        fillPattern = "ANSI31"
        cutPattern = "ANSI31"
        fillScale = 1
        cutScale = 1
        fillLayer = "0"
        cutLayer = "0"
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Fields are joined in the order breakString reads them back (positions 1 to 8 after the
    ''' leading tag), and a trailing comma follows cutLayer; a comma inside any name would shift
    ''' every later field when the string is read back.
    ''' </summary>
    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String

        Dim string1 As String
        If useNumber Then
            ' The leading field comes from ts(66), using its a member when useNumber is set and
            ' its t member otherwise.
            string1 = ts(66).a + ","
        Else
            string1 = ts(66).t + ","
        End If

        string1 = string1 + surfaceName + ","
        string1 = string1 + profileName + ","
        string1 = string1 + fillPattern + ","
        string1 = string1 + cutPattern + ","
        ' Scales are written with two decimals.
        string1 = string1 + Trim(myUtility.fPbFormat(fillScale, 10, 2)) + ","
        string1 = string1 + Trim(myUtility.fPbFormat(cutScale, 10, 2)) + ","
        string1 = string1 + fillLayer + ","
        string1 = string1 + cutLayer + ","
        makeARDString = string1
    End Function
    Public Sub RENAME(ByVal OLDNAME As String, ByVal NEWNAME As String)

        ' Only profileName goes through RENAMEyUK; surfaceName is left unchanged.
        profileName = RENAMEyUK(profileName, OLDNAME, NEWNAME)

    End Sub

    Public Sub breakString(ByRef aString As String)
        Dim SplitV() As String
        ' SplitV(0) holds the leading tag written by makeARDString and is not read.
        SplitV = Split(aString, ",")


        ' Fields are not trimmed, so spaces stay in names. A field missing from a short string
        ' keeps its previous or default value.
        On Error Resume Next
        surfaceName = SplitV(1)
        profileName = SplitV(2)
        fillPattern = SplitV(3)
        cutPattern = SplitV(4)
        ' Val returns 0 for text that does not start with a number, so "abc" gives a scale of 0,
        ' while "1.50" gives 1.5.
        fillScale = Val(SplitV(5))
        cutScale = Val(SplitV(6))
        fillLayer = SplitV(7)
        cutLayer = SplitV(8)
    End Sub

End Class

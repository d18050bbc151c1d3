''' <summary>
''' Holds the template and batter choice for one chainage and converts it to and from one text line.
''' makeARDString writes the fid, the chainage and six fields separated by "|", then "\G#@", then
''' the two settings, each followed by "\#@". breakString reads the same layout back. Depth,
''' cut/fill, status, row and position are not written.
''' </summary>
Public Class clsOptimise0
    Public chainage As Double
    Public rowNumber As Integer
    Public position As Integer
    Public leftTemplate As String = ""
    Public leftLocked As String = ""
    Public rightTemplate As String = ""
    Public rightLocked As String = ""
    Public leftBatter As String = ""
    Public leftBatterSettings As String = ""
    Public rightBatter As String = ""
    Public rightBatterSettings As String = ""

    Public leftDepth As Double
    Public rightDepth As Double
    Public leftCutFill As String = ""
    Public rightCutFill As String = ""
    Public leftStatus As String = ""
    Public rightStatus As String = ""
    Public currentChainage As Boolean
    Public leftTemplateDone As Boolean
    Public rightTemplateDone As Boolean

    Public roadSection As torriRia.clsSection2

    Public Sub breakString(ByVal data As String)
        Dim ds() As String, st() As String
        ' Delimiters match regardless of case, and st(0) holds the fid, which is not kept. On
        ' Error Resume Next follows the first two splits, so a line without a "\G#@" part leaves
        ' both settings empty.
        ds = Split(data, "\G#@", , CompareMethod.Text)
        st = Split(ds(0), "|", , CompareMethod.Text)
        On Error Resume Next
        chainage = Val(st(1))
        leftTemplate = st(2)
        leftLocked = st(3)
        rightTemplate = st(4)
        rightLocked = st(5)
        leftBatter = st(6)
        rightBatter = st(7)
        st = Split(ds(1), "\#@", , CompareMethod.Text)
        leftBatterSettings = st(0)
        rightBatterSettings = st(1)
    End Sub
    Public Function fid() As String
        fid = "TempBat"
    End Function
    Public Function makeARDString() As String
        Dim opstring As New System.Text.StringBuilder()
        opstring.Append(fid) : opstring.Append("|")
        ' Invariant culture keeps "." as the decimal point, which Val in breakString reads
        ' regardless of culture.
        opstring.Append(chainage.ToString(System.Globalization.CultureInfo.InvariantCulture)) : opstring.Append("|")
        opstring.Append(leftTemplate) : opstring.Append("|")
        opstring.Append(leftLocked) : opstring.Append("|")
        opstring.Append(rightTemplate) : opstring.Append("|")
        opstring.Append(rightLocked) : opstring.Append("|")
        opstring.Append(leftBatter) : opstring.Append("|")
        opstring.Append(rightBatter) : opstring.Append("|")
        opstring.Append("\G#@")
        opstring.Append(leftBatterSettings) : opstring.Append("\#@")
        opstring.Append(rightBatterSettings) : opstring.Append("\#@")
        makeARDString = opstring.ToString
    End Function
    Public Function makeKey() As String
        ' Adding 1000 and padding to nine integer digits and four decimals makes text order match
        ' numeric order for chainages above -1000. Example: 250.5 becomes "000001250.5000".
        ' Chainages that are equal after rounding to four decimals share a key.
        makeKey = Format(1000.0# + chainage, "000000000.0000")
    End Function
End Class

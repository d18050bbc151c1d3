Option Compare Text

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Holds one set of boundary line and label settings as public fields, and converts them to and
''' from a single "|"-delimited string through makeARDString and breakString. Numbers are written
''' with the invariant "." decimal point, which is the only separator Val accepts, so the round trip
''' gives the same values whatever the machine's regional settings are.
''' </summary>
Public Class clsfrmxsectBoundaryLines35Data
    Public cboTextHorizontal As String
    ''' <summary>
    ''' optOffset is an Integer, so the Double returned by Val in breakString is rounded on
    ''' assignment, with ties going to the even number: "2.5" becomes 2 and "3.5" becomes 4.
    ''' </summary>
    Public optOffset As Integer
    Public cboAlignment As String
    Public cboRoadLabel As String
    Public txtDFixed As Double
    Public cboMainSurface As String
    Public cboAlternateSurface As String
    Public txtDDistAbove As Double
    Public txtDDistBelow As Double
    Public cboLineLayer As String
    Public txtText As String
    Public txtDHeight As Double
    Public cboTextFont As String
    Public cboTextLayer As String
    Public txtDTextAngle As Double
    Public txtDXOffsetforText As Double
    Public txtDYOffsetForText As Double
    ''' <summary>
    ''' The chk members are strings rather than Booleans, so whatever text they hold is written as
    ''' it is and is only trimmed when read back.
    ''' </summary>
    Public chkAttachSymbol As String
    Public cboSymbolName As String
    Public cboSymbolLayer As String
    Public txtDSymbolXOffset As Double
    Public txtDSymbolYOffset As Double
    Public chkAddText As String
    Public chkAddOffset As String
    Public chkAddLevel As String
    Public txtSOffsetPrefix As String
    Public txtSLevelPrefix As String
    Public cboDecimalsOffset As String
    Public cboDecimalsLevel As String
    Public cboTextVertical As String
    ''' <summary>
    ''' makeARDString appends txtIDrawingID with no format string, so it appears as plain digits,
    ''' with a leading "-" when negative.
    ''' </summary>
    Public txtIDrawingID As Integer

    ''' <summary>
    ''' Every field is followed by "|", so the result ends with a trailing "|". The return value
    ''' starts as Nothing, which concatenates as an empty string.
    ''' </summary>
    Public Function makeARDString() As String
        ' breakString reads the fields by fixed index, so it depends on the order used here.
        ' cboTextHorizontal is declared first but is written second to last, after
        ' cboTextVertical. Adding, removing or moving a field here means changing the indices in
        ' breakString to match.
        With Me
            ' Str puts a leading space before non-negative numbers, and Trim removes it.
            makeARDString = makeARDString & Trim(Str(.optOffset)) & "|"
            makeARDString = makeARDString & .cboAlignment & "|"
            makeARDString = makeARDString & .cboRoadLabel & "|"
            ' Numbers get three decimals with no leading zero, so 12.5 gives "12.500" and 0.5
            ' gives ".500". Val reads both back.
            makeARDString = makeARDString & Trim(.txtDFixed.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & "|"
            makeARDString = makeARDString & .cboMainSurface & "|"
            makeARDString = makeARDString & .cboAlternateSurface & "|"
            ' For zero, the format gives ".000", and for -3.25 it gives "-3.250". Val reads these
            ' back as 0 and -3.25. Digits beyond the third decimal are rounded away, so 1.2346 is
            ' stored as "1.235" and does not come back exactly.
            makeARDString = makeARDString & Trim(.txtDDistAbove.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & "|"
            makeARDString = makeARDString & Trim(.txtDDistBelow.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & "|"
            makeARDString = makeARDString & .cboLineLayer & "|"
            ' Text values are written unescaped, so a value containing "|" becomes more than one
            ' field when split.
            makeARDString = makeARDString & .txtText & "|"
            makeARDString = makeARDString & Trim(.txtDHeight.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & "|"
            makeARDString = makeARDString & .cboTextFont & "|"
            makeARDString = makeARDString & .cboTextLayer & "|"
            makeARDString = makeARDString & Trim(.txtDTextAngle.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & "|"
            makeARDString = makeARDString & Trim(.txtDXOffsetforText.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & "|"
            makeARDString = makeARDString & Trim(.txtDYOffsetForText.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & "|"
            makeARDString = makeARDString & .chkAttachSymbol & "|"
            makeARDString = makeARDString & .cboSymbolName & "|"
            makeARDString = makeARDString & .cboSymbolLayer & "|"
            makeARDString = makeARDString & Trim(.txtDSymbolXOffset.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & "|"
            makeARDString = makeARDString & Trim(.txtDSymbolYOffset.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & "|"
            makeARDString = makeARDString & .chkAddText & "|"
            makeARDString = makeARDString & .chkAddOffset & "|"
            makeARDString = makeARDString & .chkAddLevel & "|"
            makeARDString = makeARDString & .txtSOffsetPrefix & "|"
            makeARDString = makeARDString & .txtSLevelPrefix & "|"
            makeARDString = makeARDString & .cboDecimalsOffset & "|"
            makeARDString = makeARDString & .cboDecimalsLevel & "|"
            makeARDString = makeARDString & .cboTextVertical & "|"
            makeARDString = makeARDString & .cboTextHorizontal & "|"
            makeARDString = makeARDString & .txtIDrawingID & "|"
        End With
    End Function

    ''' <summary>
    ''' String members are trimmed and numeric members go through Val, which gives 0 for non-numeric
    ''' text.
    ''' </summary>
    Public Sub breakString(param As String)
        ' Split keeps empty entries, so a blank field still takes up its index and the fields
        ' after it do not shift position.
        Dim parts() As String = Split(param, "|")
        ' If the string has fewer fields, the index errors are skipped and those members keep
        ' their previous values.
        On Error Resume Next
        With Me
            ' Errors are skipped for conversions too. A value too large for an Integer, such as
            ' "99999999999", makes the assignment fail, and optOffset keeps its previous value.
            .optOffset = Val(parts(1))
            .cboAlignment = Trim(parts(2))
            .cboRoadLabel = Trim(parts(3))
            ' Val reads only the leading numeric part and ignores the rest, so "12.5m" gives 12.5.
            ' Unlike a missing field, a field that is present but not numeric overwrites the
            ' member with 0.
            .txtDFixed = Val(parts(4))
            .cboMainSurface = Trim(parts(5))
            .cboAlternateSurface = Trim(parts(6))
            .txtDDistAbove = Val(parts(7))
            .txtDDistBelow = Val(parts(8))
            .cboLineLayer = Trim(parts(9))
            .txtText = Trim(parts(10))
            .txtDHeight = Val(parts(11))
            .cboTextFont = Trim(parts(12))
            .cboTextLayer = Trim(parts(13))
            .txtDTextAngle = Val(parts(14))
            .txtDXOffsetforText = Val(parts(15))
            .txtDYOffsetForText = Val(parts(16))
            .chkAttachSymbol = Trim(parts(17))
            .cboSymbolName = Trim(parts(18))
            .cboSymbolLayer = Trim(parts(19))
            .txtDSymbolXOffset = Val(parts(20))
            .txtDSymbolYOffset = Val(parts(21))
            .chkAddText = Trim(parts(22))
            .chkAddOffset = Trim(parts(23))
            .chkAddLevel = Trim(parts(24))
            ' Trim strips leading and trailing spaces. A prefix written as "CH " therefore comes
            ' back as "CH", and any spacing it was meant to add before the number is lost.
            .txtSOffsetPrefix = Trim(parts(25))
            .txtSLevelPrefix = Trim(parts(26))
            .cboDecimalsOffset = Trim(parts(27))
            .cboDecimalsLevel = Trim(parts(28))
            .cboTextVertical = Trim(parts(29))
            .cboTextHorizontal = Trim(parts(30))
            ' A blank drawing ID field leaves txtIDrawingID unchanged.
            If Trim(CStr(parts(31))) <> "" Then .txtIDrawingID = Val(parts(31))
        End With
    End Sub
End Class

''' <summary>
''' Plain holder that pairs an offset with a level as two Doubles. It has no behaviour of its own,
''' and both values start at 0.
''' </summary>
Public Class bdy35OffsetAndLevel
    Public offset As Double
    Public level As Double

End Class

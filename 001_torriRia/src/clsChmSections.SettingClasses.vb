' Holds the settings for several chainage-marking groups, each as public fields with a makestring
' and breakString pair. makestring joins the fields into one record through appendItem, and
' breakString splits a record on "|" and assigns the parts back by position, so both methods must
' keep the same field order. Doubles are written with "G17" so a value read back through myUVal
' can come out exactly as it went in. Flag fields hold the text "1" or "0". Constructors set the
' defaults that apply until a record is read.
Option Compare Text
Public Class clsChmStandard
    Public txtdTangent As Double
    Public txtdArcs As Double
    Public txtdSpirals As Double
    Public txtdstartchainage As Double
    Public txtdEndchainage As Double
    ''' <summary>
    ''' Has no declared type, so it holds whatever breakString assigns, the raw text of part 5, and
    ''' makestring appends that value unchanged.
    ''' </summary>
    Public chkUseCurveTableStandard
    Public txtMajorLabels As Double
    Public txtMinorLabels As Double
    Public Function makestring() As String
        Dim sb As New Text.StringBuilder
        appendItem(sb, txtdTangent.ToString("G17"))
        appendItem(sb, txtdArcs.ToString("G17"))
        appendItem(sb, txtdSpirals.ToString("G17"))
        appendItem(sb, txtdstartchainage.ToString("G17"))
        appendItem(sb, txtdEndchainage.ToString("G17"))
        appendItem(sb, chkUseCurveTableStandard)
        appendItem(sb, txtMajorLabels.ToString("G17"))
        appendItem(sb, txtMinorLabels.ToString("G17"))

        Return sb.ToString
    End Function
    Public Sub breakString(data As String)
        Dim breaks() As String = Split(data, "|")
        ' Placed after Split, so reading past the end of a short record raises an error that skips
        ' only that assignment; the field keeps its earlier value and parsing goes on. Example: a
        ' five-part record fills the first five fields and leaves the flag and both label spacings
        ' as they were.
        On Error Resume Next
        txtdTangent = myUVal(breaks(0))
        txtdArcs = myUVal(breaks(1))
        txtdSpirals = myUVal(breaks(2))
        txtdstartchainage = myUVal(breaks(3))
        txtdEndchainage = myUVal(breaks(4))
        chkUseCurveTableStandard = breaks(5)
        txtMajorLabels = myUVal(breaks(6))
        txtMinorLabels = myUVal(breaks(7))
    End Sub

    Public Sub New()
        ' Tangent, arc and spiral spacings default to 10 when metric and 25 otherwise; label
        ' spacings start at 0 and the curve-table flag stays Nothing until a record is read.
        If zdat.myDefaults.isMetric Then
            txtdTangent = 10
            txtdArcs = 10
            txtdSpirals = 10
        Else
            txtdTangent = 25
            txtdArcs = 25
            txtdSpirals = 25
        End If
        txtdstartchainage = 0
        txtdEndchainage = 0
    End Sub

End Class
''' <summary>
''' One chainage range with its own marking interval; curveType and curveNum are not part of the
''' record, so only start, end and spacing are written and read.
''' </summary>
Public Class clsChmSpacings
    Public txtdStartCh As Double
    Public txtdEndCh As Double
    Public txtdSpacing As Double
    Public curveType As plottingCurveType
    Public curveNum As Integer
    Public Function makestring() As String
        Dim sb As New Text.StringBuilder
        appendItem(sb, txtdStartCh.ToString("G17"))
        appendItem(sb, txtdEndCh.ToString("G17"))
        appendItem(sb, txtdSpacing.ToString("G17"))
        Return sb.ToString
    End Function
    Public Sub breakString(data As String)
        ' No error trap here, so a record with fewer than three parts throws
        ' IndexOutOfRangeException, after the fields before the missing part have already been
        ' assigned.
        Dim breaks() As String = Split(data, "|")
        txtdStartCh = myUVal(breaks(0))
        txtdEndCh = myUVal(breaks(1))
        txtdSpacing = myUVal(breaks(2))
    End Sub
    ''' <summary>
    ''' Rejects a spacing under 0.001, then accepts an end at or after the start, with 0.0001 of
    ''' slack. Example: start 100, end 99.99995 gives 100.00005 &gt;= 100, valid; end 99.9 is
    ''' invalid; a spacing of 0.0005 is invalid whatever the range.
    ''' </summary>
    Public Function isValid() As Boolean
        If txtdSpacing < 0.001 Then Return False
        If txtdEndCh + 0.0001 >= txtdStartCh Then Return True
        Return False
    End Function
    Public Sub New()

    End Sub

End Class
''' <summary>
''' Ten on/off flags, all "1" by default, copied as text in both directions with no conversion.
''' </summary>
Public Class clsChmHorizontal
    Public chkTP As String
    Public chkSC As String
    Public chkCS As String
    Public chkST As String
    Public chkTS As String
    Public chkIP As String
    Public chkHalfArc As String
    Public chkstartChainage As String
    Public chkEndChainage As String
    Public chkCC As String
    Public Function makestring() As String

        Dim sb As New Text.StringBuilder
        appendItem(sb, chkTP)
        appendItem(sb, chkSC)
        appendItem(sb, chkCS)
        appendItem(sb, chkST)
        appendItem(sb, chkTS)
        appendItem(sb, chkIP)
        appendItem(sb, chkHalfArc)
        appendItem(sb, chkstartChainage)
        appendItem(sb, chkEndChainage)
        appendItem(sb, chkCC)

        Return sb.ToString
    End Function
    Public Sub breakString(data As String)
        ' Any flag missing from a short record keeps its previous value instead of stopping the
        ' parse.
        On Error Resume Next
        Dim breaks() As String = Split(data, "|")
        chkTP = breaks(0)
        chkSC = breaks(1)
        chkCS = breaks(2)
        chkST = breaks(3)
        chkTS = breaks(4)
        chkIP = breaks(5)
        chkHalfArc = breaks(6)
        chkstartChainage = breaks(7)
        chkEndChainage = breaks(8)
        chkCC = breaks(9)
    End Sub
    Public Sub New()
        chkTP = "1"
        chkSC = "1"
        chkCS = "1"
        chkST = "1"
        chkTS = "1"
        chkIP = "1"
        chkHalfArc = "1"
        chkstartChainage = "1"
        chkEndChainage = "1"
        chkCC = "1"
    End Sub

End Class
''' <summary>
''' Mixes flag text with two numbers; only the numeric parts are converted when a record is read.
''' </summary>
Public Class clsChmVertical
    Public chkStartVC As String
    Public chkVerticalIP As String
    Public chkEndVC As String
    Public chkVCHiLo As String
    Public txtdVCIntermediate As Double
    Public chkUseVCTable As String
    Public chkVCRemoveHGeom As String
    Public txtdVCTangent As Double
    Public Function makestring() As String
        Dim sb As New Text.StringBuilder
        appendItem(sb, chkStartVC)
        appendItem(sb, chkVerticalIP)
        appendItem(sb, chkEndVC)
        appendItem(sb, chkVCHiLo)
        appendItem(sb, txtdVCIntermediate.ToString("G17"))
        appendItem(sb, chkUseVCTable)
        appendItem(sb, chkVCRemoveHGeom)
        appendItem(sb, txtdVCTangent.ToString("G17"))
        Return sb.ToString
    End Function
    Public Sub breakString(data As String)
        Dim breaks() As String = Split(data, "|")
        ' Parts missing from a short record leave their fields unchanged.
        On Error Resume Next
        chkStartVC = breaks(0)
        chkVerticalIP = breaks(1)
        chkEndVC = breaks(2)
        chkVCHiLo = breaks(3)
        txtdVCIntermediate = myUVal(breaks(4))
        chkUseVCTable = breaks(5)
        chkVCRemoveHGeom = breaks(6)
        ' Converted with CDbl, which parses under the current culture; if that conversion fails,
        ' the error trap skips it and the old value stays.
        txtdVCTangent = CDbl(breaks(7))
    End Sub

    ''' <summary>
    ''' txtdVCTangent is not set here, so it starts at 0; the table and geometry-removal flags start
    ''' at "0" and the other flags at "1".
    ''' </summary>
    Public Sub New()
        chkStartVC = "1"
        chkVerticalIP = "1"
        chkEndVC = "1"
        chkVCHiLo = "1"
        txtdVCIntermediate = 0.0
        chkUseVCTable = "0"
        chkVCRemoveHGeom = "0"
    End Sub

End Class
''' <summary>
''' Eight flags, all "1" until a record is read.
''' </summary>
Public Class clsChmSuper
    Public chkH1 As String
    Public chkH2 As String
    Public chkH3 As String
    Public chkH4 As String
    Public chkH5 As String
    Public chkH6 As String
    Public chkH7 As String
    Public chkH8 As String
    Public Function makestring() As String
        Dim sb As New Text.StringBuilder
        appendItem(sb, chkH1)
        appendItem(sb, chkH2)
        appendItem(sb, chkH3)
        appendItem(sb, chkH4)
        appendItem(sb, chkH5)
        appendItem(sb, chkH6)
        appendItem(sb, chkH7)
        appendItem(sb, chkH8)

        Return sb.ToString
    End Function
    Public Sub breakString(data As String)
        ' No error trap, so a record with fewer than eight parts throws after assigning the flags
        ' before the missing index.
        Dim breaks() As String = Split(data, "|")
        chkH1 = breaks(0)
        chkH2 = breaks(1)
        chkH3 = breaks(2)
        chkH4 = breaks(3)
        chkH5 = breaks(4)
        chkH6 = breaks(5)
        chkH7 = breaks(6)
        chkH8 = breaks(7)
    End Sub

    Public Sub New()
        chkH1 = "1"
        chkH2 = "1"
        chkH3 = "1"
        chkH4 = "1"
        chkH5 = "1"
        chkH6 = "1"
        chkH7 = "1"
        chkH8 = "1"
    End Sub

End Class
Public Class clsChmModel
    Public txtdTangents As Double = 0
    Public txtdArcToChord As Double = 0
    Public chkApplyArcToChord As String
    Public chkTangentSpacings As String
    ''' <summary>
    ''' Has no declared return type, so the record text comes back typed as Object.
    ''' </summary>
    Public Function makestring()
        Dim sb As New Text.StringBuilder
        appendItem(sb, txtdTangents.ToString("G17"))
        appendItem(sb, txtdArcToChord.ToString("G17"))
        appendItem(sb, chkApplyArcToChord)
        appendItem(sb, chkTangentSpacings)
        Return sb.ToString
    End Function
    Public Sub breakstring(data As String)
        Dim breaks() As String = Split(data, "|")
        On Error Resume Next
        txtdTangents = myUVal(breaks(0))
        txtdArcToChord = myUVal(breaks(1))
        chkApplyArcToChord = breaks(2)
        ' Blank or whitespace-only flags become "0"; Trim of Nothing gives "", so a missing part
        ' also becomes "0" when the field held no earlier value.
        If Trim(chkApplyArcToChord) = "" Then chkApplyArcToChord = "0"
        chkTangentSpacings = breaks(3)
        If Trim(chkTangentSpacings) = "" Then chkTangentSpacings = "0"
    End Sub
    Public Sub New()

    End Sub

End Class

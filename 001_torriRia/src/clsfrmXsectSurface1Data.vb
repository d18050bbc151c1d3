' Holds the settings of a cross-section surface form as public fields, several with defaults, plus
' a list of masking strings that can be stored as one delimited string. maskingstring and
' breakMaskString are the two halves of that round trip, with "\#@" as the separator, so a string
' built by one can be read back by the other.
Option Compare Text
Public Class clsfrmXsectSurface1Data

    Public cboDecimals As String, cboHeadingLayer As String, cboHeadingStyle As String, cboTextLayer As String
    Public cboTextStyle As String, txtDHeadingHeight As Double, txtDRowHeight As Double, txtDTextHeight As Double
    Public txtIDrawingID As Integer, txtSHeadingLine1 As String, txtSHeadingLine2 As String, txtSTextPrefix As String
    Public txtSTextSuffix As String, XSECTsurfaceType As String, cboLineLayer As String, chkGradeBreak As String
    Public chkChordOffset As String, chkMinDist As String, txtdGradeBreak As Double, txtdChordOffset As Double
    Public txtdMinimumDistance As Double, chkHeightDifference As String, txtdHeightDifference As Double
    Public cboProcessing As String = "LtoR", chkApplyLabelStyle As String, cboLabelStyle As String
    Public cboDisplayLocation As String = "InBand", chkDrawVertical As String = "1"
    Public cboCrankSettings As String = "Default", txtdcrankdistance As String, cboAddToGroup As String = "Global"
    Public optoffsetstouse As Integer = 2, chkInterpolateLevels As String = "1", cboDuplicateLabelStyle As String
    Public txtdTextDistFromCrank As Double, cboLeftMostStyle As String, cboLineOnlyStyle As String
    ''' <summary>
    ''' Each entry is kept as given; only breakMaskString filters entries, so blanks added directly
    ''' survive until the next round trip.
    ''' </summary>
    Public masking As New List(Of String)
    Public Function maskingstring() As String
        Dim sout As String = ""
        For Each l As String In masking
            sout = sout & l & "\#@"
        Next
        Return sout
    End Function
    Public Sub breakMaskString(ByVal data As String)
        Dim v() As String
        Dim l As String
        v = Split(data, "\#@")
        ' Replaces the list instead of adding to it, so entries held before the call are
        ' discarded.
        masking = New List(Of String)
        For Each l In v
            ' Drops empty and whitespace-only pieces, which includes the empty piece after the
            ' trailing separator that maskingstring writes.
            If Trim(l) <> "" Then masking.Add(l)
        Next

    End Sub

End Class

''' <summary>
''' Plain holder of public fields with no behaviour: an integer drawing ID, check-box states kept as
''' strings, three Double values, combo selections, an integer option index and a Boolean.
''' </summary>
Public Class clsfrmxsectplotFormat24Data
    Public txtIDrawingID As Integer
    Public chkNoBands As String
    Public chkOmitBorders As String
    Public chkSampleLine As String
    Public chkEnableOverlaps As String
    Public txtdMinLeft As Double
    Public txtdmaxright As Double
    Public txtdoverlap As Double
    Public cboPlotMethod As String
    Public chkReverseChainageOrder As String
    Public cboLegacyFormat As String
    Public optOffsetSelection As Integer
    Public dummyEntry As Boolean

End Class

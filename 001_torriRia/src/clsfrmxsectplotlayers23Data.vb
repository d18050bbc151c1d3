''' <summary>
''' Stores settings as public fields, some with starting values, and has no methods, so callers must
''' check any values they set.
''' </summary>
Public Class clsfrmxsectplotlayers23Data

    Public txtDRowHeight As Double = 0.0#
    Public txtSHeadingLine1 As String = "Heading"
    Public txtSHeadingLine2 As String = ""
    Public cboHeadingLayer As String = "0"
    Public cboHeadingStyle As String = "Standard"
    Public txtDHeadingHeight As Double = 2.0#
    Public txtIDrawingID As Integer
    ''' <summary>
    ''' Check states are strings; only chkMergeWithPrevious starts at "0", and the rest start as
    ''' Nothing.
    ''' </summary>
    Public chkMergeWithDesign As String
    Public chkSeparateBand As String
    Public chkAnnotateDesign As String
    Public chkMergeWithPrevious As String = "0"
    Public cboSUrfaceLabelStyle As String
    Public cboBandLabelStyle As String
    Public opttagselection As Integer
    Public txtdleftoffset As Double
    Public txtdrightoffset As Double
    Public cboCodeBand As String
    Public optBandSelection As Integer
    ''' <summary>
    ''' Starts as an empty list for each instance.
    ''' </summary>
    Public layerlist As New List(Of String)

End Class

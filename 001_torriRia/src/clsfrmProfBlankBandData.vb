Public Class clsfrmProfBlankBandData
    ' Class with no methods to hold all the data for the frmProfTextBand form
    Public cboHeadingLayer As String
    Public cboHeadingStyle As String
    ''' <summary>
    ''' Checkbox states are kept as String rather than Boolean; the same holds for chkDrawNothing
    ''' and chkHeadingOnly.
    ''' </summary>
    Public chkDrawLinesThroughBand As String
    Public txtDHeadingHeight As Double
    Public txtDRowHeight As Double
    Public txtIDrawingID As Integer
    Public txtSHeadingLine1 As String
    Public txtSHeadingLine2 As String
    Public cboAddToGroup As String
    Public txtdcrankdistance As Double
    ' Centreline heading additions
    Public txtdTextDistFromCrank As Double
    ' other angle & harea options
    Public chkDrawNothing As String
    Public chkHeadingOnly As String

End Class

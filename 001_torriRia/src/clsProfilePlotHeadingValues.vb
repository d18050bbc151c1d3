''' <summary>
''' Holds the settings and working values for drawing a profile plot heading: its text lines, sizes,
''' clearances, offsets, layers and styles, band and frame positions, and a collection of plot
''' objects. It has no methods, so code that uses it fills and reads the public fields directly.
''' </summary>
Public Class clsProfilePlotHeadingValues
    Public headingWidth As Double
    Public headingCLearance As Double
    Public cboHeadingLayer As String
    Public cboHeadingStyle As String

    Public bottomLineY As Double
    Public topLineY As Double

    Public plotobjects As clsMyObjectCollection
    Public _MaxXValue As Double
    Public _lastPlotted As Boolean

    Public txtSHeadingLine1 As String
    Public txtSHeadingLine2 As String
    Public _bandHeight As Double
    Public txtDHeadingHeight As Double
    Public leftHandPt As Double
    Public cboLineWorkLayer As String
    Public leftxoffset As Double
    Public rightXOffset As Double
    Public cboSampleLayer As String
    Public chkdrawnothing As String
    Public chkdrawheading As String
    Public topSection As Boolean
    Public bandFrameLines As clsgenericBandLines
    Public frameGap As Double


End Class

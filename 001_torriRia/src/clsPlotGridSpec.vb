' Stores the label and tick settings for a plot grid (rotation, offsets, decimals, tick size,
' interval, layers, style and text size) and converts them to and from a delimited string.
' breakString splits on "|" and assigns the fields by position, in the same order makeString
' writes them.
Option Compare Text

Public Class clsPlotGridSpec
    Public cboTextRotate As String
    Public txtdtextyoffset As Double
    Public txtdtextxoffset As Double
    Public cboDecimals As String
    Public txtdTick As Double
    Public cboTickLayer As String
    Public txtdInterval As Double
    Public cboGridLineLayer As String
    Public cboTextLayer As String
    Public cboTextStyle As String
    Public txtdTextSize As Double

    Public Function makeString() As String
        Dim sb As New System.Text.StringBuilder(150)
        addToSB(cboTextRotate, sb)
        addToSB(txtdtextyoffset, sb)
        addToSB(txtdtextxoffset, sb)
        addToSB(cboDecimals, sb)
        addToSB(txtdTick, sb)
        addToSB(cboTickLayer, sb)
        addToSB(txtdInterval, sb)
        addToSB(cboGridLineLayer, sb)
        addToSB(cboTextLayer, sb)
        addToSB(cboTextStyle, sb)
        addToSB(txtdTextSize, sb)
        Return sb.ToString
    End Function

    Public Sub breakString(param As String)
        Dim items() As String = Split(param, "|")
        ' With On Error Resume Next, a missing field skips only its own assignment, so a short
        ' string leaves the later fields holding their previous values.
        On Error Resume Next
        cboTextRotate = items(0)
        txtdtextyoffset = Val(items(1))
        txtdtextxoffset = Val(items(2))
        cboDecimals = items(3)
        txtdTick = Val(items(4))
        cboTickLayer = items(5)
        txtdInterval = Val(items(6))
        cboGridLineLayer = items(7)
        cboTextLayer = items(8)
        cboTextStyle = items(9)
        txtdTextSize = Val(items(10))
    End Sub

End Class

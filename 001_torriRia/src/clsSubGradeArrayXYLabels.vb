''' <summary>
''' Holds coordinate arrays, labels and a layer number; addLine reallocates x and y to indices 0 to
''' 2 and fills 1 and 2, leaving 0 at zero.
''' </summary>
Public Class clsSubGradeArrayXYLabels
    Public x(0) As Double
    Public y(0) As Double
    Public z(0) As Double
    Public label1 As String = ""
    Public label2 As String = ""
    Public layerNo As Integer = 0
    Public labels(0) As String
    Public inuse(0) As Integer
    Public drawLayer As String
    Public Sub addLine(x1 As Double, y1 As Double, x2 As Double, y2 As Double)
        ReDim x(2)
        ReDim y(2)
        x(1) = x1
        y(1) = y1
        x(2) = x2
        y(2) = y2

    End Sub


End Class

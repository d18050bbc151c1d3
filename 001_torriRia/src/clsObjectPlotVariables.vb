''' <summary>
''' Carries the inputs for plotting one label: its draw key, scale, end points, rotation, slope
''' flag, style, chainage, offset, level, code and named text variables.
''' </summary>
Public Class clsObjectPlotVariables
    Public scale As Double
    Public dictDraw As clsDictionaryDraw

    Public x1 As Double
    Public y1 As Double
    Public x2 As Double
    Public y2 As Double
    Public isSlope As Boolean
    Public rotate As Double
    Public labelStyle As clsPlotDrawAllItems
    Public offset As Double
    Public chainage As Double
    Public level As Double

    Public code As String
    Public plotVar As New Dictionary(Of String, textDataToDraw)

End Class

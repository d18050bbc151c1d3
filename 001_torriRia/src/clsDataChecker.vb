''' <summary>
''' Records one control's current and last value with its road, drawing and combo.
''' </summary>
Public Class clsDataChecker
    Public roadName As String
    Public drawingName As String
    Public controlName As String
    Public currentValue As String
    Public lastValue As String
    Public combo As comboSpecial

End Class

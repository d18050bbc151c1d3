' Parses one comma-separated record into public fields, ignoring fields 0 and 1. A "U" offset, in
' any case, becomes the -1E+30 marker, and Val turns other text into numbers, giving 0 for
' non-numeric text.
Option Compare Text

Public Class clsOldSuperOneLine
    Public label As String
    Public distance As Double
    Public length As Double
    Public offset As Double
    Public leftLegNo As Integer
    Public leftWidth As Double
    Public leftSlope As Double
    Public rightLegNo As Integer
    Public rightWidth As Double
    Public rightSlope As Double

    Public Sub splitString(ByRef param As String)
        ' A short line raises index errors that are skipped, so any missing fields keep the values
        ' from the previous call on this instance.
        On Error Resume Next

        Dim ds() As String = Split(param, ",", , CompareMethod.Text)
        label = ds(2)
        distance = Val(ds(3)) : length = distance
        If (Trim(ds(4)) = "U") Then
            offset = -1.0E+30
        Else
            offset = Val(ds(4))
        End If

        leftLegNo = Val(ds(5))
        leftWidth = Val(ds(6))
        leftSlope = Val(ds(7))

        rightLegNo = Val(ds(8))
        rightWidth = Val(ds(9))
        rightSlope = Val(ds(10))
    End Sub
End Class

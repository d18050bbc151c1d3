' Holds one bench-leg row and converts it to and from a text record; breakstring reads each value
' from a '|' split at the same position where makeString appends it.
Option Compare Text
Option Explicit On
Public Class clsBenchLegs
    Public width As Double
    Public height As Double
    Public slope As Double
    Public code As String
    Public useHt As Integer
    Public plotflag As String
    Public Function makeString() As String
        Dim line As New System.Text.StringBuilder
        appendItem(line, width)
        appendItem(line, height)
        appendItem(line, slope)
        appendItem(line, code)
        appendItem(line, useHt)
        appendItem(line, plotflag)
        makeString = line.ToString

    End Function
    Public Sub breakstring(data As String)
        ' With errors resumed, a record with fewer than six fields leaves the later fields at
        ' their previous values instead of raising an error.
        On Error Resume Next
        Dim brk() As String

        brk = Split(data, "|")

        width = Val(brk(0))
        height = Val(brk(1))
        slope = Val(brk(2))
        code = Trim(brk(3))
        useHt = Val(brk(4))
        plotflag = Trim(brk(5))
    End Sub
End Class

' Holds a subgrade line as parallel offset and level arrays, copied from the caller's arrays, and
' draws it or widens a bounding box with it. Both loops start at index 1, so index 0 is never
' drawn or measured.
Imports Microsoft.VisualBasic.Compatibility.VB6
Public Class clsSubgrade
    Private offsets() As Double
    Private levels() As Double

    Private Sub Class_Initialize_Renamed()
        ReDim offsets(0)
        ReDim levels(0)
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    Public Sub passInOffsetsAndLevels(ByRef tOffset() As Double, ByRef tLevels() As Double)
        offsets = Support.CopyArray(tOffset)
        levels = Support.CopyArray(tLevels)
    End Sub

    Public Sub drawSubgrade(ByRef pictureB As clsEyeShotWrapper)
        Dim i As Integer

        ' Draws a yellow segment between each pair of neighbouring points; with fewer than two
        ' points from index 1, nothing is drawn.
        For i = 1 To UBound(offsets) - 1
            pictureB.drawLine(offsets(i), levels(i), offsets(i + 1), levels(i + 1), 0, System.Drawing.Color.Yellow, 1)
        Next
    End Sub

    ''' <summary>
    ''' The caller supplies the starting extents and each bound can only widen; e.g. xmin 0 with
    ''' offsets -5 and 3 becomes -5.
    ''' </summary>
    Public Sub GetExtents(ByRef xmin As Double, ByRef ymin As Double, ByRef xmax As Double, ByRef ymax As Double)
        Dim i As Integer

        For i = 1 To UBound(offsets)
            xmin = min(xmin, offsets(i))
            xmax = max(xmax, offsets(i))
        Next i

        For i = 1 To UBound(levels)
            ymin = min(ymin, levels(i))
            ymax = max(ymax, levels(i))
        Next i
    End Sub

    Private Function max(ByRef x1 As Double, ByRef x2 As Double) As Double
        If x1 > x2 Then max = x1 Else max = x2
    End Function
    Private Function min(ByRef x1 As Double, ByRef x2 As Double) As Double
        If x1 < x2 Then min = x1 Else min = x2
    End Function
End Class

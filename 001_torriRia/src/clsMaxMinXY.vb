''' <summary>
''' A two-dimensional bounding box that starts from ±1e17 sentinels and is widened point by point.
''' It can be padded, shifted to a zero origin and tested for containment. It can also be compared
''' with another box to see whether any edge moved by more than a tolerance.
''' </summary>
Public Class clsMaxMinXY

    Public xMin As Double
    Public yMin As Double
    Public xMax As Double
    Public yMax As Double

    Public Sub New()
        xMin = 1.0E+17
        yMin = 1.0E+17
        xMax = -xMin
        yMax = -yMin
    End Sub
    Public Sub checkPt(x As Double, y As Double)
        xMin = Math.Min(xMin, x)
        xMax = Math.Max(xMax, x)
        yMin = Math.Min(yMin, y)
        yMax = Math.Max(yMax, y)
    End Sub
    Public Sub applyOffset(offset As Double)

        xMin -= offset
        xMax += offset
        yMin -= offset
        yMax += offset

    End Sub

    ''' <summary>
    ''' Keeps the size but moves the minimum corner to the origin: x 100..150 becomes 0..50.
    ''' </summary>
    Public Sub movetozero()
        xMax -= xMin
        yMax -= yMin
        xMin = 0.0#
        yMin = 0.0#
    End Sub

    ''' <summary>
    ''' The bounds are inclusive and stretched by tolerance on every side.
    ''' </summary>
    Public Function inRange(x As Double, y As Double, tolerance As Double) As Boolean
        If x < xMin - tolerance Then Return False
        If x > xMax + tolerance Then Return False
        If y < yMin - tolerance Then Return False
        If y > yMax + tolerance Then Return False
        Return True
    End Function

    Public Sub clone(newMaxMin As clsMaxMinXY) 'copies my values into the maxmin calculated for new points

        With newMaxMin
            .xMax = xMax
            .xMin = xMin
            .yMax = yMax
            .yMin = yMin
        End With

    End Sub

    ''' <summary>
    ''' A single edge differing by more than tolerance counts as a change.
    ''' </summary>
    Public Function hasChanged(newMaxMin As clsMaxMinXY, tolerance As Double) As Boolean

        With newMaxMin
            If Math.Abs(.xMin - xMin) > tolerance Then Return True
            If Math.Abs(.xMax - xMax) > tolerance Then Return True
            If Math.Abs(.yMin - yMin) > tolerance Then Return True
            If Math.Abs(.yMax - yMax) > tolerance Then Return True
        End With

        Return False
    End Function
End Class

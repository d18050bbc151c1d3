''' <summary>
''' A three-dimensional bounding box with x/y line tests. It starts empty at ±1e30, as a copy, or at
''' a single point; the maxMin overloads widen it, clear resets it, and adjustOffset pads it.
''' haveToIntersect chains the line tests from cheapest to dearest: a quick rejection when both ends
''' are outside, then an endpoint-inside check, then a test of the segment against each of the four
''' sides.
''' </summary>
Public Class clsMaxMinVals

    Public xMax As Double
    Public ymax As Double
    Public xmin As Double
    Public ymin As Double
    Public zmin As Double
    Public zmax As Double

    ''' <summary>
    ''' Pads x and y only; z is untouched.
    ''' </summary>
    Public Sub adjustOffset(maxRadius As Double)
        xmin -= maxRadius
        ymin -= maxRadius
        xMax += maxRadius
        ymax += maxRadius
    End Sub

    Public Sub New()

        xmin = 1.0E+30
        ymin = 1.0E+30
        zmin = 1.0E+30
        xMax = -xmin
        ymax = -ymin
        zmax = -zmin
    End Sub

    Public Sub New(maxmin As clsMaxMinVals)
        xmin = maxmin.xmin
        ymin = maxmin.ymin
        zmin = maxmin.zmin
        xMax = maxmin.xMax
        ymax = maxmin.ymax
        zmax = maxmin.zmax
    End Sub

    Public Sub New(x1 As Double, y1 As Double, z1 As Double)

        xmin = x1
        ymin = y1
        zmin = z1
        xMax = x1
        ymax = y1
        zmax = z1
    End Sub

    Public Sub clear()

        xmin = 1.0E+30
        ymin = 1.0E+30
        zmin = 1.0E+30
        xMax = -xmin
        ymax = -ymin
        zmax = -zmin
    End Sub

    Public Sub clear(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double)

        xmin = x1
        ymin = y1
        zmin = z1
        xMax = x1
        ymax = y1
        zmax = z1
    End Sub

    ''' <summary>
    ''' Copies only the x and y extremes; z keeps whatever it held.
    ''' </summary>
    Public Sub clear(oldmax As clsMaxMinVals)
        xmin = oldmax.xmin
        ymin = oldmax.ymin
        xMax = oldmax.xMax
        ymax = oldmax.ymax
    End Sub

    Public Sub maxminXX(ByVal x As Double)
        If x > xMax Then xMax = x
        If x < xmin Then xmin = x
    End Sub

    Public Sub maxminYY(ByVal y As Double)
        If y > ymax Then ymax = y
        If y < ymin Then ymin = y
    End Sub

    Public Sub maxMin(ByVal x As Double, ByVal y As Double, ByVal z As Double)

        If x > xMax Then xMax = x
        If y > ymax Then ymax = y
        If z > zmax Then zmax = z
        If x < xmin Then xmin = x
        If y < ymin Then ymin = y
        If z < zmin Then zmin = z
    End Sub

    ''' <summary>
    ''' Merges the other box by feeding in its two corners, x and y only. A box still at its
    ''' sentinels pushes both extremes out to ±1e30.
    ''' </summary>
    Public Sub maxMin(frommaxmin As clsMaxMinVals)
        maxMin(frommaxmin.xmin, frommaxmin.ymin)
        maxMin(frommaxmin.xMax, frommaxmin.ymax)
    End Sub

    Public Sub maxMin(ByVal x As Double, ByVal y As Double)

        If x > xMax Then xMax = x
        If y > ymax Then ymax = y
        If x < xmin Then xmin = x
        If y < ymin Then ymin = y
    End Sub

    ''' <summary>
    ''' Each endpoint is tested on x and y together, and each test is given a 0.001 tolerance;
    ''' either endpoint is enough.
    ''' </summary>
    Public Function oneEndOfLineInsideBB(x1 As Double, y1 As Double, x2 As Double, y2 As Double) As Boolean

        'returns true if one end of a line is within the bounding box
        If inBetweenWithTolerance(x1, xmin, xMax, 0.001) Then
            If inBetweenWithTolerance(y1, ymin, ymax, 0.001) Then
                Return True
            End If
        End If
        If inBetweenWithTolerance(x2, xmin, xMax, 0.001) Then
            If inBetweenWithTolerance(y2, ymin, ymax, 0.001) Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' All four coordinate tests must pass, so both endpoints must be inside.
    ''' </summary>
    Public Function lineInsideBB(x1 As Double, y1 As Double, x2 As Double, y2 As Double) As Boolean

        If inBetweenWithTolerance(x1, xmin, xMax, 0.001) Then
            If inBetweenWithTolerance(x2, xmin, xMax, 0.001) Then
                If inBetweenWithTolerance(y1, ymin, ymax, 0.001) Then
                    If inBetweenWithTolerance(y2, ymin, ymax, 0.001) Then
                        Return True
                    End If
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Tests the segment against the left, top, right and bottom edges in turn and stops at the
    ''' first hit. The intersection written to ix and iy is discarded.
    ''' </summary>
    Public Function cutsSide(x1 As Double, y1 As Double, x2 As Double, y2 As Double) As Boolean

        Dim ix As Double, iy As Double
        If myUtility.LineIntersectPts(x1, y1, x2, y2,
            xmin, ymin, xmin, ymax, ix, iy, False, 0.001) Then Return True
        If myUtility.LineIntersectPts(x1, y1, x2, y2,
            xmin, ymax, xMax, ymax, ix, iy, False, 0.001) Then Return True
        If myUtility.LineIntersectPts(x1, y1, x2, y2,
            xMax, ymax, xMax, ymin, ix, iy, False, 0.001) Then Return True
        If myUtility.LineIntersectPts(x1, y1, x2, y2,
            xMax, ymin, xmin, ymin, ix, iy, False, 0.001) Then Return True

        Return False
    End Function

    ''' <summary>
    ''' A cheap rejection only: it returns False just when both endpoints lie beyond the same side.
    ''' True does not prove a crossing; with a box of 0..10 on both axes, (-5, 5) to (5, 20) returns
    ''' True yet passes above the corner.
    ''' </summary>
    Public Function lineCrossesBoundingBox(x1 As Double, y1 As Double, x2 As Double, y2 As Double) As Boolean

        If x1 > xMax Then If x2 > xMax Then Return False
        If x1 < xmin Then If x2 < xmin Then Return False
        If y1 > ymax Then If y2 > ymax Then Return False
        If y1 < ymin Then If y2 < ymin Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Touching edges count as overlapping, and z is ignored.
    ''' </summary>
    Public Function rangeOverLaps(otherbox As clsMaxMinVals) As Boolean

        If otherbox.xMax < xmin Then Return False
        If otherbox.xmin > xMax Then Return False
        If otherbox.ymax < ymin Then Return False
        If otherbox.ymin > ymax Then Return False

        Return True
    End Function

    ''' <summary>
    ''' A segment that passes right through the box with both ends outside is caught only by the
    ''' cutsSide step.
    ''' </summary>
    Public Function haveToIntersect(x1 As Double, y1 As Double, x2 As Double, y2 As Double) As Boolean

        If Not lineCrossesBoundingBox(x1, y1, x2, y2) Then Return False
        If oneEndOfLineInsideBB(x1, y1, x2, y2) Then Return True
        If cutsSide(x1, y1, x2, y2) Then Return True

        Return False
    End Function

End Class

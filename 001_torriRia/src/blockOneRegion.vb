Option Strict Off
Option Explicit On

''' <summary>
''' x and y are parallel 1-based arrays tracing the outside boundary, and element 0 is unused.
''' </summary>
Public Class blockOneRegion

    '--KEY and TYPE FUNCTIONS and SUBROUTINES
    '--.name - name of region e.g. 'Exists' or 'Grass'
    '--.chainage - chainage of this region
    '--.material - e.g. 300, 675ECP or Pavement, Concrete_4
    '--.x - array of offsets defining the x coordinates of the outside boundarie of the region
    '--.y - array of levels defining the y coordinates of the outside boundaries of the region
    '--.area
    '--.xcentroid
    '--.sortKey 'Material':'RegionName'
    '  .processed  Boolean
    '  .returnArea
    '  .add(offsets, levels)
    '  .insideRegion(w1, w2)
    '  .areaAndCentroid()
    Public name As String 'Region name e.g. Grass
    Public material As String 'Material e.g. Exists or Pavement
    Public chainage As Double
    Private area As Double
    Public xcentroid As Double
    Public sortKey As String 'Material':'RegionName'
    Public processed As Boolean
    '--The following are workspace only
    Private x() As Double 'Outside boundary offsets
    Private y() As Double 'outside boundary levels
    Private areaCalculated As Boolean
    Private centroidCalculated As Boolean

    Private Sub Class_Initialize_Renamed()
        ReDim x(0)
        ReDim y(0)
        areaCalculated = False
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Public Sub add(ByRef offsets() As Double, ByRef levels() As Double)
        Dim i As Integer
        x = Microsoft.VisualBasic.Compatibility.VB6.Support.CopyArray(offsets)
        y = Microsoft.VisualBasic.Compatibility.VB6.Support.CopyArray(levels)
        areaCalculated = False
        centroidCalculated = False
        Dim u As Integer
        u = UBound(x)
        ' With one point or none the region is left open, and the area routines return 0.
        If u <= 1 Then Exit Sub
        ' Only offsets are compared when deciding to close. The first point is repeated at the
        ' end, so the area sums see a closed ring.
        If Math.Abs(x(u) - x(1)) > 0.001 Then
            'This region is not closed - close it up
            ReDim Preserve x(u + 1)
            ReDim Preserve y(u + 1)
            x(u + 1) = x(1)
            y(u + 1) = y(1)
        End If
    End Sub

    Public Function returnArea() As Double
        '--This is expensive and only calculate if necessary.  For performance reasons
        '--non-closed regions will not be tested here.  They have to be closed in 'add'
        If UBound(x) <= 1 Then
            returnArea = 0
            Exit Function
        End If
        If areaCalculated Then
            returnArea = area
            Exit Function
        End If
        Dim i As Integer
        area = 0
        For i = 1 To UBound(x) - 1
            ' This is the trapezoid sum over consecutive points. For example, the square
            ' (0,0),(1,0),(1,1),(0,1),(0,0) sums to -2, which gives an area of 1.
            area = area + (x(i + 1) - x(i)) * (y(i) + y(i + 1))
        Next i
        ' Abs makes the result the same whichever direction the points run.
        area = Math.Abs(area * 0.5)
        areaCalculated = True
        returnArea = area
    End Function

    Public Function areaAndCentroid() As Double
        '--This is expensive and should only calculate if necessary. For performance reasons
        '--non-closed regions will not be tested here. They have to be closed in 'add'.
        Dim xBarOnItsSide, yBarBelowItsRoof As Double, tArea As Double
        Dim Triangle As Double
        Dim i As Integer, j As Integer
        If UBound(x) <= 1 Then
            xcentroid = 0
            areaAndCentroid = 0
            Exit Function
        End If
        If centroidCalculated Then
            areaAndCentroid = area
            Exit Function
        End If
        xBarOnItsSide = 0
        yBarBelowItsRoof = 0
        area = 0
        For i = 2 To UBound(x)
            j = i - 1
            ' Triangle is twice the signed area of the fan triangle from point 1. The centroid
            ' sums are divided by 3 times the total.
            Triangle = (x(j + 1) - x(1)) * (y(j) - y(1)) - (x(j) - x(1)) * (y(j + 1) - y(1))
            xBarOnItsSide = xBarOnItsSide + (x(j) - x(1) + (x(j + 1) - x(1))) * Triangle
            yBarBelowItsRoof = yBarBelowItsRoof + (y(j) - y(1) + (y(j + 1) - y(1))) * Triangle
            area = area + Triangle
        Next i
        ' With zero area the sums stay 0, so xcentroid becomes 0 rather than x(1).
        If area <> 0 Then
            xBarOnItsSide = xBarOnItsSide / (3 * area) + x(1)
            yBarBelowItsRoof = yBarBelowItsRoof / (3 * area) + y(1)
        End If
        ' This overwrites the cached area but leaves areaCalculated unchanged.
        area = Math.Abs(area) * 0.5
        xcentroid = xBarOnItsSide
        centroidCalculated = True
        areaAndCentroid = area
    End Function

    Public Sub returnOffsets(ByRef left As Double, ByRef right As Double)
        Dim i As Integer, al As Double, ar As Double
        ' With no points the extents come back as -99999 and 99999.
        If UBound(x) < 1 Then
            al = -99999
            ar = 99999
            left = al
            right = ar
            Exit Sub
        End If
        al = x(1)
        ar = x(1)
        For i = 2 To UBound(x)
            al = Math.Min(al, x(i))
            ar = Math.Max(ar, x(i))
        Next i
        left = al
        right = ar
    End Sub

    Public Sub setCumulativeArea(ByVal newArea As Double)
        ' returnArea then returns this value instead of computing one, until add is called again.
        area = newArea
        areaCalculated = True
    End Sub

    Public Function insideRegion(ByRef volRegionLeftLimit As Double, ByRef volRegionRightLimit As Double) As Boolean
        insideRegion = False
        '--Test to see if > 2 offset entries exists
        If UBound(x) < 2 Then Exit Function
        Dim midx As Double
        Dim i As Integer
        midx = 0
        For i = 1 To UBound(x)
            midx = midx + x(i)
        Next i
        ' This is the mean of all offsets. A closed region repeats x(1) at the end, so its first
        ' point counts twice.
        midx = midx / UBound(x)
        Dim tolerance As Double
        tolerance = -0.0001
        If inBetweenWithTolerance(midx, volRegionLeftLimit, volRegionRightLimit, tolerance) Then
            insideRegion = True
        End If
    End Function

End Class

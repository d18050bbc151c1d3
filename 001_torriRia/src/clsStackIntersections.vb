' Collects 3-D points in an array whose slot 0 is an unused placeholder, and finds the point
' nearest in plan to a given x, y. addPoint grows the array by one slot per call, so count, which
' returns UBound, equals the number of points added.
Option Explicit On
Public Class clsStackIntersections
    Private Structure stackPoint
        Dim x, y, z As Double
    End Structure
    Dim Stack() As stackPoint
    Private Sub Class_Initialize_Renamed()

        ReDim Stack(0)
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    Public Sub addPoint(ByRef x1 As Double, ByRef y1 As Double, ByRef z1 As Double)

        Dim n As Integer
        n = UBound(Stack) + 1
        ReDim Preserve Stack(n)
        Stack(n).x = x1
        Stack(n).y = y1
        Stack(n).z = z1
    End Sub
    ''' <summary>
    ''' Strict less-than keeps the first of equally near points. With no points it returns False and
    ''' leaves the outputs unchanged. offDist is the plan distance, ignoring z.
    ''' </summary>
    Public Function returnClosest(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef z2 As Double, ByRef offDist As Double) As Boolean

        Dim i As Integer
        Dim d As Double
        Dim dm As Double
        dm = 1.0E+30
        returnClosest = False
        For i = 1 To UBound(Stack)

            d = myUtility.distance(x1, y1, Stack(i).x, Stack(i).y)
            If d < dm Then
                dm = d
                x2 = Stack(i).x
                y2 = Stack(i).y
                z2 = Stack(i).z
                offDist = dm
                returnClosest = True
            End If
        Next i
    End Function
    Public Function count() As Integer

        count = UBound(Stack)
    End Function
End Class

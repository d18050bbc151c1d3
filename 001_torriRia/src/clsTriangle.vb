''' <summary>
''' Keeps its own copies of three points, made by deepCopy at construction, so later changes to the
''' passed points do not reach it. It gives the mean height and a signed plan area from a
''' cross-product sum over x and y. For (0,0), (1,0), (0,1) only the k = 3 term is non-zero, giving
''' -1 * 0.5 = -0.5, so counterclockwise order is negative. drawTriangle adds a solid whose fourth
''' corner repeats the third.
''' </summary>
Public Class clsTriangle
    Public p1, p2, P3 As New clsXyzPoint
    Public triType As Integer
    Public Sub New(ByVal pt1 As clsXyzPoint, ByVal pt2 As clsXyzPoint, ByVal pt3 As clsXyzPoint)
        pt1.deepCopy(Me.p1)
        pt2.deepCopy(Me.p2)
        pt3.deepCopy(Me.P3)
    End Sub
    Public Function averageHt() As Double
        Return (p1.z + p2.z + P3.z) / 3
    End Function
    Public Function area() As Double
        Dim myArea As Double
        myArea = 0

        Dim k As Integer
        Dim CC As Integer
        Dim mypert(3) As clsXyzPoint
        Dim tarea As Double
        mypert(1) = Me.p1
        mypert(2) = Me.p2
        mypert(3) = Me.P3

        For k = 2 To UBound(mypert)

            CC = k - 1

            tarea = (mypert(CC + 1).x - mypert(1).x) * (mypert(CC).y - mypert(1).y) - (mypert(CC).x - mypert(1).x) * (mypert(CC + 1).y - mypert(1).y)
            myArea = myArea + tarea
        Next k
        myArea = myArea * 0.5
        area = myArea
    End Function
    Public Sub drawTriangle(myobj As clsMyObjectCollection, Layer As String)
        Dim mysolid As New clsAutocadSolid
        mysolid.p1 = Me.p1
        mysolid.p2 = Me.p2
        mysolid.p3 = Me.P3
        mysolid.p4 = Me.P3
        mysolid.solidLayer = Layer
        myobj.solids.Add(mysolid)
    End Sub
End Class

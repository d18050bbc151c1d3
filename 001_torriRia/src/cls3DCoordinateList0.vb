' Stores a labelled run of 3D points. returnAsVC turns it into chainage and level rows, and
' checkDirection reverses the run when its end lies nearer a picked point.
Imports RoadsDrainsCommunicator

Public Class cls3DCoordinateList0
    Public label As String
    Public coords As List(Of clsXyzPoint)
    Public Sub New()
        coords = New List(Of clsXyzPoint)
    End Sub
    Public Sub returnAsVC(ByRef vcList() As Module1.makeVCIPType)
        ' ReDim to Count gives Count+1 slots, so row 0 is left unset and rows 1 to Count follow
        ' the points.
        ReDim vcList(Me.coords.Count)
        Dim cumLength As Double = 0
        Dim aC As Integer = 0
        For i As Integer = 0 To Me.coords.Count - 1

            aC += 1
            If i = 0 Then
                vcList(aC).chainage = 0
                vcList(aC).length = 0.001
                vcList(aC).level = Me.coords(i).z
            Else
                ' Chainage starts at 0 on the first point and accumulates myutility.distance
                ' between consecutive x,y pairs. Each row also copies the point's z and a fixed
                ' length of 0.001.
                cumLength += myutility.distance(Me.coords(i).x, Me.coords(i).y, Me.coords(i - 1).x, Me.coords(i - 1).y)

                vcList(aC).chainage = cumLength
                vcList(aC).length = 0.001
                vcList(aC).level = Me.coords(i).z
            End If

        Next

    End Sub
    Public Sub checkDirection(ByVal pickPt As Teigha.Geometry.Point3d)
        Dim d1 As Double = myutility.distance(pickPt.X, pickPt.Y, Me.coords(0).x, Me.coords(0).y)
        Dim d2 As Double = myutility.distance(pickPt.X, pickPt.Y, Me.coords(Me.coords.Count - 1).x, Me.coords(Me.coords.Count - 1).y)

        ' A tie keeps the order. Otherwise Reverse flips coords in place, so returnAsVC afterwards
        ' starts its chainage at the end nearer the pick.
        If d2 < d1 Then
            Me.coords.Reverse()

        End If


    End Sub
End Class

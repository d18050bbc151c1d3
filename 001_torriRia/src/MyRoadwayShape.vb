''' <summary>
''' Stores one shape as a 1-based array of roadway links, with slot 0 left empty.
''' </summary>
Public Class MyRoadwayShape
  Private shape() As MyRoadwayLink
  Private Sub Class_Initialize_Renamed()

    ReDim shape(0 To 0)
  End Sub
  Public Sub New()
    MyBase.New()
    Class_Initialize_Renamed()
  End Sub
  Public Sub add(ByRef links() As MyRoadwayLink)
    ReDim shape(0 To UBound(links))
    Dim i As Integer
    ' The copy starts at index 1, so links(0) is dropped, and an array with upper bound 0 gives a
    ' shape with no links.
    For i = 1 To UBound(links)
      shape(i) = links(i)
    Next i
  End Sub
  Public Sub listShape()
    Dim i As Integer
    Dim p1 As MyRoadwayPoint
    Dim P2 As MyRoadwayPoint
    For i = 1 To UBound(shape)
      p1 = shape(i).p1
      P2 = shape(i).p2
    Next i
  End Sub
End Class

''' <summary>
''' Collects shapes in a 1-based array that grows by one with each add call; add wraps the given
''' links in a new shape and returns it.
''' </summary>
Public Class MyRoadwayShapes

  Private shapes() As MyRoadwayShape

  Public Function add(ByRef links() As MyRoadwayLink, Optional ByRef material As String = "") _
  As MyRoadwayShape
    Dim newShape As New MyRoadwayShape
    newShape.add(links)
    ' The array starts with only slot 0, so UBound is 0 and the first shape lands at index 1.
    Dim c As Integer = UBound(shapes) + 1
    ReDim Preserve shapes(c)
    shapes(c) = newShape
    Return newShape
  End Function

  Private Sub Class_Initialize_Renamed()
    ReDim shapes(0 To 0)
  End Sub
  Public Sub New()
    MyBase.New()
    Class_Initialize_Renamed()
  End Sub
  Public Sub listShapes()
    Dim i As Integer
    For i = 1 To UBound(shapes)
      shapes(i).listShape()
    Next i
  End Sub
End Class

' Pairs an Eyeshot entity with one of its vertex indexes and a distance, so that candidates can be
' sorted nearest first. updateLine moves the chosen vertex and marks the entity for regeneration.
Imports devDept.Eyeshot.Entities

Public Class clsNearestEntities : Implements IComparable
    Public entity As Entity
    ''' <summary>
    ''' The default of -100 means no vertex is chosen; updateLine does nothing while the index is
    ''' negative.
    ''' </summary>
    Public vertexFlag As Integer = -100
    Public distance As Double
    Public Sub updateLine(x As Double, y As Double)
        If vertexFlag < 0 Then Exit Sub
        CType(entity.Vertices(vertexFlag), devDept.Geometry.Point2D).X = x
        CType(entity.Vertices(vertexFlag), devDept.Geometry.Point2D).Y = y
        ' Without this flag, the moved vertex would not be regenerated and compiled for display.
        entity.RegenMode = devDept.Eyeshot.Entities.regenType.RegenAndCompile
    End Sub

    Public Function CompareTo(ByVal obj As Object) As Integer _
        Implements System.IComparable.CompareTo
        ' Sorting compares distance only, so equal distances compare as 0.
        Dim theOtherObject As clsNearestEntities = CType(obj, clsNearestEntities)
        If Me.distance < theOtherObject.distance Then
            Return -1
        ElseIf Me.distance = theOtherObject.distance Then
            Return 0
        Else

            Return 1

        End If
    End Function

End Class

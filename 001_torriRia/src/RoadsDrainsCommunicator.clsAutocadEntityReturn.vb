Imports Teigha.Geometry
Imports Teigha.DatabaseServices

Namespace Global.RoadsDrainsCommunicator
    ''' <summary>
    ''' What was read back from one drawn text, block or lightweight polyline: its insert point,
    ''' angle, text or block name, and for a polyline its vertices. The adjust routines move vertices
    ''' of this copy only; the drawn entity is left as it is. A relative flag adds the value to the
    ''' present coordinate instead of replacing it.
    ''' </summary>
    Public Class clsAutocadEntityReturn
        Public x As Double
        Public y As Double
        Public Angle As Double
        Public text As String
        Public blockName As String
        Public layerName As String
        Public horizontalMode As TextHorizontalMode
        Public verticalMode As TextVerticalMode
        Public coords As New List(Of Point2d)
        ''' <summary>"T", "B" or "P": the kind of entity that was found.</summary>
        Public objectMoved As String

        ''' <summary>
        ''' The first vertex x of a polyline, or the insert x of a text or block.
        ''' </summary>
        Public Function firstx() As Double
            If coords.Count = 0 Then Return x
            Return coords(0).X
        End Function
        ''' <summary>
        ''' The last vertex x of a polyline, or the insert x of a text or block.
        ''' </summary>
        Public Function lastx() As Double
            If coords.Count = 0 Then Return x
            Return coords(coords.Count - 1).X
        End Function
        ''' <summary>
        ''' The top of the entity, or its bottom when the details are flipped below the line. For
        ''' example vertices at y 100, 104 and 98 give 104, or 98 flipped. A text or block gives y.
        ''' </summary>
        Public Function highestY(flipped As Boolean) As Double
            If coords.Count = 0 Then Return y
            Dim v As Double = coords(0).Y
            For Each pt In coords
                If flipped Then v = Math.Min(v, pt.Y) Else v = Math.Max(v, pt.Y)
            Next
            Return v
        End Function
        ''' <summary>
        ''' Moves the x of the first vertex to x1 and of the last vertex to x2, keeping their y, as
        ''' for a horizontal line between two curve points. A value below -1.0E+29 is the unset
        ''' marker and leaves that end where it is.
        ''' </summary>
        Public Sub adjustEndXHorizontal(x1 As Double, x1Relative As Boolean, x2 As Double, x2Relative As Boolean)
            If coords.Count = 0 Then Exit Sub
            Dim last As Integer = coords.Count - 1
            If x1 > -1.0E+29 Then coords(0) = New Point2d(newValue(coords(0).X, x1, x1Relative), coords(0).Y)
            If x2 > -1.0E+29 Then coords(last) = New Point2d(newValue(coords(last).X, x2, x2Relative), coords(last).Y)
        End Sub
        ''' <summary>
        ''' Moves the last vertex to the new y. mode 2 is a leader to details above the line and
        ''' mode 3 one to details flipped below it; both move the end of the leader.
        ''' </summary>
        Public Sub adjustLastY(newY As Double, relative As Boolean, mode As Integer)
            If coords.Count = 0 Then Exit Sub
            Dim last As Integer = coords.Count - 1
            coords(last) = New Point2d(coords(last).X, newValue(coords(last).Y, newY, relative))
        End Sub
        ''' <summary>
        ''' The last two vertices take the new x, so the final segment stays vertical. For example
        ''' (0,0),(4,3),(4,5) with 7 gives (0,0),(7,3),(7,5). A single vertex just takes the x.
        ''' </summary>
        Public Sub adjustLast2X(newX As Double, relative As Boolean)
            Dim first As Integer = Math.Max(0, coords.Count - 2)
            For i As Integer = first To coords.Count - 1
                coords(i) = New Point2d(newValue(coords(i).X, newX, relative), coords(i).Y)
            Next
        End Sub
        Private Shared Function newValue(present As Double, value As Double, relative As Boolean) As Double
            If relative Then Return present + value
            Return value
        End Function
    End Class
End Namespace

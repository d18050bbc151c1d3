''' <summary>
''' Models table cells as rectangles in drawing coordinates. Each clsTableCells0 is built from a
''' top-left corner, a width and a height, with y decreasing downward, and stores its midpoint at
''' construction. Its corners can be copied onto a clsAutocadSolid to draw a fill. clsTableCells1
''' groups cells under one heading type.
''' </summary>
Public Class clsTableCells0
    'replicates one cell in a table
    'either text or line or fill colour
    Public x1 As Double
    Public y1 As Double
    Public x2 As Double
    Public y2 As Double
    Public middlex As Double
    Public middley As Double
    Public text As String
    Public textStyle As String
    Public alignment As String
    Public angle As Double
    Public isFill As Boolean
    Public colour As myColourRec
    ''' <summary>
    ''' Corners go in the order top-left, bottom-left, bottom-right, top-right, all at z = 0.
    ''' </summary>
    Public Sub addcornersToSolid(ByVal asolid As clsAutocadSolid)
        asolid.p1 = New clsXyzPoint(x1, y1, 0)
        asolid.p2 = New clsXyzPoint(x1, y2, 0)
        asolid.p3 = New clsXyzPoint(x2, y2, 0)
        asolid.p4 = New clsXyzPoint(x2, y1, 0)

    End Sub
    Public Sub New(ByVal tx1 As Double, ByVal ty1 As Double, ByVal width As Double, ByVal height As Double)
        x1 = tx1
        y1 = ty1
        x2 = x1 + width
        ' Height is subtracted because rows run downward. tx1 = 10, ty1 = 50, width 20 and height
        ' 5 give x2 = 30, y2 = 45 and middle (20, 47.5).
        y2 = y1 - height
        ' The midpoint is computed only here, so changing x1..y2 afterwards leaves middlex and
        ' middley stale.
        middlex = (x1 + x2) * 0.5
        middley = (y1 + y2) * 0.5

    End Sub
    Public Sub topleft(ByRef tx1 As Double, ByRef ty1 As Double)
        tx1 = x1
        ty1 = y1
    End Sub
    Public Sub topright(ByRef tx1 As Double, ByRef ty1 As Double)
        tx1 = x2
        ty1 = y1
    End Sub
    Public Sub bottomleft(ByRef tx1 As Double, ByRef ty1 As Double)
        tx1 = x1
        ty1 = y2
    End Sub
    Public Sub bottomright(ByRef tx1 As Double, ByRef ty1 As Double)
        tx1 = x2
        ty1 = y2
    End Sub
    Public Function rowHeight() As Double
        ' Abs keeps the result positive even when the corners are swapped or a negative height was
        ' passed.
        Return Math.Abs(y1 - y2)

    End Function
    Public Function rowwidth() As Double
        Return Math.Abs(x1 - x2)
    End Function

End Class
Public Class clsTableCells1
    Public cells As List(Of clsTableCells0)
    Public headingType As String
    Public Sub New()
        cells = New List(Of clsTableCells0)
    End Sub
End Class

Imports brivaRix

Module Program

    ''' <summary>
    ''' Windows Forms expects a single-threaded apartment on the thread that runs frmOne.
    ''' </summary>
    <STAThread>
    Sub Main()
        Dim horizontal As New clsLine(New clsPointXY(-3, 0), New clsPointXY(3, 0))
        Dim vertical As New clsLine(New clsPointXY(0, -3), New clsPointXY(0, 3))
        Dim circle As New clsCircle(New clsPointXY(0, 0), 2)
        'angles run clockwise from +X (Y = centre - R sin): this arc is the lower quarter through (0,-1)
        Dim arc As New clsArc(New clsPointXY(0, 0), 1, Math.PI / 4, 3 * Math.PI / 4)
        Dim diagonal As New clsLine(New clsPointXY(-3, -2), New clsPointXY(2, 3))
        Dim found() As clsIntersection = Nothing
        Dim n As Long
        Dim dataError As Boolean

        ' Slot 0 of each object array is left Nothing and the items count from 1. n receives the
        ' number of crossings, and Report reads found from index 1 to n.
        ardsubs101({Nothing, horizontal, vertical, circle, arc}, found, False, False, n, dataError)
        Report("ardsubs101 (lines 1 and 2, circle 3, arc 4)", found, n, False)

        ' Only red–blue pairs are reported, so the origin, where the two red lines cross, is left
        ' out. The circle gives (±2,0) and (0,±2), and the diagonal y = x + 1 gives (-1,0) and
        ' (0,1).
        FindRedBlueIntersections({Nothing, horizontal, vertical}, {Nothing, circle, diagonal}, found, False, False, n, dataError)
        Report("FindRedBlueIntersections (red lines 1 and 2; blue circle 1 and line 2)", found, n, True)

        Console.WriteLine("Opening frmOne; close it to end.")
        Application.Run(New frmOne())
    End Sub

    ''' <summary>
    ''' Both found and each crossing's Items are indexed from 1. A colour is printed only for
    ''' red–blue results.
    ''' </summary>
    Private Sub Report(title As String, found() As clsIntersection, n As Long, redBlue As Boolean)
        Console.WriteLine(title & ": " & n & " crossings")
        For i As Integer = 1 To CInt(n)
            Dim items As New List(Of String)
            For k As Integer = 1 To UBound(found(i).Items)
                Dim item = found(i).Items(k)
                items.Add(If(redBlue, item.Color.ToString() & " ", "") & item.ObjectType.ToString() & " " & item.ItemNum & If(found(i).XSectTangential(k), " (tangent)", ""))
            Next
            Console.WriteLine(String.Format("  ({0:0.###}, {1:0.###})  {2}", found(i).X, found(i).Y, String.Join(", ", items)))
        Next
    End Sub

End Module

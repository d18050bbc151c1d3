Option Compare Text
Imports BricscadDb

''' <summary>
''' Marks every crossing of the selected lines and polylines with a drawing point.
''' </summary>
Module Mod_line_intersections

    Public Sub findallintersections()
        Dim ftype(0) As Short
        Dim fdata(0) As Object
        ' Group code 0 filters by object type, and the comma list lets lines and both kinds of
        ' polyline through.
        ftype(0) = 0
        fdata(0) = "LINE,LWPOLYLINE,POLYLINE"
        ' Add fails on a name already in use, so any earlier set of this name is deleted first.
        ' The Catch covers the case where none exists.
        Try
            App.ActiveDocument.SelectionSets.Item("SSETINT").Delete()
        Catch
        End Try
        Dim selset As BricscadApp.AcadSelectionSet = App.ActiveDocument.SelectionSets.Add("SSETINT")
        App.ActiveDocument.Utility.Prompt(vbCrLf & "Select Lines : ")
        selset.SelectOnScreen(ftype, fdata)

        ' The selection is copied into a list so that pairs can be reached by index.
        Dim lines As New List(Of Object)
        For Each entity As Object In selset
            lines.Add(entity)
        Next
        Dim found As New List(Of Double())
        ' Each pair is tested once; a crossing shared by several pairs is marked once.
        For i As Integer = 0 To lines.Count - 2
            For j As Integer = i + 1 To lines.Count - 1
                ' With acExtendNone only real crossings count, not crossings of the lines'
                ' extensions. The result is a flat array of x, y, z triples, or not an array when
                ' there are none.
                Dim crossings As Object = lines(i).IntersectWith(lines(j), AcExtendOption.acExtendNone)
                If IsArray(crossings) Then
                    ' k steps over the start of each triple. With two crossings UBound is 5, so k
                    ' takes the values 0 and 3.
                    For k As Integer = 0 To UBound(crossings) - 2 Step 3
                        Dim crossing() As Double = {crossings(k), crossings(k + 1), crossings(k + 2)}
                        ' Two crossings count as the same point when |dx| + |dy| is under 0.001,
                        ' with Z ignored. For example, (10, 5) and (10.0004, 5.0004) sum to
                        ' 0.0008, so only the first is marked.
                        If Not found.Exists(Function(p) Math.Abs(p(0) - crossing(0)) + Math.Abs(p(1) - crossing(1)) < 0.001) Then
                            found.Add(crossing)
                            App.ActiveDocument.ModelSpace.AddPoint(crossing)
                        End If
                    Next
                End If
            Next
        Next
        ' The count is of distinct marked points, not of line pairs.
        App.ActiveDocument.Utility.Prompt(vbCrLf & found.Count & " intersections found" & vbCrLf)
    End Sub

End Module

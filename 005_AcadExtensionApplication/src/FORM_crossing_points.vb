' Highlights pairs of crossing polylines in the active drawing. On load the form saves the
' lineweight display setting, forces it on and switches on every layer whose name starts with
' "topo3d", recording each layer's previous state. Clicking a grid row recentres the view on that
' row's coordinates and thickens the matching pair in the shared xingpolylines array, whose
' indices are taken to match the grid rows. Button1 undoes the load changes and hides the form.
' Option Compare Text makes the "topo3d" prefix test case-insensitive.
Option Compare Text

Public Class FORM_crossing_points
    Dim icount As Integer = -1
    Dim lwvariable As Integer
    ''' <summary>
    ''' Maps each topo3d layer name to whether it was on before loading, so Button1 can restore that
    ''' exact state.
    ''' </summary>
    Dim layers_of_3d As New Dictionary(Of String, Boolean)

    Private Sub FORM_POINTS_LIST_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Kept so Button1 can restore the user's lineweight display setting.
        lwvariable = App.ActiveDocument.GetVariable("lwdisplay")
        ' Lineweights only show with this on, so the acLnWt050 highlight would otherwise be
        ' invisible.
        App.ActiveDocument.SetVariable("lwdisplay", 1)
        layers_of_3d.Clear()
        Dim layer As BricscadDb.AcadLayer
        For Each layer In App.ActiveDocument.Layers
            If Strings.Left(layer.Name, 6) = "topo3d" Then
                layers_of_3d.Add(layer.Name, layer.LayerOn)
                layer.LayerOn = True  'so layer is turned on
            End If
        Next
        If layers_of_3d.Count = 0 Then
            MsgBox("There are no 3d layers")
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim ivar As Integer
        ' Sets every pair back to the thin weight before the display setting is restored.
        For ivar = 0 To UBound(xingpolylines)
            xingpolylines(ivar).polyline1.Lineweight = BricscadDb.ACAD_LWEIGHT.acLnWt000
            xingpolylines(ivar).polyline2.Lineweight = BricscadDb.ACAD_LWEIGHT.acLnWt000
        Next
        App.ActiveDocument.SetVariable("lwdisplay", lwvariable)
        For Each kvp As KeyValuePair(Of String, Boolean) In layers_of_3d
            App.ActiveDocument.Layers.Item(kvp.Key).LayerOn = kvp.Value
        Next
        Me.Hide()
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Dim dataarray(2) As Double
        Dim ivar As Integer = 0
        Try
            Debug.Print(e.RowIndex, DataGridView1.CurrentCellAddress.Y)


            Dim viewsize As Double = App.ActiveDocument.GetVariable("VIEWSIZE")

            Debug.Print(e.RowIndex, DataGridView1.CurrentCellAddress.Y)

            ' Columns 0 and 1 hold X and Y, and dataarray(2) stays 0, so the zoom centre has Z =
            ' 0.
            dataarray(0) = CDbl(DataGridView1.Item(0, e.RowIndex).Value)
            dataarray(1) = CDbl(DataGridView1.Item(1, e.RowIndex).Value)

            ' Passing the current VIEWSIZE recentres the view without changing the zoom level.
            App.ActiveDocument.Application.ZoomCenter(dataarray, viewsize)
            ' Thins every pair first, so only the clicked row's pair stays thick.
            For ivar = 0 To UBound(xingpolylines)
                xingpolylines(ivar).polyline1.Lineweight = BricscadDb.ACAD_LWEIGHT.acLnWt000
                xingpolylines(ivar).polyline2.Lineweight = BricscadDb.ACAD_LWEIGHT.acLnWt000
            Next
            xingpolylines(e.RowIndex).polyline1.Lineweight = BricscadDb.ACAD_LWEIGHT.acLnWt050
            xingpolylines(e.RowIndex).polyline2.Lineweight = BricscadDb.ACAD_LWEIGHT.acLnWt050
        Catch
        End Try
    End Sub

    Private Sub Button_ZOOMIN_Click(sender As Object, e As EventArgs) Handles Button_ZOOMIN.Click
        Dim viewsize As Double
        Dim viewctr As Object

        Try
            ' Halving the view height, for example from 100 to 50, doubles the magnification
            ' around the current centre.
            viewsize = App.ActiveDocument.GetVariable("VIEWSIZE") / 2
            viewctr = App.ActiveDocument.GetVariable("VIEWCTR")
            App.ActiveDocument.Application.ZoomCenter(viewctr, viewsize)
        Catch
        End Try

    End Sub

    Private Sub Button_ZOOMOUT_Click(sender As Object, e As EventArgs) Handles Button_ZOOMOUT.Click
        Dim viewsize As Double
        Dim viewctr As Object

        Try
            ' Doubling the view height, for example from 100 to 200, halves the magnification
            ' around the current centre.
            viewsize = App.ActiveDocument.GetVariable("VIEWSIZE") * 2
            viewctr = App.ActiveDocument.GetVariable("VIEWCTR")
            App.ActiveDocument.Application.ZoomCenter(viewctr, viewsize)
        Catch
        End Try
    End Sub
End Class

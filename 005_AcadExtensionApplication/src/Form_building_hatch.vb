' Runs a dialog that edits a building hatch and its offset outline in the active BricsCAD drawing,
' with case-insensitive string comparison. On load it fills two layer lists and a pattern list,
' and picking their first entries fires the selection handlers. Each later control change either
' rebuilds the offset through create_offset or changes current_hatch or hatch_polyline directly,
' keeping the chosen layer in layer_hatch or layer_offset. Closing the dialog clears the module's
' hatch_polyline reference.
Option Compare Text

Partial Public Class Form_building_hatch
    Private Sub Form_building_hatch_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Mod_building_hatch.hatch_polyline = Nothing
    End Sub

    Private Sub Form_building_hatch_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim acad_layers As BricscadDb.AcadLayers
        acad_layers = App.ActiveDocument.Layers

        ' The list starts empty and num_layers starts at -1, so the first kept layer lands at
        ' index 0 after ReDim Preserve.
        Dim layerlist() As String = New String() {}
        Dim num_layers As Integer
        num_layers = -1
        Dim layer_test As Boolean
        For Each layer As BricscadDb.AcadLayer In acad_layers
            layer_test = True
            If UCase(layer.Name) = "DEFPOINTS" Then
                layer_test = False
            End If

            ' Names containing "|" are skipped, as are layers that are off, locked or frozen.
            If InStr(1, layer.Name, "|") > 0 Then layer_test = False
            If layer.LayerOn = False Then layer_test = False
            If layer.Lock Then layer_test = False
            If layer.Freeze Then layer_test = False

            If layer_test Then
                num_layers = num_layers + 1
                ReDim Preserve layerlist(num_layers)

                layerlist(num_layers) = layer.Name
            End If
        Next layer
        Array.Sort(layerlist)

        Dim a As Long
        ' If the sorted list has as many entries as the offset combo already holds, the lists are
        ' left alone so earlier selections stay; with no usable layers both sides give -1 and
        ' filling is skipped.
        If UBound(layerlist) = ComboBox_offsetlayer.Items.Count - 1 Then GoTo skip_initialization

        'set up combo boxes
        ComboBox_layerhatch.Items.Clear()
        ComboBox_offsetlayer.Items.Clear()
        For a = 0 To num_layers
            ComboBox_layerhatch.Items.Add(layerlist(a))
            ComboBox_offsetlayer.Items.Add(layerlist(a))

        Next a

        ComboBox_hatches.Items.Clear()
        Dim list_hatches As List(Of String)
        list_hatches = get_hatch_patterns()
        For Each hchpat As String In list_hatches
            ComboBox_hatches.Items.Add(hchpat.ToString)
        Next

        ' Setting index 0 raises each SelectedIndexChanged handler, so create_offset runs and the
        ' default layers are applied.
        ComboBox_hatches.SelectedIndex = 0
        ComboBox_layerhatch.SelectedIndex = 0
        ComboBox_offsetlayer.SelectedIndex = 0

skip_initialization:

    End Sub

    Private Sub offset_distance_ValueChanged(sender As System.Object, e As System.EventArgs) Handles offset_distance.ValueChanged
        create_offset()

    End Sub

    Private Sub ComboBox_offsetlayer_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox_offsetlayer.SelectedIndexChanged
        Try
            'move selected offset line to the selected offset layer from the drop down list
            hatch_polyline.Layer = ComboBox_offsetlayer.Text
            layer_offset = ComboBox_offsetlayer.Text
            hatch_polyline.Update()
        Catch
        End Try
    End Sub

    Private Sub Hatch_scale_numerator_ValueChanged(sender As System.Object, e As System.EventArgs) Handles Hatch_scale_numerator.ValueChanged
        Try
            ' Any exception, such as when no hatch exists yet, is swallowed, so the change is
            ' dropped silently.
            current_hatch.PatternScale = Hatch_scale_numerator.Value
            current_hatch.Update()
        Catch

        End Try
    End Sub

    Private Sub ComboBox_layerhatch_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox_layerhatch.SelectedIndexChanged
        Try
            current_hatch.Layer = ComboBox_layerhatch.Text
            layer_hatch = ComboBox_layerhatch.Text
            current_hatch.Update()
        Catch

        End Try
    End Sub

    Private Sub ComboBox_hatches_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox_hatches.SelectedIndexChanged
        Try
            create_offset()
        Catch

        End Try
    End Sub

    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged
        Try
            ' Degrees become radians, e.g. 90 gives about 1.5708.
            current_hatch.PatternAngle = NumericUpDown1.Value * Math.PI / 180.0
            current_hatch.Update()
        Catch
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Negating raises offset_distance.ValueChanged, which rebuilds the offset with the
        ' mirrored distance, e.g. 2 becomes -2.
        offset_distance.Value = -offset_distance.Value
    End Sub
End Class

Option Compare Text

''' <summary>
''' Settings for parcel numbers and areas. Module_parcel_area reads the boxes on every pick while
''' the dialog stays open, and stores them in the drawing when picking ends. ComboBox2 is the
''' area unit written after the value ("ha" and "ac" divide the area), ComboBox3 its format.
''' </summary>
Public Class Form_parcel_area

    Private Sub Form_parcel_area_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboBox2.Items.AddRange(New Object() {"ft[2]", "ac", "acres", "sq ft", "m[2]", "ha", "hectares"})
        ComboBox3.Items.AddRange(New Object() {"0", "0.0", "0.00", "0.000"})
        For Each layer As BricscadDb.AcadLayer In App.ActiveDocument.Layers
            ' Labels go only on layers that can take them.
            If UCase(layer.Name) <> "DEFPOINTS" And InStr(1, layer.Name, "|") = 0 And layer.LayerOn And Not layer.Lock And Not layer.Freeze Then
                ComboBox_LAYERS.Items.Add(layer.Name)
            End If
        Next
        For Each style As BricscadDb.AcadTextStyle In App.ActiveDocument.TextStyles
            If style.Name.Length > 0 Then ComboBox_textstyle.Items.Add(style.Name)
        Next
        ComboBox_LAYERS.Sorted = True
        ComboBox_textstyle.Sorted = True
    End Sub

End Class

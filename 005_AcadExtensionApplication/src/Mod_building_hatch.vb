' Builds a hatched band alongside a picked polyline, using a modeless dialog that supplies the
' offset distance, layers, hatch pattern and scale. The user picks polylines in a loop, and each
' pick offsets the polyline. A closed polyline gets the ring between it and its offset hatched; an
' open one is joined with its reversed offset into one closed outline, which is then hatched. The
' last offset and hatch stay in module fields so a later pass can delete them first. Layer and
' pattern choices persist in a three-line text file, read on first use and written when picking
' ends.
Option Compare Text
Imports BricscadDb

Friend Module Mod_building_hatch
    ''' <summary>
    ''' Offset polyline made by the latest create_offset call; with current_hatch it is what the
    ''' next call deletes.
    ''' </summary>
    Public hatch_polyline As AcadEntity
    Dim Formbuilding_hatch As Form_building_hatch
    Dim currentpolyline As AcadEntity
    Dim new2dpolyline As AcadLWPolyline
    Dim numberofcoords As Integer
    Public current_hatch As AcadHatch
    Public layer_offset As String
    Public layer_hatch As String
    Public hatch_name As String
    ''' <summary>
    ''' Kept only in memory, not in the settings file, so it survives between runs within a session
    ''' and is restored to the dialog when nonzero.
    ''' </summary>
    Dim offset_distance_value As Double
    Public Sub sub_building_hatch()
        ' Clearing the previous results means nothing from an earlier session gets deleted by the
        ' first create_offset.
        currentpolyline = Nothing
        hatch_polyline = Nothing
        current_hatch = Nothing
        If Formbuilding_hatch Is Nothing Then
            Formbuilding_hatch = New Form_building_hatch
        End If
        ' If showing the cached dialog fails, a fresh instance is created and shown instead.
        Try
            Bricscad.ApplicationServices.Application.ShowModelessDialog(Formbuilding_hatch)
        Catch
            Formbuilding_hatch = New Form_building_hatch
            Bricscad.ApplicationServices.Application.ShowModelessDialog(Formbuilding_hatch)
        End Try
        ' The settings file is read only while layer_offset is still Nothing, normally the first
        ' run after loading.
        If layer_offset Is Nothing Then
            get_existing_values()
            If layer_offset IsNot Nothing Then
                ' The offset layer is applied only when the combo already lists it, whereas hatch
                ' layer and pattern text are set unconditionally.
                If Formbuilding_hatch.ComboBox_offsetlayer.Items.Contains(layer_offset) Then
                    Formbuilding_hatch.ComboBox_offsetlayer.Text = layer_offset
                End If
            End If
        Else
            If Formbuilding_hatch.ComboBox_offsetlayer.Items.Contains(layer_offset) Then
                Formbuilding_hatch.ComboBox_offsetlayer.Text = layer_offset
            End If
        End If
        If layer_hatch IsNot Nothing Then
            Formbuilding_hatch.ComboBox_layerhatch.Text = layer_hatch
        End If
        If hatch_name IsNot Nothing Then
            Formbuilding_hatch.ComboBox_hatches.Text = hatch_name
        End If
        If Not offset_distance_value = 0 Then
            Formbuilding_hatch.offset_distance.Value = offset_distance_value
        End If

        ' Repeats picks until GetEntity throws (for example on cancel) or the dialog is disabled;
        ' only the Catch path hides the dialog and saves settings.
        While True
            Try
                sub_registry.App.ActiveDocument.Utility.GetEntity(currentpolyline, Nothing, "Select Polyline : ")
                If Not Formbuilding_hatch.Enabled Then
                    Exit While
                End If
                Select Case UCase(currentpolyline.ObjectName)
                    Case "ACDBPOLYLINE", "ACDB2DPOLYLINE"
                        current_hatch = Nothing
                        hatch_polyline = Nothing
                        create_offset()
                    Case Else
                        MsgBox("Not a Valid Selection", vbOKOnly, "Select 2d Polyline")
                End Select
            Catch
                Formbuilding_hatch.Hide()
                write_existing_values()
                Exit While
            End Try
        End While
    End Sub
    ''' <summary>
    ''' Offsets currentpolyline by the dialog distance and hatches the area between the original and
    ''' the offset. A zero distance or a failed offset leaves nothing new.
    ''' </summary>
    Public Sub create_offset()
        If currentpolyline Is Nothing Then
            Exit Sub
        End If
        ' When either field is Nothing the Delete throws and the empty Catch skips the rest, so
        ' the hatch is deleted only after the polyline delete succeeds.
        Try
            hatch_polyline.Delete()
            current_hatch.Delete()
        Catch
        End Try
        Dim offsetresult As Object
        Dim currentpolycoords As Object
        Dim Hatchpolycoords As Object
        offset_distance_value = Formbuilding_hatch.offset_distance.Value
        If offset_distance_value = 0 Then
            Exit Sub
        End If
        Try
            offsetresult = currentpolyline.Offset(offset_distance_value)
        Catch
            MsgBox("Offset not Possible.", vbOKOnly, "Hatching Offsets")
            Exit Sub
        End Try
        Try
            ' Only the first entity the offset returns is used.
            hatch_polyline = offsetresult(0)
        Catch
            Exit Sub
        End Try
        If UCase(hatch_polyline.ObjectName) = "ACDBPOLYLINE" OrElse UCase(hatch_polyline.ObjectName) = "ACDB2DPOLYLINE" Then
            layer_offset = Formbuilding_hatch.ComboBox_offsetlayer.Text

            hatch_polyline.Layer = layer_offset
            layer_hatch = Formbuilding_hatch.ComboBox_layerhatch.Text
            hatch_name = Formbuilding_hatch.ComboBox_hatches.Text
            ' Tries pattern types 0, 1 and 2 in turn (predefined, user-defined, custom); if all
            ' fail the new offset is deleted.
            Try
                current_hatch = sub_registry.App.ActiveDocument.ModelSpace.AddHatch(0, hatch_name, True)
            Catch ex As Exception
                Try
                    current_hatch = sub_registry.App.ActiveDocument.ModelSpace.AddHatch(1, hatch_name, True)
                Catch
                    Try
                        current_hatch = sub_registry.App.ActiveDocument.ModelSpace.AddHatch(2, hatch_name, True)
                    Catch
                        MsgBox("Hatch pattern not found.", vbOKOnly, "Hatching Offsets")
                        hatch_polyline.Delete()
                        hatch_polyline = Nothing
                        Exit Sub
                    End Try
                End Try
            End Try
            If hatch_polyline.closed Then
                Dim outerloops(0) As AcadEntity
                Dim innerloops(0) As AcadEntity
                ' The larger-area polyline becomes the outer boundary and the other becomes the
                ' island, so the band is hatched whichever side the offset went.
                If hatch_polyline.area > currentpolyline.area Then
                    outerloops(0) = hatch_polyline
                    innerloops(0) = currentpolyline
                Else
                    outerloops(0) = currentpolyline
                    innerloops(0) = hatch_polyline
                End If
                current_hatch.AppendOuterLoop(outerloops)
                current_hatch.AppendInnerLoop(innerloops)
                current_hatch.PatternScale = Formbuilding_hatch.Hatch_scale_numerator.Value
                current_hatch.Layer = layer_hatch
            Else
                ' The coordinate arrays are treated as x,y pairs, so a vertex count is (UBound +
                ' 1) / 2.
                currentpolycoords = currentpolyline.coordinates
                Hatchpolycoords = hatch_polyline.coordinates
                Dim currentpolybulge(0 To (UBound(currentpolycoords) + 1) / 2 - 1) As Double
                Dim offsetpolybulge(0 To (UBound(Hatchpolycoords) + 1) / 2 - 1) As Double
                Dim bulge(0 To UBound(currentpolybulge) + UBound(offsetpolybulge) + 1) As Double
                For i = 0 To UBound(currentpolybulge)
                    bulge(i) = currentpolyline.GetBulge(i)
                Next
                ' The counter starts at the original's last vertex, not after it. With 3 vertices
                ' each, bulge(2) becomes the negated last offset bulge (the connector to the
                ' offset end), bulge(3) = -offset(1), bulge(4) = -offset(0), and bulge(5) stays 0
                ' for the closing segment.
                Dim Counter As Integer = UBound(currentpolybulge)
                For i = UBound(offsetpolybulge) To 0 Step -1
                    ' Traversing the offset backwards flips each arc's direction, hence the
                    ' negated bulge.
                    bulge(Counter) = -1 * hatch_polyline.GetBulge(i)
                    Counter += 1
                Next
                Dim newcoords(0 To UBound(currentpolycoords) + UBound(Hatchpolycoords) + 1) As Double
                For i = 0 To UBound(currentpolycoords)
                    newcoords(i) = currentpolycoords(i)
                Next
                Dim Counter2 As Integer = UBound(currentpolycoords)
                ' Copies the offset's x,y pairs from last to first after the original's vertices,
                ' for example 6 + 6 values giving a 6-vertex outline.
                For i = UBound(Hatchpolycoords) - 1 To 0 Step -2
                    Counter2 += 1
                    newcoords(Counter2) = Hatchpolycoords(i)
                    Counter2 += 1
                    newcoords(Counter2) = Hatchpolycoords(i + 1)
                Next
                ' Assigning the combined array grows the offset polyline to hold both paths before
                ' bulges are set per vertex.
                hatch_polyline.coordinates = newcoords
                For i = 0 To UBound(bulge)
                    hatch_polyline.setbulge(i, bulge(i))
                Next i
                hatch_polyline.closed = True
                Dim outerloops(0) As AcadEntity
                outerloops(0) = hatch_polyline
                current_hatch.AppendOuterLoop(outerloops)
                current_hatch.PatternScale = Formbuilding_hatch.Hatch_scale_numerator.Value
                current_hatch.Layer = layer_hatch
            End If
            hatch_polyline.Update()
            current_hatch.Update()

        End If
    End Sub

    ''' <summary>
    ''' Reads offset layer, hatch layer and pattern name, in that order, from the data folder. The
    ''' folder is resolved first if blank; a missing or short file leaves the remaining values
    ''' unchanged.
    ''' </summary>
    Public Sub get_existing_values()
        If sub_registry.StringerDatalocation = "" Then
            sub_registry.getbasefolder()
        End If
        Try
            If Stringer.FILEEXISTS(sub_registry.StringerDatalocation & "building_offset_values.txt") Then
                FileOpen(1, sub_registry.StringerDatalocation & "building_offset_values.txt", OpenMode.Input)
                Try
                    layer_offset = LineInput(1)
                    layer_hatch = LineInput(1)
                    hatch_name = LineInput(1)
                Catch
                Finally
                    FileClose(1)
                End Try
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Writes the three values in the same order get_existing_values reads them, overwriting the
    ''' file; any error is ignored.
    ''' </summary>
    Public Sub write_existing_values()
        If sub_registry.StringerDatalocation = "" Then
            sub_registry.getbasefolder()
        End If
        Try
            FileOpen(1, sub_registry.StringerDatalocation & "building_offset_values.txt", OpenMode.Output)
            Try
                PrintLine(1, layer_offset)
                PrintLine(1, layer_hatch)
                PrintLine(1, hatch_name)
            Catch
            Finally
                FileClose(1)

            End Try
        Catch
        End Try
    End Sub

End Module

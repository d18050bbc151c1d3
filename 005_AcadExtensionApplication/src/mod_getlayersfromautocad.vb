' Fills the shared layerlist with the active document's layer names, leaving out DEFPOINTS and any
' name containing a pipe, then sorts the list.
Option Compare Text

Module mod_getlayersfromautocad
    Public layerlist As ArrayList
    Sub getlayersfromacad()

        Dim laryr As BricscadDb.AcadLayer
        Dim alyr As BricscadDb.AcadLayers = App.ActiveDocument.Layers
        Dim counter As Integer = -1
        ' Each call replaces the list, so names from an earlier call are dropped.
        layerlist = New ArrayList

        For Each laryr In alyr
            Select Case UCase(laryr.Name)
                Case "DEFPOINTS"
                Case Else

                    If InStr(1, laryr.Name, "|") = 0 Then
                        counter += 1
                        layerlist.Add(laryr.Name)
                    End If

            End Select

        Next

        layerlist.Sort()

    End Sub

End Module

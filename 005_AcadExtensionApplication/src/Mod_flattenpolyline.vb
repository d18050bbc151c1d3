' Copies selected lines and polylines into model space as lines or lightweight polylines, then
' deletes the originals. The selection goes into a named selection set filtered by entity type.
' Each entity is rebuilt according to its type, with lines and heavy polylines keeping only their
' X and Y values. The originals are deleted only after the copy loop finishes, so a conversion
' error ends the sub with the sources still in place. Text comparison mode makes string
' comparisons in this file case-insensitive.
Option Compare Text

Imports BricscadApp
Imports BricscadDb

Module Mod_flattenpolyline

    Public Sub flatten_polyline()
        On Error Resume Next
        Dim gchoice As Integer
        Dim acadobject As AcadObject

        ' Group code 0 filters on entity type, and its value is a comma-separated list of type
        ' names, so one filter entry matches all three kinds.
        Dim gFiltTypes(0) As Short
        Dim gFiltCodes(0) As Object
        gFiltTypes(0) = 0  'Group Code #0 = Entity Text
        gFiltCodes(0) = "LWPOLYLINE,POLYLINE,line"

        ' Adding the name SSET fails if a set with that name already exists, so under Resume Next
        ' the lookup succeeds only when one does, and that old set is deleted before a fresh one
        ' is added.
        ssPLines = App.ActiveDocument.SelectionSets.Item("SSET")
        If Err.Number = 0 Then App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        ssPLines = App.ActiveDocument.SelectionSets.Add("SSET")

        ' A value of 1 selects every matching entity in the drawing, and any other value lets the
        ' user pick on screen.
        If gchoice = 1 Then
            ssPLines.Select(AcSelect.acSelectionSetAll, System.Reflection.Missing.Value, System.Reflection.Missing.Value, gFiltTypes, gFiltCodes)
        Else
            ssPLines.SelectOnScreen(gFiltTypes, gFiltCodes)
        End If
        ' From here on errors are raised again, so a failure in the conversion loop ends the sub
        ' before the deletion pass.
        On Error GoTo 0

        Dim Pline As AcadLWPolyline
        Dim l As AcadLine

        Dim nl As AcadLine

        Dim Coords() As Double

        Dim Pline3D As Acad3DPolyline

        Dim plinecnt As Integer
        Dim i As Integer
        Dim sw As Double, ew As Double

        Dim npl As AcadLWPolyline
        Dim Ppoly As AcadPolyline

        For Each acadobject In ssPLines


            ' ObjectName is upper-cased so the cases match whatever casing the object reports.
            Select Case UCase(acadobject.ObjectName)


                Case "ACDBLINE"

                    ' Only the X and Y values are copied into the new line's endpoints.
                    l = acadobject
                    startpt(0) = l.StartPoint(0)
                    startpt(1) = l.StartPoint(1)
                    endpt(0) = l.EndPoint(0)
                    endpt(1) = l.EndPoint(1)

                    nl = App.ActiveDocument.ModelSpace.AddLine(startpt, endpt)
                    nl.Layer = acadobject.Layer
                    nl.Update()


                Case "ACDBPOLYLINE"
                    Pline = acadobject

                    ' A lightweight polyline's Coordinates is already a flat X,Y list, so it is
                    ' passed through unchanged, and its vertex count is its length halved.
                    ReDim Coords(UBound(Pline.Coordinates))
                    Coords = Pline.Coordinates

                    If Coords(0) < 680000 Then
                        Debug.Print("here")
                    End If
                    npl = App.ActiveDocument.ModelSpace.AddLightWeightPolyline(Coords)
                    npl.Normal = Pline.Normal
                    ' Example: three vertices give six values with UBound 5, so i runs 0 to 2,
                    ' copying each vertex's bulge and its start and end widths.
                    For i = 0 To (UBound(Coords) + 1) \ 2 - 1
                        npl.SetBulge(i, Pline.GetBulge(i))
                        Pline.GetWidth(i, sw, ew)
                        npl.SetWidth(i, sw, ew)
                    Next i
                    If Pline.Normal(0) <> 0 Or Pline.Normal(1) <> 0 Or Pline.Normal(2) <> 1 Then
                        Debug.Print("Norm not 0")
                    End If
                    npl.Layer = acadobject.Layer
                    ' The linetype pattern runs continuously across the vertices instead of
                    ' restarting at each one.
                    npl.LinetypeGeneration = True
                    npl.Closed = acadobject.Closed
                    npl.Update()

                Case "ACDB2DPOLYLINE"

                    Ppoly = acadobject

                    If Ppoly.Normal(0) <> 0 Or Ppoly.Normal(1) <> 0 Or Ppoly.Normal(2) <> 1 Then
                        Debug.Print("Norm not 0")
                    End If
                    ' Heavy polylines report X,Y,Z triples, and two slots are kept per vertex.
                    ' Example: four vertices give twelve values with UBound 11, so Coords gets
                    ' UBound 7, and i steps 0, 3, 6, 9 to plinecnt 0, 2, 4, 6, dropping each Z.
                    ReDim Coords(((UBound(Ppoly.Coordinates) + 1) / 3) * 2 - 1)
                    If UBound(Coords) > 2 Then
                        For i = 0 To UBound(Ppoly.Coordinates) - 2 Step 3
                            plinecnt = i * 2 / 3
                            Coords(plinecnt) = Ppoly.Coordinates(i)
                            Coords(plinecnt + 1) = Ppoly.Coordinates(i + 1)
                            If Coords(plinecnt) < 680000 Then
                                Debug.Print("here")
                            End If
                        Next i

                    End If
                    npl = App.ActiveDocument.ModelSpace.AddLightWeightPolyline(Coords)
                    ' Bulges are copied per vertex, but widths are not carried over for this type.
                    For i = 0 To (UBound(Coords) + 1) \ 2 - 1
                        npl.SetBulge(i, Ppoly.GetBulge(i))
                    Next i
                    npl.Layer = Ppoly.Layer
                    npl.LinetypeGeneration = True
                    npl.Closed = Ppoly.Closed
                    npl.Update()

                Case "ACDB3DPOLYLINE"

                    Pline3D = acadobject


                    ' Uses the same triple-to-pair packing as the 2D case, and no bulges are
                    ' copied.
                    ReDim Coords(((UBound(Pline3D.Coordinates) + 1) / 3) * 2 - 1)
                    If UBound(Coords) > 2 Then
                        For i = 0 To UBound(Pline3D.Coordinates) - 2 Step 3
                            plinecnt = i * 2 / 3
                            Coords(plinecnt) = Pline3D.Coordinates(i)
                            Coords(plinecnt + 1) = Pline3D.Coordinates(i + 1)
                            If Coords(plinecnt) < 680000 Then
                                Debug.Print("here")
                            End If
                        Next i

                    End If


                    npl = App.ActiveDocument.ModelSpace.AddLightWeightPolyline(Coords)
                    npl.Layer = acadobject.Layer
                    npl.LinetypeGeneration = True
                    npl.Closed = acadobject.Closed
                    npl.Update()

            End Select


        Next acadobject

        ' Deletion runs as a separate pass once all copies exist, and it removes every entity in
        ' the set, including any whose type matched no case.
        For Each acadobject In ssPLines
            acadobject.Delete()

        Next acadobject

    End Sub

End Module

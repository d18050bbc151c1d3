' Places survey points in model space, exports the drawing and removes 3D polylines, all through
' the active document's object model. labelling takes every entry in all_pointsarray, using
' getpointlayer for each point's layer and currentscale for the insert scale. The module fields
' hold working state for the label loop rather than values passed between routines. wblockallout
' gets a file name from form_convert's dialog and runs WBLOCK through SendCommand. delete_3dPLines
' rebuilds the "SSET" selection set and deletes what it selects.
Option Compare Text

Imports BricscadApp

Module Mod_civil3dspecific


    Dim acadpt, previouspt As Object
    Dim textalignment As Double
    Dim textsize As Double
    Dim acad_pt As BricscadDb.AcadPoint
    Dim pointlayer As String
    Dim vpoint As Object
    Dim textorlabel As Short
    Dim inspoint(2) As Double
    Public currentsymbol As String
    Public symbolpointlayer As String
    Public conversionFileName As String

    Sub labelling()
        Dim sid As Long = 0
        Dim blkatts As Object
        Dim i As Integer, acadtext As BricscadDb.AcadText
        Dim system_var, scale As Object
        Dim blockinfo(2) As Double
        ' textorlabel is set to 2 on every call, so only the PT_ELEV block branch runs; cases 1
        ' and 3 are reached only if this assignment is changed.
        textorlabel = 2
        ' 0.7853981633974475 radians is 45 degrees; case 1 uses it both as the PolarPoint offset
        ' direction and as the text rotation.
        textalignment = 0.7853981633974475
        ' A Nothing collection ends the routine before currentscale is read or anything is drawn.
        If all_pointsarray Is Nothing Then Exit Sub
        Select Case textorlabel
            Case 1
                scale = currentscale()
                textsize = 2.0# * scale

                ' blockinfo is reused for each point: it first holds the point's coordinates for
                ' AddPoint and the symbol insert, then its X and Y are overwritten with the text
                ' position, and the next pass resets all three.
                For Each SA_POINTS.aecpoint In all_pointsarray.Values.ToList
                    pointlayer = getpointlayer(aecpoint)
                    blockinfo(0) = aecpoint.Easting
                    blockinfo(1) = aecpoint.Northing
                    blockinfo(2) = aecpoint.Elevation
                    acad_pt = App.ActiveDocument.ModelSpace.AddPoint(blockinfo)
                    acad_pt.Layer = pointlayer
                    If currentsymbol <> "" Then
                        Dim tpblk As BricscadDb.AcadBlockReference = App.ActiveDocument.ModelSpace() _
                            .InsertBlock(blockinfo, currentsymbol, scale, scale, scale)
                        tpblk.Layer = pointlayer
                    End If
                    ' The text starts textsize units away at 45 degrees, so with scale 1 it sits 2
                    ' units up and to the right; Z keeps the point's elevation.
                    vpoint = App.ActiveDocument.Utility.PolarPoint(blockinfo, textalignment, textsize)
                    blockinfo(0) = vpoint(0)
                    blockinfo(1) = vpoint(1)
                    acadtext = App.ActiveDocument.ModelSpace.AddText(Format(aecpoint.Elevation, "0.00"), blockinfo, textsize)
                    acadtext.Layer = pointlayer
                    acadtext.Alignment = BricscadDb.AcAlignment.acAlignmentMiddleLeft         'middle left
                    acadtext.Rotation = 0.7853981633974475
                    ' For a non-left alignment, the text is placed by TextAlignmentPoint, so it is
                    ' set after Alignment.
                    acadtext.TextAlignmentPoint = blockinfo
                Next
                Exit Sub
            Case 2
                scale = currentscale()
                For Each SA_POINTS.aecpoint In all_pointsarray.Values.ToList
                    pointlayer = getpointlayer(aecpoint)
                    blockinfo(0) = aecpoint.Easting
                    blockinfo(1) = aecpoint.Northing
                    blockinfo(2) = aecpoint.Elevation
                    ' Attribute tags are matched case-insensitively because of Option Compare
                    ' Text; tags other than CODE and ELEV keep their block defaults.
                    Dim autocadblock As BricscadDb.AcadBlockReference = App.ActiveDocument.ModelSpace().InsertBlock(blockinfo, "PT_ELEV", scale, scale, scale)
                    autocadblock.Layer = pointlayer
                    blkatts = autocadblock.GetAttributes
                    For i = 0 To UBound(blkatts)
                        Select Case blkatts(i).TagString
                            Case "CODE"
                                blkatts(i).textstring = aecpoint.rawdescription
                            Case "ELEV"
                                blkatts(i).textstring = Format(aecpoint.Elevation, "0.00")
                        End Select
                    Next i
                    If currentsymbol <> "" Then
                        ' In this branch the symbol block goes on symbolpointlayer, while case 1
                        ' puts it on the point's own layer.
                        autocadblock = App.ActiveDocument.ModelSpace().InsertBlock(blockinfo, currentsymbol, scale, scale, scale)
                        autocadblock.Layer = symbolpointlayer
                    End If
                Next
            Case 3
                'do nothing
        End Select
    End Sub

    Sub wblockallout()
        ' With On Error Resume Next, a failing step, including the dialog or SendCommand, is
        ' skipped and the next line runs.
        On Error Resume Next
        Dim value
        'File Dialog Properties
        value = App.ActiveDocument.FullName

        form_convert.cd_selectaccess.Title = "Select Drawing Name for Export"
        form_convert.cd_selectaccess.Filter = "Drawing File|*.dwg"
        form_convert.cd_selectaccess.DefaultExt = "dwg"
        If form_convert.cd_selectaccess.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
            form_convert.Close()
            Exit Sub
        End If
        ' The name is upper-cased before the extension check, and ".dwg" is appended only when the
        ' name does not already end with it.
        AccessFileName = StrConv(form_convert.cd_selectaccess.FileName, vbUpperCase)
        form_convert.Close()
        If Right(AccessFileName, 4) <> ".DWG" Then
            AccessFileName = AccessFileName + ".dwg"
        End If

        ' With FILEDIA and CMDDIA off, WBLOCK reads the file name from the command line; EXPERT 3
        ' cuts down its confirmation prompts.
        App.ActiveDocument.SetVariable("FILEDIA", 0)
        App.ActiveDocument.setvariable("expert", 3)
        App.ActiveDocument.SetVariable("cmddia", 0)
        ' "*" writes the whole drawing to the file.
        ' These are reset to fixed values, not to what they were before, in the same command
        ' string so they apply only after WBLOCK has run.
        App.ActiveDocument.SendCommand("-WBLOCK" & vbCr & AccessFileName & vbCr & "*" & vbCr & "N" & vbCr _
            & "SETVAR" & vbCr & "FILEDIA" & vbCr & "1" & vbCr _
            & "SETVAR" & vbCr & "EXPERT" & vbCr & "0" & vbCr _
            & "SETVAR" & vbCr & "CMDDIA" & vbCr & "1" & vbCr)
    End Sub

    Function delete_3dPLines() As Integer
        On Error Resume Next
        Dim entityobject As BricscadDb.AcadObject
        'build selection set from modelspace
        Dim dxf_code(2) As Short, filter_value(2) As Object
        ' Group 0 selects POLYLINE entities, and "&=" on group 70 keeps those whose flags have bit
        ' 8 set, which marks a 3D polyline.
        dxf_code(0) = 0
        filter_value(0) = "POLYLINE"
        dxf_code(1) = -4
        filter_value(1) = "&="
        dxf_code(2) = 70
        filter_value(2) = 8

        ' Item raises an error when no "SSET" set exists, so Err.Number shows whether an old set
        ' must be deleted before Add reuses the name.
        ssPLines = App.ActiveDocument.SelectionSets.Item("SSET")
        If Err.Number = 0 Then
            App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        End If
        ssPLines = App.ActiveDocument.SelectionSets.Add("SSET")
        ssPLines.Select(BricscadDb.AcSelect.acSelectionSetAll, , , dxf_code, filter_value)
        For Each entityobject In ssPLines
            entityobject.Delete()
        Next

    End Function

End Module

' Builds a legend of survey codes, blocks and layers in the active drawing. One of three
' collectors (`allblocks_legend`, `all_objects_legend`, `legendtable`) first resets the
' module-level `tableinfo` dictionary and fills it with one `tabledata` entry per key. It then
' hands off to a renderer chosen by `whichtype`. With 0, `base_acad_table` draws loose text, block
' inserts and sample lines in model space; with any other value, `legend_acad_table` fills an
' `AcadTable`. Both renderers set the shared `col1` insertion point from a picked point before
' `CreateLineBlock` reads it. `getlistofcodes` separately returns the sorted distinct codes found
' in the point descriptions. `Option Compare Text` makes `=` and `Select Case` string tests ignore
' case, but dictionary keys still use their default comparer.
Option Compare Text
Imports System.Collections.Generic
Imports System.Linq
Imports System.Windows.Forms
Imports Bricscad.Runtime
Imports Teigha.DatabaseServices
Imports BCAD = Bricscad.ApplicationServices
Imports BricscadApp
Imports BricscadDb
Imports Bricscad.EditorInput
Imports Teigha.Runtime
Imports Bricscad.ApplicationServices

Imports Teigha.Geometry
Module Mod_kdfpoints
    ''' <summary>
    ''' Holds upper-cased block names so that `legendtable` can check whether a symbol exists;
    ''' `ArrayList.Contains` compares case-sensitively, so both sides must be upper-cased.
    ''' </summary>
    Public blockarraylist As ArrayList
    ''' <summary>
    ''' Scratch row reused by every collector; as a Structure it is copied into `tableinfo` by
    ''' `Add`, so later edits do not touch stored rows.
    ''' </summary>
    Dim temptableinfo As tabledata
    Dim foundkey As keyrecord_structure
    Dim numcodes As Integer
    Dim maxwidth As Short = 0
    Dim tblnum As Integer = 0
    ''' <summary>
    ''' Legend rows keyed by code, block name or layer, depending on the collector; each collector
    ''' replaces it before filling.
    ''' </summary>
    Dim tableinfo As New Dictionary(Of String, tabledata)

    ''' <summary>
    ''' Top-left point of the legend, shared by both renderers and by `CreateLineBlock`, which
    ''' builds its line block around it.
    ''' </summary>
    Dim col1(2) As Double

    ''' <summary>
    ''' Declared as Object because the COM `GetPoint` and `GetBoundingBox` calls return variant
    ''' arrays.
    ''' </summary>
    Dim vpt, bbpt1, bbpt2 As Object
    ''' <summary>
    ''' Height of the last symbol drawn; `base_acad_table` uses it to lower the next row.
    ''' </summary>
    Dim diffy As Double
    Dim NEWBLOCK As AcadBlockReference
    Dim existing As Boolean
    Dim newcurrcode As String
    Dim lencurrcode As Integer
    Dim jj, i, j As Integer
    ''' <summary>
    ''' Splits each point's raw description on spaces, runs `checkifstring` on each token, and
    ''' collects each distinct `curcodeonly` value it leaves, using a linear search.
    ''' </summary>
    Public Function getlistofcodes() As String()
        On Error Resume Next
        Err.Clear()
        ' These locals shadow the module fields of the same names, so the module-level counters
        ' are left untouched.
        Dim uniquecodes() As String, numcodes As Integer = -1, i, j As Integer, currcode As String, alreadythere As Boolean
        For Each aecpoint In all_pointsarray.Values.ToList
            currcode = aecpoint.Rawdescription
            Dim listofcodes() As String = Split(currcode, " ")

            For j = 0 To UBound(listofcodes)
                currcode = listofcodes(j)
                joincode = checkifstring(currcode)
                alreadythere = False
                ' With `numcodes` at -1 the inner loop does not run, so the first token is always
                ' added; a later repeat of it breaks out early.
                For i = 0 To numcodes
                    If curcodeonly = uniquecodes(i) Then
                        alreadythere = True : Exit For
                    End If
                Next
                If Not alreadythere Then
                    numcodes += 1
                    ReDim Preserve uniquecodes(numcodes)
                    uniquecodes(numcodes) = curcodeonly
                    Debug.Print("-" & uniquecodes(numcodes) & "-")
                End If
            Next
        Next
        ' When no token was collected the function returns Nothing rather than an empty array.
        If numcodes > -1 Then getlistofcodes = sort_array(uniquecodes)
    End Function

    ''' <summary>
    ''' Lets the user pick block inserts on screen and makes one row per distinct block name, with
    ''' that name as code and the block's layer as description.
    ''' </summary>
    Public Sub allblocks_legend(whichtype As Short)
        tableinfo = New Dictionary(Of String, tabledata)
        blockarraylist = New ArrayList

        ' Group code 0 filters by entity type, so only INSERT entities can be selected.
        Dim flt_Type(0) As Int16, flt_data(0) As Object
        flt_Type(0) = 0
        flt_data(0) = "INSERT"
        ' Removes any earlier set named SSET so the name can be added again; the empty Catch
        ' covers the case where none exists.
        Try : app.ActiveDocument.SelectionSets.Item("SSET").Delete() : Catch : End Try

        app_select = app.ActiveDocument.SelectionSets.Add("SSET")
        app_select.SelectOnScreen(flt_Type, flt_data)
        Dim tempnode As AcadBlockReference
        ' Set once before the loop, so no row from this collector gets a line sample.
        temptableinfo.linelayer = ""
        For i = 0 To app_select.Count - 1
            tempnode = app_select.Item(i)
            If Not tableinfo.ContainsKey(tempnode.Name) Then
                temptableinfo.symbol = tempnode.Name : temptableinfo.symbollayer = tempnode.Layer
                temptableinfo.code = temptableinfo.symbol : temptableinfo.Description = temptableinfo.symbollayer
                tableinfo.Add(temptableinfo.symbol, temptableinfo)
            End If
        Next i
        If tableinfo.Count > 0 Then
            If whichtype = 0 Then
                base_acad_table()
            Else
                legend_acad_table()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scans the whole drawing twice and makes one row per layer. Block inserts go first, so a
    ''' layer carrying both blocks and geometry keeps its block symbol. Other geometry then adds
    ''' layers that have no symbol.
    ''' </summary>
    Public Sub all_objects_legend(whichtype As Short)
        tableinfo = New Dictionary(Of String, tabledata)
        blockarraylist = New ArrayList
        Dim tempnode As AcadBlockReference
        Dim acadobject As AcadObject

        Dim flt_Type(0) As Int16, flt_data(0) As Object
        flt_Type(0) = 0
        flt_data(0) = "INSERT"

        Try : app.ActiveDocument.SelectionSets.Item("SSET").Delete() : Catch : End Try
        app_select = app.ActiveDocument.SelectionSets.Add("SSET")
        app_select.Select(BricscadDb.AcSelect.acSelectionSetAll, , , flt_Type, flt_data)
        temptableinfo.linelayer = ""
        For i = 0 To app_select.Count - 1
            tempnode = app_select.Item(i)
            ' Blocks whose names contain "$" are skipped.
            If InStr(tempnode.Name, "$", CompareMethod.Text) = 0 Then
                ' Only the first block found on a layer is kept; keys are layers here, not block
                ' names.
                If Not tableinfo.ContainsKey(tempnode.Layer) Then
                    temptableinfo.symbol = tempnode.Name : temptableinfo.symbollayer = tempnode.Layer
                    temptableinfo.code = temptableinfo.symbol : temptableinfo.Description = temptableinfo.symbollayer : temptableinfo.linelayer = temptableinfo.symbollayer
                    tableinfo.Add(temptableinfo.symbollayer, temptableinfo)
                End If
            End If
        Next i
        Try : app.ActiveDocument.SelectionSets.Item("SSET").Delete() : Catch : End Try

        app_select = app.ActiveDocument.SelectionSets.Add("SSET")
        flt_data(0) = "LINE,LWPOLYLINE,CIRCLE,TEXT,MTEXT"
        app_select.Select(BricscadDb.AcSelect.acSelectionSetAll, , , flt_Type, flt_data)
        temptableinfo.linelayer = ""
        For i = 0 To app_select.Count - 1
            acadobject = app_select.Item(i)
            ' Layers already recorded by the block pass are skipped; new ones get an empty code
            ' and symbol, so only their name and line sample appear.
            If Not tableinfo.ContainsKey(CObj(acadobject).Layer) Then
                temptableinfo.symbol = "" : temptableinfo.symbollayer = CObj(acadobject).Layer
                temptableinfo.linelayer = CObj(acadobject).Layer : temptableinfo.code = ""
                temptableinfo.Description = temptableinfo.symbollayer
                tableinfo.Add(temptableinfo.symbollayer, temptableinfo)
            End If


        Next i
        If tableinfo.Count > 0 Then
            If whichtype = 0 Then
                base_acad_table()
            Else
                legend_acad_table()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Makes one row per distinct point code found in `KEYRECORDS`. The row's symbol, layers and
    ''' description come from the matching key record. Codes with no match are left out.
    ''' </summary>
    Public Sub legendtable(whichtype As Short)
        On Error Resume Next
        tableinfo = New Dictionary(Of String, tabledata)
        blockarraylist = New ArrayList
        Dim objBlk As Object
        ' Block names containing "|" or starting with "*" are left out of the lookup list.
        For Each objBlk In app.ActiveDocument.Blocks
            If InStr(objBlk.Name, "|", CompareMethod.Text) = 0 Then
                If Mid(objBlk.Name, 1, 1) <> "*" Then blockarraylist.Add(UCase(objBlk.Name))
            End If
        Next
        Dim response As DialogResult
        For Each oPoint In all_pointsarray.Values.ToList
            ' Called for its effect on `curcodeonly`, which the rest of the loop reads.
            checkifstring(oPoint.Rawdescription)
            If tableinfo.ContainsKey(curcodeonly) Then Continue For
            existing = False
            ' A key ending in "*" is treated as a prefix, and a key without it also matches as a
            ' prefix. Each prefix match overwrites `foundkey`, and an exact match stops the
            ' search. Example: keys "TR*" then "TREE" with code "TREE" give the "TREE" record;
            ' code "TRX" keeps the last prefix match, "TR*".
            For jj = 0 To KEYRECORDS.GetLength(0) - 1
                keyrecord = KEYRECORDS(jj)
                If Right(keyrecord.code, 1) = "*" Then
                    newcurrcode = Mid(keyrecord.code, 1, Len(keyrecord.code) - 1)
                Else
                    newcurrcode = keyrecord.code
                End If
                lencurrcode = Len(newcurrcode)
                If newcurrcode = Left(curcodeonly, lencurrcode) Then
                    foundkey = keyrecord : existing = True
                    If newcurrcode = curcodeonly Then Exit For
                End If
            Next
            If existing Then
                temptableinfo.code = curcodeonly : temptableinfo.Description = foundkey.descr
                If Len(temptableinfo.Description) > maxwidth Then maxwidth = Len(temptableinfo.Description)
                temptableinfo.symbol = ""
                temptableinfo.symbollayer = foundkey.layer2d
                If foundkey.symname <> "" And foundkey.symname <> "<none>" Then
                    temptableinfo.symbol = foundkey.symname
                    temptableinfo.symbollayer = foundkey.symlayer
                Else
                    If foundkey.pointstyle <> "surveypoint" Then
                        temptableinfo.symbol = foundkey.pointstyle
                    Else
                        temptableinfo.symbol = "surveypoint"
                    End If
                End If
                ' If the symbol block is missing, the user is warned and the row falls back to
                ' "surveypoint". Cancel leaves the whole sub, so no table is drawn.
                If Not blockarraylist.Contains(UCase(temptableinfo.symbol)) Then
                    response = MsgBox("The Symbol  " & temptableinfo.symbol & " does not exist in this drawing," & ControlChars.CrLf & "which is associated with code " & temptableinfo.code, MsgBoxStyle.OkCancel, "Stringer Legend") : temptableinfo.symbol = "surveypoint"
                    If response = DialogResult.Cancel Then Exit Sub
                End If
                temptableinfo.linelayer = foundkey.layer2d
                tableinfo.Add(curcodeonly, temptableinfo)
            End If
        Next
        If tableinfo.Count > 0 Then
            If whichtype = 0 Then
                base_acad_table()
            Else
                legend_acad_table()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Draws the legend as separate entities: code and description text, a symbol insert and a
    ''' 20-unit sample line per row, sorted by key.
    ''' </summary>
    Sub base_acad_table()
        Dim vpt As Object
        Dim col2(2), col3(2), col4(2), col5(2) As Double
        Dim newtext As AcadText
        Dim newline As AcadLine
        Dim newtable As AcadTable
        Dim newacadpoint As AcadBlockReference
        Dim blkRec As AcadBlock
        Dim ordered = From entry In tableinfo Order By entry.Key Select entry
        Dim ordertableinfo = ordered.ToDictionary(Function(pair) pair.Key, Function(pair) pair.Value)
        CreateLayer("legend", 7)
        vpt = app.ActiveDocument.Utility.GetPoint(, "Indicate Top Left of Table")
        col1(0) = vpt(0) : col1(1) = vpt(1)
        ' Column x offsets from the picked point are 0, 24, 74, 99 and 119; the sample line runs
        ' from `col4` to `col5`.
        col2(0) = col1(0) + 24
        col3(0) = col2(0) + 50
        col4(0) = col3(0) + 25
        col5(0) = col4(0) + 20
        newtext = app.ActiveDocument.ModelSpace.AddText("LEGEND", col1, 2)
        newtext.Layer = "legend"
        diffy = 0
        For Each temptableinfo In ordertableinfo.Values
            ' Rows step down 5 units, plus half the previous symbol's height above 2. Example: a
            ' previous height of 6 lowers the row by 5 + (6-2)/2 = 7.
            If diffy > 2.5 Then
                col1(1) = col1(1) - 5 - (diffy - 2) / 2
            Else
                col1(1) = col1(1) - 5
            End If
            ' Reset so that a row without a symbol does not add extra spacing to the next row.
            diffy = 1
            ' Symbol and line are placed 1 unit above the text baseline, roughly centring them on
            ' the 2-unit text.
            col2(1) = col1(1) : col3(1) = col1(1) + 1 : col4(1) = col1(1) + 1 : col5(1) = col1(1) + 1
            newtext = app.ActiveDocument.ModelSpace.AddText(temptableinfo.code, col1, 2)
            newtext.Layer = "legend"
            newtext = app.ActiveDocument.ModelSpace.AddText(temptableinfo.Description, col2, 2)
            Dim objBlk As AcadBlocks
            objBlk = app.ActiveDocument.Blocks
            newtext.Layer = "legend"
            If Len(temptableinfo.symbol) > 0 Then
                Try
                    NEWBLOCK = app.ActiveDocument.ModelSpace.InsertBlock(col3, temptableinfo.symbol, 1, 1, 1, 0)

                    NEWBLOCK.GetBoundingBox(bbpt1, bbpt2)
                    diffy = Math.Abs(bbpt2(1) - bbpt1(1))
                    ' Survey point blocks get label values in their attributes, which are then
                    ' hidden. They keep their inserted scale and layer and are only dropped when
                    ' their height is out of range.
                    If InStr(temptableinfo.symbol, "surveypoint", CompareMethod.Text) > 0 Then
                        add_attribute_data_for_table(NEWBLOCK)
                        If diffy < 1 / 1000 Or diffy > 100 Then
                            MsgBox("There is a problem with the block " & temptableinfo.symbol & ControlChars.CrLf & "and it can not be displayed in the legend.")
                            NEWBLOCK.Delete() : diffy = 2
                        End If
                    Else
                        ' Heights under 0.001 or over 100 are treated as unusable; the insert is
                        ' deleted and spacing falls back to 2.
                        If diffy < 1 / 1000 Or diffy > 100 Then
                            MsgBox("There is a problem with the Symbol " & temptableinfo.symbol & ControlChars.CrLf & "and it can not be displayed in the legend.")
                            NEWBLOCK.Delete() : diffy = 2
                        Else
                            ' Small symbols are enlarged uniformly to a height of 2. Example: a
                            ' height of 0.5 gets scale 4.
                            If diffy < 2 Then NEWBLOCK.XScaleFactor = 2 / diffy : NEWBLOCK.YScaleFactor = NEWBLOCK.XScaleFactor
                            NEWBLOCK.Layer = temptableinfo.symbollayer
                        End If
                    End If
                Catch
                    MsgBox("There is a problem with Symbol  " & temptableinfo.symbol)
                End Try
            End If

            If Len(temptableinfo.linelayer) > 0 Then
                CreateLayer(temptableinfo.linelayer, 7)
                newline = app.ActiveDocument.ModelSpace.AddLine(col4, col5)
                newline.Layer = temptableinfo.linelayer
                newline.LinetypeScale = 1
            End If
            app.ActiveDocument.Application.ZoomExtents()
        Next
    End Sub

    ''' <summary>
    ''' Builds the legend as a table with a title row, a header row, then one row per entry from row
    ''' 2 on. Columns hold code, description, symbol block and a line-style block.
    ''' </summary>
    Sub legend_acad_table()

        Dim newtable As AcadTable
        Dim ordered = From entry In tableinfo Order By entry.Key Select entry
        Dim ordertableinfo = ordered.ToDictionary(Function(pair) pair.Key, Function(pair) pair.Value)

        vpt = app.ActiveDocument.Utility.GetPoint(, "Indicate Top Left of Table")
        col1(0) = vpt(0) : col1(1) = vpt(1)

        ' The table is created with `tableinfo.Count` + 2 rows and 4 columns; the column widths
        ' are set again below.
        newtable = app.ActiveDocument.ModelSpace.AddTable(col1, tableinfo.Count + 2, 4, 4, 140)
        Dim blkRec As AcadBlock, newscale As Double
        CreateLayer("legend", 7)
        newtable.Layer = "LEGEND"
        newtable.SetCellTextHeight(0, 0, 3.2)
        For j = 0 To 3
            newtable.SetCellAlignment(1, j, BricscadDb.AcCellAlignment.acMiddleCenter)
            newtable.SetCellTextHeight(1, j, 2.2)
        Next
        newtable.SetText(0, 0, "Survey Code Legend")
        newtable.SetText(1, 0, "Code")
        newtable.SetText(1, 1, "Description")
        newtable.SetText(1, 2, "Sym")
        newtable.SetText(1, 3, "Line Style")
        newtable.SetColumnWidth(0, 20)
        newtable.SetColumnWidth(1, 40)
        newtable.SetColumnWidth(2, 20)
        newtable.SetColumnWidth(3, 60)
        newtable.SetRowHeight(1, 5)
        i = -1
        For Each temptableinfo In ordertableinfo.Values
            i += 1
            For j = 0 To 3
                newtable.SetCellAlignment(i + 2, j, BricscadDb.AcCellAlignment.acMiddleCenter)
                newtable.SetCellTextHeight(i + 2, j, 2.2)
            Next
            newtable.SetText(i + 2, 0, temptableinfo.code)
            newtable.SetText(i + 2, 1, temptableinfo.Description)
            If Len(temptableinfo.symbol) > 0 Then
                NEWBLOCK = Nothing
                Try
                    ' Looked up before insertion, so a missing block throws into Catch before
                    ' anything is inserted.
                    blkRec = app.ActiveDocument.Blocks.Item(temptableinfo.symbol)

                    ' The temporary insert is used only to measure height and is deleted once the
                    ' scale is known.
                    NEWBLOCK = app.ActiveDocument.ModelSpace.InsertBlock(col1, temptableinfo.symbol, 1, 1, 1, 0)
                    newscale = 1
                    If InStr(temptableinfo.symbol, "surveypoint", CompareMethod.Text) > 0 Then
                        add_attribute_data_for_table(NEWBLOCK) : newscale = 2
                    Else
                        NEWBLOCK.GetBoundingBox(bbpt1, bbpt2)
                        diffy = Math.Abs(bbpt2(1) - bbpt1(1))
                        ' Scale lifts the symbol to a height of 2, capped at 5. Example: a height
                        ' of 0.25 gives 8, which is capped to 5; a zero height gives infinity,
                        ' which the cap also turns into 5.
                        If diffy < 2 Then newscale = 2 / diffy Else newscale = 1
                    End If
                    If newscale > 5 Then newscale = 5
                    NEWBLOCK.Delete()
                    newtable.SetCellType(i + 2, 2, BricscadDb.AcCellType.acBlockCell)
                    newtable.SetBlockScale(i + 2, 2, newscale)
                    newtable.SetBlockTableRecordId(i + 2, 2, blkRec.ObjectID, True)
                Catch
                    ' `NEWBLOCK` was cleared before the Try, so only an insert made for this row
                    ' is deleted.
                    If NEWBLOCK IsNot Nothing Then
                        Try : NEWBLOCK.Delete() : Catch : End Try
                    End If
                    MsgBox("There is a problem with Symbol  " & temptableinfo.symbol)
                End Try
            End If
            If Len(temptableinfo.linelayer) > 0 Then
                newtable.SetCellType(i + 2, 3, BricscadDb.AcCellType.acBlockCell)
                ' Each layer's line block is made once by `CreateLineBlock` and shared by later
                ' rows with the same layer.
                newtable.SetBlockTableRecordId(i + 2, 3, CreateLineBlock(temptableinfo.linelayer).ObjectID, False)
                newtable.SetBlockScale(i + 2, 3, 1)
            End If
            newtable.SetRowHeight(i + 2, 3)
        Next

    End Sub
    ''' <summary>
    ''' One legend row: code and Description are the text columns, symbol is a block name (empty for
    ''' none), and linelayer is empty when no line sample is drawn.
    ''' </summary>
    Structure tabledata
        Dim code, linelayer, symbollayer, symbol, Description As String
    End Structure

    ''' <summary>
    ''' Fills known attribute tags with short labels and hides every attribute; `Option Compare
    ''' Text` makes the tag matching ignore case.
    ''' </summary>
    Private Sub add_attribute_data_for_table(ByRef newacadpoint As AcadBlockReference)
        Dim newarr As Object = newacadpoint.GetAttributes(), arrelem As Long, nwval As String = "0.000"

        For arrelem = 0 To UBound(newarr)
            Select Case newarr(arrelem).TagString
                Case "Description" : newarr(arrelem).textString = "Descr."
                Case "POINT_number" : newarr(arrelem).textString = "Pt Num"
                Case "Elevation" : newarr(arrelem).textString = "Elev"
                Case "True_Elevation" : newarr(arrelem).textString = "True Elev"
                Case "contourable" : newarr(arrelem).textString = "Cont"
                Case "easting" : newarr(arrelem).textString = "E"
                Case "northing" : newarr(arrelem).textString = "N"
            End Select
            newarr(arrelem).invisible = True
        Next
    End Sub

    ''' <summary>
    ''' Returns the block named from "StringerLineBlock_" and the layer, creating it on first use.
    ''' It holds a 40-unit horizontal line on that layer, centred on the block's base point at
    ''' `col1`.
    ''' </summary>
    Function CreateLineBlock(ByRef linelayer As String) As AcadBlock
        ' A failed lookup leaves `blkRec` as Nothing instead of raising, and that is what triggers
        ' creation below.
        On Error Resume Next
        Dim blkRec As AcadBlock = app.ActiveDocument.Blocks.Item("StringerLineBlock_" & linelayer)
        Dim newline As AcadLine
        Dim linestart(2), lineend(2) As Double

        If blkRec Is Nothing Then
            linestart(0) = col1(0) - 20 : linestart(1) = col1(1)
            lineend(0) = col1(0) + 20 : lineend(1) = col1(1)

            blkRec = app.ActiveDocument.Blocks.Add(col1, "StringerLineBlock_" & linelayer)
            newline = blkRec.AddLine(linestart, lineend) : newline.Layer = linelayer
        End If

        Return blkRec
    End Function


End Module

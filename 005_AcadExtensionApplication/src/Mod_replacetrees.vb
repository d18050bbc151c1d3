' Reads a comma-separated tree definition file one line at a time and, for each definition, draws
' tree symbol blocks at matching survey points or lists the definition in a tree view. On each
' line, checktrees runs first so that every block the line names is defined in the drawing,
' loading missing ones from a DWG file. Then either replacetrees inserts symbols at every point
' whose first description word matches the code, or verifytrees adds the code, its blocks and
' their layers to a dialog. The module fields TreeData, ln, inspt, treeblock and TREELAYERS carry
' each line's state between these routines. Option Compare Text makes the = and Right comparisons
' case-insensitive.
Option Compare Text
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput


Module Mod_replacetrees
    ''' <summary>
    ''' The four layer names for one definition line: the base tree block, the trunk block, the
    ''' spread block and the 3D block.
    ''' </summary>
    Structure STR_TREELAYERS
        Dim BASETREE As String
        Dim TRUNK As String
        Dim SPREAD As String
        Dim TREE_3D As String
    End Structure
    Private TREELAYERS As STR_TREELAYERS
    ''' <summary>
    ''' Split fields of the current line: index 0 is the point code, 1 to 4 are block names (base,
    ''' trunk, spread, 3D) and 5 to 8 are optional layer names.
    ''' </summary>
    Private TreeData
    ''' <summary>
    ''' Insertion point shared by the routines; checktrees zeroes it for its temporary inserts, so
    ''' replacetrees fills it again for each point.
    ''' </summary>
    Dim inspt(2) As Double
    Private blockexists As Boolean
    Private treeblock As BricscadDb.AcadBlockReference
    Private ln As String

    ''' <summary>
    ''' For every definition line, scans all points and inserts one to three symbols per match, then
    ''' stores the new block handles as xdata on the point's block reference.
    ''' </summary>
    Sub replacetrees()
        ' This handler covers only reading the drawing scale; label 1 falls back to a scale of 1
        ' and resumes.
        On Error GoTo 1
        Dim xd_Type() As Int16
        Dim xd_Data() As Object
        Dim BlockX As Int16, pline1 As Integer
        Dim adesc
        Dim treesize As Integer
        Dim tscale As Double
        Dim Tree_cnt As Integer

        tscale = Stringer.currentscale
        getbasefolder()
        ' From here on, any error jumps to label 2, which closes the file and reports the error.
        On Error GoTo 2
        FileOpen(1, StringerData & "treeinfo.dat", OpenMode.Input)
        Tree_cnt = 0
        Do While Not EOF(1)
            ln = LineInput(1)
            ' For example "TR,BASE,TRUNK,SPREAD,TREE3D,VEG" splits into six fields, so UBound is 5
            ' and the one-layer case applies.
            TreeData = Split(ln, ",")
            ' Must run before any insert, because InsertBlock by name needs the block definition
            ' to be present in the drawing.
            checktrees()
            treesize = Len(TreeData(0))
            ' Every point is tested against every line, so a code that appears on two lines gets
            ' symbols from both.
            For Each aecpoint In all_pointsarray.Values.ToList
                If Len(aecpoint.Rawdescription) > 0 Then
                    ' The first word is the code; any following words are numeric sizes used as
                    ' scale factors.
                    adesc = Trim(aecpoint.Rawdescription).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                    ' Drops everything from the first dot onward, so "TR.5" matches code "TR"; a
                    ' leading dot is kept because InStr must exceed 1.
                    If InStr(adesc(0), ".") > 1 Then adesc(0) = Left(adesc(0), InStr(adesc(0), ".") - 1)
                    If adesc(0) = TreeData(0) Then
                        Tree_cnt = Tree_cnt + 1
                        ' The field count picks the layer mapping; any other count leaves
                        ' TREELAYERS as it was for the previous match.
                        Select Case UBound(TreeData)
                            Case 4  'blocks with no specific layers - layers taken from the point layer
                                Dim lname As String
                                ' A point on layer "OAK_PT" gives "OAK_SYM", a layer "TREES" gives
                                ' "TREES_SYM" and an empty layer gives "TREE_SYM"; the 3D layer
                                ' then becomes "OAK_SYM3D", and so on.
                                If Right(aecpoint.blockref.Layer, 3) = "_PT" Then
                                    lname = Replace(aecpoint.blockref.Layer, "_PT", "_SYM")
                                Else
                                    If aecpoint.blockref.Layer = "" Then
                                        lname = "TREE_SYM"
                                    Else
                                        lname = aecpoint.blockref.Layer & "_SYM"
                                    End If
                                End If
                                TREELAYERS.BASETREE = lname
                                TREELAYERS.SPREAD = lname
                                TREELAYERS.TRUNK = lname
                                TREELAYERS.TREE_3D = Replace(lname, "_SYM", "_SYM3D")
                            Case 5  'blocs with one layer specified
                                TREELAYERS.BASETREE = TreeData(5)
                                TREELAYERS.TRUNK = TREELAYERS.BASETREE
                                TREELAYERS.SPREAD = TREELAYERS.BASETREE
                                TREELAYERS.TREE_3D = TREELAYERS.BASETREE & "_SYM3D"
                            Case 6  'only two layers specified tree and trunk  - tree used for spread and tree 3d
                                TREELAYERS.BASETREE = TreeData(5)
                                TREELAYERS.TRUNK = TreeData(6)
                                TREELAYERS.SPREAD = TREELAYERS.BASETREE
                                TREELAYERS.TREE_3D = TREELAYERS.BASETREE & "_SYM3D"
                            Case 7  'three layer codes specified - tree trunk and spread - tree 3d uses basetree
                                TREELAYERS.BASETREE = TreeData(5)
                                TREELAYERS.TRUNK = TreeData(6)
                                TREELAYERS.SPREAD = TreeData(7)
                                TREELAYERS.TREE_3D = TREELAYERS.BASETREE & "_SYM3D"
                            Case 8  'all four layers specified
                                TREELAYERS.BASETREE = TreeData(5)
                                TREELAYERS.TRUNK = TreeData(6)
                                TREELAYERS.SPREAD = TreeData(7)
                                TREELAYERS.TREE_3D = TreeData(8)
                        End Select
                        ' All four layer names are passed to CreateLayer with 7, even when several
                        ' of them are the same name.
                        CreateLayer(TREELAYERS.BASETREE, 7)
                        CreateLayer(TREELAYERS.TRUNK, 7)
                        CreateLayer(TREELAYERS.SPREAD, 7)
                        CreateLayer(TREELAYERS.TREE_3D, 7)
                        ' Z stays 0 for the 2D symbols; only the 3D block further down is raised
                        ' to the point's elevation.
                        inspt(0) = aecpoint.Easting
                        inspt(1) = aecpoint.Northing
                        inspt(2) = 0.0
                        ' pline1 ends as the count of size words before the last non-numeric word,
                        ' or all of them if none is non-numeric. For example "TR 0.5 3 X" gives 2
                        ' and "TR 0.5 X 3" gives 1. Val returns 0 for text, so a literal 0 also
                        ' counts as non-numeric.
                        pline1 = UBound(adesc)
                        BlockX = pline1
                        For kk = 1 To BlockX
                            If Val(adesc(kk)) = 0 Then
                                pline1 = kk - 1
                            End If
                        Next
                        ' 0 sizes: base block at drawing scale. 1 size: base block scaled by it. 2
                        ' sizes: trunk and spread blocks scaled by the first and second. 3 or
                        ' more: also the 3D block.
                        Select Case pline1
                            Case 0
                                treeblock = App.ActiveDocument.ModelSpace.InsertBlock(inspt, TreeData(1), tscale, tscale, tscale, 0, Reflection.Missing.Value)
                                treeblock.Layer = TREELAYERS.BASETREE
                                ReDim xd_Type(1)
                                ReDim xd_Data(1)
                                ' The xdata starts with group code 1001 and the application name
                                ' STR-TREES; each following 1000 string holds the handle of one
                                ' inserted block, in insertion order.
                                xd_Type(0) = 1001
                                xd_Data(0) = "STR-TREES"
                                xd_Type(1) = 1000
                                xd_Data(1) = treeblock.Handle
                            Case 1
                                ' The base block is scaled uniformly by the first size word, for
                                ' example "TR 2.5" inserts it at 2.5.
                                treeblock = App.ActiveDocument.ModelSpace.InsertBlock(inspt, TreeData(1), Val(adesc(1)), Val(adesc(1)), Val(adesc(1)), 0, Reflection.Missing.Value)
                                treeblock.Layer = TREELAYERS.BASETREE
                                ReDim xd_Type(1)
                                ReDim xd_Data(1)
                                xd_Type(0) = 1001
                                xd_Data(0) = "STR-TREES"
                                xd_Type(1) = 1000
                                xd_Data(1) = treeblock.Handle
                            Case 2
                                ReDim xd_Type(2)
                                ReDim xd_Data(2)
                                xd_Type(0) = 1001
                                xd_Data(0) = "STR-TREES"
                                xd_Type(1) = 1000
                                xd_Type(2) = 1000
                                ' The trunk block uses the first size and the spread block the
                                ' second, for example "TR 0.5 6" gives trunk 0.5 and spread 6.
                                treeblock = App.ActiveDocument.ModelSpace.InsertBlock(inspt, TreeData(2), Val(adesc(1)), Val(adesc(1)), Val(adesc(1)), 0, Reflection.Missing.Value)
                                xd_Data(1) = treeblock.Handle
                                treeblock.Layer = TREELAYERS.TRUNK
                                treeblock = App.ActiveDocument.ModelSpace.InsertBlock(inspt, TreeData(3), Val(adesc(2)), Val(adesc(2)), Val(adesc(2)), 0, Reflection.Missing.Value)
                                xd_Data(2) = treeblock.Handle
                                treeblock.Layer = TREELAYERS.SPREAD
                            Case Is > 2
                                ReDim xd_Type(3)
                                ReDim xd_Data(3)
                                xd_Type(0) = 1001
                                xd_Data(0) = "STR-TREES"
                                xd_Type(1) = 1000
                                xd_Type(2) = 1000
                                xd_Type(3) = 1000
                                treeblock = App.ActiveDocument.ModelSpace.InsertBlock(inspt, TreeData(2), Val(adesc(1)), Val(adesc(1)), Val(adesc(1)), 0, Reflection.Missing.Value)
                                treeblock.Layer = TREELAYERS.TRUNK
                                xd_Data(1) = treeblock.Handle
                                treeblock = App.ActiveDocument.ModelSpace.InsertBlock(inspt, TreeData(3), Val(adesc(2)), Val(adesc(2)), Val(adesc(2)), 0, Reflection.Missing.Value)
                                treeblock.Layer = TREELAYERS.SPREAD
                                xd_Data(2) = treeblock.Handle
                                ' The 3D block alone sits at the point's elevation; the next match
                                ' resets Z to 0.
                                inspt(2) = aecpoint.Elevation
                                ' X and Y are scaled by the spread size and Z by the third size,
                                ' so the 3D block's footprint matches the spread symbol and its
                                ' height is set separately.
                                treeblock = App.ActiveDocument.ModelSpace.InsertBlock(inspt, TreeData(4), Val(adesc(2)), Val(adesc(2)), Val(adesc(3)), 0, Reflection.Missing.Value)
                                treeblock.Layer = TREELAYERS.TREE_3D
                                xd_Data(3) = treeblock.Handle
                        End Select
                        ' Links the point's block reference to the symbols just inserted through
                        ' their handles.
                        aecpoint.blockref.SetXData(xd_Type, xd_Data)
                    End If
                End If
            Next
        Loop
        FileClose(1)
        ' The count is of matching points across all lines, not of blocks inserted.
        If Tree_cnt > 0 Then
            Dim bg = MsgBox("There were " & Tree_cnt & " Trees replaced.",, "Stringer Tree Replace")
        Else
            Dim bgg = MsgBox("There were NO Tree codes that matched your TREEINFO.DAT file.",, "Stringer Tree Replace")
        End If
        Exit Sub
2:
        ' Error path for anything after the scale read; file number 1 is closed so that a later
        ' run can open it again.
        FileClose(1)
        MsgBox("Error with Tree Allocation Symbols " & Err.Description, )
        Exit Sub
1:
        ' Reached only if reading the current scale fails; Resume Next continues with
        ' getbasefolder.
        tscale = 1
        Resume Next
    End Sub

    ''' <summary>
    ''' For each block name in fields 1 to 4, searches the drawing's block table case-insensitively.
    ''' If the name is missing, it inserts "&lt;name&gt;.DWG" at the origin and deletes the
    ''' reference, which leaves the definition in the drawing. If that fails, it retries from the
    ''' data subfolder of StringerData.
    ''' </summary>
    Sub checktrees()
        inspt(0) = 0
        inspt(1) = 0
        inspt(2) = 0
        Dim ct As Integer
        Dim m, blkcnt As Integer
        Dim tBlkDefn As BricscadDb.AcadBlocks
        tBlkDefn = App.ActiveDocument.Blocks
        Dim isexternal As Boolean

        ' Field 0 is the code, so a line with UBound 3 checks only blocks 1 to 3.
        Dim maxAttrCount As Integer = UBound(TreeData) ' check only up to four blocks even if code has more specified
        If maxAttrCount > 4 Then
            maxAttrCount = 4
        End If
        For ct = 1 To maxAttrCount
            blockexists = False
            isexternal = False
            blkcnt = tBlkDefn.Count - 1
            For m = 0 To blkcnt
                If UCase(tBlkDefn.Item(m).Name) = UCase(TreeData(ct)) Then
                    blockexists = True
                    ' Setting m past the count ends the search loop at the first match.
                    m = 100000
                End If
            Next
            ' From here, a failed insert jumps to label 3 instead of ending the routine.
            On Error GoTo 3 ' turn on 

            If Not blockexists Then
                ' If this insert fails, label 3 sets isexternal and Resume Next continues at the
                ' next statement, so the Delete is skipped and the data-folder retry below runs.
                treeblock = App.ActiveDocument.ModelSpace.InsertBlock(inspt, TreeData(ct) & ".DWG", 1, 1, 1, 0, Reflection.Missing.Value)
                If Not isexternal Then treeblock.Delete()
                If isexternal Then
                    ' A failure of the retry goes to label 4, which ends checktrees, so block
                    ' names later on this line are not checked.
                    On Error GoTo 4
                    treeblock = App.ActiveDocument.ModelSpace.InsertBlock(inspt, StringerData & "data\" & TreeData(ct) & ".DWG", 1, 1, 1, 0, Reflection.Missing.Value)
                    treeblock.Delete()
                    blockexists = True
                End If
            End If
        Next
        Exit Sub
3:
        ' Marks the name as not found on the search path so the data-folder insert is tried.
        isexternal = True
        blockexists = False
        Err.Clear()
        Resume Next
4:
        ' After this message the routine ends without checking the remaining block names for this
        ' line.
        MsgBox("Tree Symbol " & TreeData(ct) & "  could not be found in Search Path")
    End Sub
    ''' <summary>
    ''' Builds a dialog with a root node "Tree Codes" and one child per code. Each child holds four
    ''' block-name nodes (fields 1 to 4), each with one child showing the layer that block would
    ''' use. A line that raises an error, such as one with fewer than five fields, is reported and
    ''' skipped.
    ''' </summary>
    Sub verifytrees()
        Dim rec As Integer = -1
        getbasefolder()
        FileOpen(1, StringerData & "treeinfo.dat", OpenMode.Input)

        Dim newNode As TreeNode
        Dim newNode1 As TreeNode

        Dim tform As New form_treeinsert_form



        tform.TreeView1.Nodes.Clear()

        Dim node As New TreeNode
        node.Name = "Base001"
        node.Text = "Tree Codes"
        tform.TreeView1.Nodes.Add(node)


        Do While Not EOF(1)
            Try
                ' Read one line from the data file
                ln = LineInput(1)
                TreeData = Split(ln, ",")
                ' Verifying also loads any missing block definitions into the drawing, just as
                ' replacing does.
                checktrees()
                Dim treesize = Len(TreeData(0))
                tform.TreeView1.SelectedNode = node
                newNode = New TreeNode

                ' No point is involved here, so the no-layer case shows fixed TREE_SYM names
                ' instead of names derived from a point layer.
                Select Case UBound(TreeData)
                    Case 4  'blocks with no specific layers - tree_sym  , symbols & syms3d
                        TREELAYERS.BASETREE = "TREE_SYM"
                        TREELAYERS.SPREAD = "TREE_SYM"
                        TREELAYERS.TREE_3D = "TREE_SYM3D"
                        TREELAYERS.TRUNK = "TREE_SYM"
                    Case 5  'blocs with one layer specified
                        TREELAYERS.BASETREE = TreeData(5)
                        TREELAYERS.TRUNK = TREELAYERS.BASETREE
                        TREELAYERS.SPREAD = TREELAYERS.BASETREE
                        TREELAYERS.TREE_3D = TREELAYERS.BASETREE & "_SYM3D"
                    Case 6  'only two layers specified tree and trunk  - tree used for spread and tree 3d
                        TREELAYERS.BASETREE = TreeData(5)
                        TREELAYERS.TRUNK = TreeData(6)
                        TREELAYERS.SPREAD = TREELAYERS.BASETREE
                        TREELAYERS.TREE_3D = TREELAYERS.BASETREE & "_SYM3D"
                    Case 7  'three layer codes specified - tree trunk and spread - tree 3d uses basetree
                        TREELAYERS.BASETREE = TreeData(5)
                        TREELAYERS.TRUNK = TreeData(6)
                        TREELAYERS.SPREAD = TreeData(7)
                        TREELAYERS.TREE_3D = TREELAYERS.BASETREE & "_SYM3D"
                    Case 8  'all four layers specified
                        TREELAYERS.BASETREE = TreeData(5)
                        TREELAYERS.TRUNK = TreeData(6)
                        TREELAYERS.SPREAD = TreeData(7)
                        TREELAYERS.TREE_3D = TreeData(8)
                End Select

                newNode.Text = "Code " & TreeData(0)
                newNode.Name = TreeData(0)


                ' SelectedNode was set to the root at the top of this iteration, and the root's
                ' index is 0, so each code node goes directly under the root.
                If tform.TreeView1.SelectedNode.Index = 0 Then tform.TreeView1.SelectedNode.Nodes.Add(newNode)

                ' SelectedNode acts as a cursor: a block node is added under the code node, the
                ' cursor moves to it for its layer node, then returns to the code node for the
                ' next block.
                tform.TreeView1.SelectedNode = newNode
                newNode1 = New TreeNode
                Dim thisnode As TreeNode
                thisnode = New TreeNode
                thisnode.Name = "Code" & TreeData(0)
                thisnode.Text = TreeData(1)
                tform.TreeView1.SelectedNode.Nodes.Add(thisnode)
                tform.TreeView1.SelectedNode = thisnode
                newNode1 = New TreeNode
                newNode1.Name = "Code" & TreeData(0)
                newNode1.Text = TREELAYERS.BASETREE
                tform.TreeView1.SelectedNode.Nodes.Add(newNode1)
                tform.TreeView1.SelectedNode = newNode
                thisnode = New TreeNode
                thisnode.Name = "Code" & TreeData(0)
                thisnode.Text = TreeData(2)
                tform.TreeView1.SelectedNode.Nodes.Add(thisnode)
                tform.TreeView1.SelectedNode = thisnode
                newNode1 = New TreeNode
                newNode1.Name = "Code" & TreeData(0)
                newNode1.Text = TREELAYERS.TRUNK
                tform.TreeView1.SelectedNode.Nodes.Add(newNode1)
                tform.TreeView1.SelectedNode = newNode
                thisnode = New TreeNode
                thisnode.Name = "Code" & TreeData(0)
                thisnode.Text = TreeData(3)
                tform.TreeView1.SelectedNode.Nodes.Add(thisnode)
                tform.TreeView1.SelectedNode = thisnode
                newNode1 = New TreeNode
                newNode1.Name = "Code" & TreeData(0)
                newNode1.Text = TREELAYERS.SPREAD
                tform.TreeView1.SelectedNode.Nodes.Add(newNode1)
                tform.TreeView1.SelectedNode = newNode
                thisnode = New TreeNode
                thisnode.Name = "Code" & TreeData(0)
                thisnode.Text = TreeData(4)
                tform.TreeView1.SelectedNode.Nodes.Add(thisnode)
                tform.TreeView1.SelectedNode = thisnode
                newNode1 = New TreeNode
                newNode1.Name = "Code" & TreeData(0)
                newNode1.Text = TREELAYERS.TREE_3D
                tform.TreeView1.SelectedNode.Nodes.Add(newNode1)

            Catch ex As Exception
                ' Show error description 
                MsgBox(ex.Message())

            End Try
        Loop
        FileClose(1)
        ' The root is found by its Name key, "Base001".
        tform.TreeView1.Nodes("Base001").Expand()
        ' The dialog is modal, so Dispose runs only after the user closes it.
        Bricscad.ApplicationServices.Application.ShowModalDialog(tform)
        tform.Dispose()
    End Sub


End Module

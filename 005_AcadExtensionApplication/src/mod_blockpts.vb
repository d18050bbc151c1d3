' Reads survey-point block references from the active BricsCAD drawing and turns their attribute
' values into SA_POINTS.surveypoint records. The whole-drawing scan get_all_blockpts clears and
' refills the shared all_pointsarray dictionary, keyed by point number, and then calls
' get_all_CSDblockpts to add a second kind of point insert. Both scans give a zero or repeated
' number the next free number from 200000 upward and write it back into the block's attribute. The
' routines that take an on-screen pick either fill pointsarray or return records built by
' assigndata, and the point-style routines read attribute definitions into all_point_styles and
' block_styles. Every selection routine deletes and recreates the selection set named "SSET" and
' keeps it in app_select, so each call replaces the previous selection.
Option Compare Text
Imports Bricscad.ApplicationServices

Imports Bricscad.Runtime

Imports BricscadApp

Imports BricscadDb

Module mod_blockpts

    ''' <summary>
    ''' Set by SELECTPT from the picked point, and reset to Nothing and "" when the pick raises an
    ''' error.
    ''' </summary>
    Public curpointnumber As Integer
    Public curarraynum As Integer
    Public pointtextcode As String
    ''' <summary>
    ''' Holds point numbers after getblockpts or GETnumberC3DPTS, but block reference objects after
    ''' getblockpts_block; each of these routines replaces it with a new list.
    ''' </summary>
    Public pointsarray As ArrayList
    Public lastobjectmodified_is_surveypoint As Boolean
    ''' <summary>
    ''' Keyed by point number. get_all_CSDblockpts sets it to Nothing when no point is found at all,
    ''' so readers must check for Nothing first.
    ''' </summary>
    Public all_pointsarray As New Dictionary(Of Long, SA_POINTS.surveypoint)
    ''' <summary>
    ''' Keys are upper-cased block names; values are lists of Survey_point_blockattributes built by
    ''' get_all_point_styles.
    ''' </summary>
    Public all_point_styles As New Dictionary(Of String, ArrayList)
    ''' <summary>
    ''' Keys are block names as stored in the drawing; values are lists of point_style_att built by
    ''' extract_attributes.
    ''' </summary>
    Public block_styles As New Dictionary(Of String, ArrayList)
    ''' <summary>
    ''' extract_attributes replaces this list on every call, so each block_styles entry gets its own
    ''' list rather than a shared one.
    ''' </summary>
    Private point_style_attributes As New ArrayList
    ''' <summary>
    ''' One entry per attribute definition. attribute_FORMAT receives the definition's default text
    ''' string.
    ''' </summary>
    Public Structure Survey_point_blockattributes
        Dim attribute_tag As String
        Dim attribute_prompt As String
        Dim attribute_visibility As Boolean
        Dim attribute_default As String
        Dim attribute_FORMAT As String
    End Structure
    ''' <summary>
    ''' Layout of one attribute definition. The angle is in degrees, and justification is 1 for
    ''' left-aligned text and -1 for any other alignment.
    ''' </summary>
    Public Structure point_style_att
        Dim attributename As String
        Dim insertion_x As Double
        Dim insertion_y As Double
        Dim angle As Double
        Dim justification As Short
        Dim textstring As String
        Dim textheight As Double
        Dim numdecimals As Short
        Dim layer As String
        Dim invisible As Boolean
    End Structure
    Private currentblock As AcadBlock

    ''' <summary>
    ''' Block names in a drawing are unique, so each "surveypoint…" definition adds exactly one key.
    ''' Option Compare Text makes the prefix test match any letter case, such as "SurveyPoint2".
    ''' </summary>
    Private Sub assign_blocks_to_dictionary()
        Block_styles.Clear()
        For Each currentblock In App.ActiveDocument.Blocks
            If Left(currentblock.Name, 11) = "surveypoint" Then
                block_styles.Add(currentblock.Name, extract_attributes(currentblock))
            End If
        Next

    End Sub
    ''' <summary>
    ''' Walks the entities of the block definition and keeps only the attribute definitions, in the
    ''' order the definition holds them.
    ''' </summary>
    Private Function extract_attributes(ByVal currentblock As AcadBlock) As ArrayList
        Dim ablock_attribute As AcadAttribute
        Dim att_info As point_style_att
        Point_style_attributes = New ArrayList
        For Each ablockref In currentblock
            If ablockref.objectname = "AcDbAttributeDefinition" Then
                att_info = New point_style_att
                ablock_attribute = ablockref
                att_info.attributename = ablock_attribute.TagString
                att_info.layer = ablock_attribute.Layer

                ' Rotation is stored in radians; for example, π/2 becomes 90 degrees.
                att_info.angle = ablock_attribute.Rotation * 180 / Math.PI
                att_info.textstring = ablock_attribute.PromptString
                att_info.textheight = ablock_attribute.Height
                ' The decimal count is fixed at 2 and is not read from the definition.
                att_info.numdecimals = 2
                ' Left-aligned text is placed by InsertionPoint. For any other alignment the
                ' anchor is TextAlignmentPoint, so justification -1 marks that the stored
                ' coordinates are that point.
                Select Case ablock_attribute.Alignment
                    Case AcAlignment.acAlignmentLeft
                        att_info.justification = 1
                        att_info.insertion_x = ablock_attribute.InsertionPoint(0)
                        att_info.insertion_y = ablock_attribute.InsertionPoint(1)
                    Case Else
                        att_info.justification = -1
                        att_info.insertion_x = ablock_attribute.TextAlignmentPoint(0)
                        att_info.insertion_y = ablock_attribute.TextAlignmentPoint(1)

                End Select


                att_info.invisible = ablock_attribute.Invisible
                Point_style_attributes.Add(att_info)
            End If
        Next

        Return point_style_attributes
    End Function
    ''' <summary>
    ''' Prompts the user to pick, then collects the integer value of each picked block's
    ''' Point_Number attribute into a new pointsarray.
    ''' </summary>
    Public Sub getblockpts()
        Dim b As Object
        Dim objs As AcadBlockReference
        Dim atts As Object
        Dim z As Integer
        Dim fs(1) As Short
        Dim vs(1) As Object
        ' Filter pairs are DXF group codes: group 0 = entity type INSERT, and group 2 = block name
        ' matched by the wildcard "surveypoint*".
        fs(0) = 0

        vs(0) = "INSERT"
        fs(1) = 2

        vs(1) = "surveypoint*"
        ' Item raises when no "SSET" exists, and Err.Number shows whether an old set has to be
        ' deleted before Add can reuse the name. Resume Next stays in force, so a later failing
        ' statement is silently skipped.
        On Error Resume Next
        Err.Clear()
        app_select = App.ActiveDocument.SelectionSets.Item("SSET")
        If Err.Number = 0 Then App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        app_select = App.ActiveDocument.SelectionSets.Add("SSET")
        app_select.SelectOnScreen(fs, vs)
        pointsarray = New ArrayList
        For b = 0 To app_select.Count - 1
            objs = app_select.Item(b)
            atts = objs.GetAttributes
            For z = 0 To UBound(atts)
                Select Case atts(z).TagString
                    Case "Point_Number"
                        ' CInt raises on non-numeric text, and with Resume Next that point is then
                        ' left out of the list.
                        pointsarray.Add(CInt(atts(z).textString))
                    Case Else


                End Select
            Next

        Next
    End Sub
    ''' <summary>
    ''' Same pick and filter as getblockpts, but stores the block reference objects themselves in
    ''' pointsarray.
    ''' </summary>
    Public Sub getblockpts_block()
        Dim b As Object
        Dim objs As AcadBlockReference
        Dim fs(1) As Short
        Dim vs(1) As Object
        fs(0) = 0

        vs(0) = "INSERT"
        fs(1) = 2

        vs(1) = "surveypoint*"
        On Error Resume Next
        Err.Clear()
        app_select = App.ActiveDocument.SelectionSets.Item("SSET")
        If Err.Number = 0 Then App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        app_select = App.ActiveDocument.SelectionSets.Add("SSET")
        app_select.SelectOnScreen(fs, vs)
        pointsarray = New ArrayList
        For b = 0 To app_select.Count - 1
            objs = app_select.Item(b)
            pointsarray.Add(objs)
        Next


    End Sub
    ''' <summary>
    ''' Returns a new list with one assigndata record per picked block and leaves pointsarray
    ''' unchanged.
    ''' </summary>
    Public Function getsomepointsonly() As ArrayList
        Dim b As Object
        Dim objs As AcadBlockReference
        Dim fs(1) As Short
        Dim vs(1) As Object
        Dim SOME_POINTS As New ArrayList
        fs(0) = 0

        vs(0) = "INSERT"
        fs(1) = 2

        vs(1) = "surveypoint*"
        On Error Resume Next
        Err.Clear()
        app_select = App.ActiveDocument.SelectionSets.Item("SSET")
        If Err.Number = 0 Then App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        app_select = App.ActiveDocument.SelectionSets.Add("SSET")
        app_select.SelectOnScreen(fs, vs)

        For b = 0 To app_select.Count - 1
            objs = app_select.Item(b)
            SOME_POINTS.Add(assigndata(objs))
        Next
        Return SOME_POINTS
    End Function
    ''' <summary>
    ''' For every block definition whose name starts with "surveypoint", records each attribute
    ''' definition's tag, prompt, invisibility and default text under the upper-cased block name.
    ''' </summary>
    Public Sub get_all_point_styles()
        all_point_styles = New Dictionary(Of String, ArrayList)
        Dim att_info As Survey_point_blockattributes
        Dim point_style_attributes As ArrayList
        Dim ablock_Attribute As AcadAttribute
        Dim blockID As String
        Dim BLOCKREF As AcadBlock

        For Each BLOCKREF In App.ActiveDocument.Blocks
            If Left(BLOCKREF.Name, 11) = "surveypoint" Then
                ' VB names are case-insensitive, so this assigns the local declared above, not the
                ' module-level field.
                Point_style_attributes = New ArrayList
                For Each ABLOCKREF In BLOCKREF
                    ' A failure reading one entity skips only that entity; the rest of the block
                    ' is still read.
                    Try
                        If ABLOCKREF.objectname = "AcDbAttributeDefinition" Then
                            ablock_Attribute = ABLOCKREF
                            att_info.attribute_tag = ablock_Attribute.tagString
                            att_info.attribute_prompt = ablock_Attribute.PromptString
                            att_info.attribute_visibility = ablock_Attribute.invisible
                            att_info.attribute_FORMAT = ablock_Attribute.TextString

                            ' att_info is a structure, so Add stores a copy, and reusing the
                            ' variable on later passes leaves earlier entries unchanged.
                            Point_style_attributes.Add(att_info)


                        End If
                    Catch
                    End Try
                Next
                all_point_styles.Add(UCase(BLOCKREF.Name), Point_style_attributes)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Full rebuild: refreshes both style dictionaries and clears all_pointsarray. It then scans
    ''' every "surveypoint*" insert in the drawing without prompting, adds the points found by
    ''' get_all_CSDblockpts, and finally sets numberofxpts.
    ''' </summary>
    Public Sub get_all_blockpts()
        get_all_point_styles()
        assign_blocks_to_dictionary()
        ' GETnumberC3DPTS calls this rebuild only while this flag is True.
        somethinghasbeenerased = False
        Dim b As Object
        Dim objs As AcadBlockReference
        Dim atts As Object
        Dim z As Integer
        Dim fs(1) As Short
        Dim vs(1) As Object
        If all_pointsarray Is Nothing Then
            all_pointsarray = New Dictionary(Of Long, SA_POINTS.surveypoint)
        Else
            all_pointsarray.Clear()
        End If

        fs(0) = 0

        vs(0) = "INSERT"
        fs(1) = 2

        vs(1) = "surveypoint*"
        Try
            ' Delete raises when no "SSET" exists; the empty Catch ignores that.
            App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        Catch

        End Try
        app_select = App.ActiveDocument.SelectionSets.Add("SSET")
        ' acSelectionSetAll applies the same filter to the whole drawing with no user interaction.
        app_select.Select(AcSelect.acSelectionSetAll, , , fs, vs)

        Dim number_of_points As Integer = app_select.Count()
        Dim the_x, the_y As Object
        ' Candidate for replacement numbers, kept across all blocks in this scan. If 200000 is
        ' already taken, the next duplicate gets 200001.
        Dim nextnumber As Long = 200000
        Dim there_is_a_re_use_of_a_point_number As Boolean = False
        If number_of_points > 0 Then
            For b = 0 To number_of_points - 1
                there_is_a_re_use_of_a_point_number = False
                objs = app_select.Item(b)
                Dim curpoint As SA_POINTS.surveypoint
                curpoint = New SA_POINTS.surveypoint
                ' Reads the XData registered under "STR-SYMBOL". When its values run to index 2,
                ' the third value becomes the symbol rotation.
                objs.GetXData("STR-SYMBOL", the_x, the_y)
                ' -999 marks an unset rotation or elevation throughout this module.
                curpoint.SymbolRotation = -999
                ' XData with fewer than three values falls back to the block's own rotation; no
                ' XData at all leaves -999.
                If IsArray(the_y) Then
                    If UBound(the_y) > 1 Then
                        curpoint.SymbolRotation = the_y(2)
                    Else
                        curpoint.SymbolRotation = objs.Rotation
                    End If
                End If


                ' A block whose attributes cannot be read is skipped, and the scan goes on with the
                ' next block.
                Try
                    atts = objs.GetAttributes
                Catch

                    Continue For
                End Try

                curpoint.Easting = objs.InsertionPoint(0)
                curpoint.Northing = objs.InsertionPoint(1)
                curpoint.Blockref = objs
                curpoint.entityid = objs.ObjectID
                curpoint.Elevation = -999
                curpoint.True_Elevation = -999
                curpoint.pointstyleblock = objs.Name
                For z = 0 To UBound(atts)
                    Try

                        Select Case atts(z).TagString
                            Case "Point_Number"
                                ' A non-numeric or blank number stops reading this block's
                                ' attributes, and the flag then keeps the block out of
                                ' all_pointsarray.
                                If IsNumeric(atts(z).textString) Then
                                    curpoint.Number = Val(atts(z).textString)
                                Else
                                    there_is_a_re_use_of_a_point_number = True
                                    Exit For
                                End If
                                ' A number that is zero or already used is replaced and written
                                ' back into the drawing. For example, if two blocks are both
                                ' numbered 15, the second becomes 200000 when that number is free.
                                If all_pointsarray.ContainsKey(curpoint.Number) Or curpoint.Number = 0 Then

                                    While all_pointsarray.ContainsKey(nextnumber)
                                        nextnumber += 1
                                    End While
                                    curpoint.Number = nextnumber
                                    atts(z).textString = CStr(nextnumber)
                                End If
                            Case "Description"
                                curpoint.Rawdescription = UCase(atts(z).textString)

                            Case "num_decimals"
                                curpoint.num_decimals = atts(z).textstring

                            ' Sets both elevations. If an Elevation attribute comes later in the
                            ' attribute order, it overwrites Elevation again.
                            Case "true_Elevation"

                                If atts(z).textString = "" Then
                                    curpoint.True_Elevation = -999
                                Else
                                    curpoint.True_Elevation = Val(atts(z).textString)
                                End If
                                curpoint.Elevation = curpoint.True_Elevation
                            Case "Elevation"
                                If atts(z).textString = "" Then
                                    curpoint.Elevation = -999
                                Else
                                    curpoint.Elevation = Val(atts(z).textString)

                                End If



                        End Select


                    Catch
                    End Try
                Next z
                If there_is_a_re_use_of_a_point_number = False Then
                    ' If only Elevation was given, such as "12.5", the true elevation also becomes
                    ' 12.5.
                    If curpoint.True_Elevation <= -999 Then
                        curpoint.True_Elevation = curpoint.Elevation
                    End If
                    ' The contour flag used below is read from keyrecord after these two calls,
                    ' based on the description.
                    subcheckifstring.Checkifstring(curpoint.Rawdescription)
                    Setkeyrecord(curcodeonly)
                    ' InStr > 1 means the suffix occurs after the first character. "FENCE.U" gives
                    ' 6, so the point is not contourable and keeps its elevation; ".Z" also clears
                    ' the elevation.
                    If InStr(curpoint.rawdescription, ".U", CompareMethod.Text) > 1 Then
                        curpoint.Contourable = 0
                    ElseIf InStr(curpoint.rawdescription, ".Z", CompareMethod.Text) > 1 Then
                        curpoint.Elevation = -999
                        curpoint.Contourable = 0
                    Else
                        curpoint.Contourable = keyrecord.contour
                    End If

                    ' Add raises on a key that already exists; the empty Catch leaves the earlier
                    ' entry in place.
                    Try
                        all_pointsarray.Add(curpoint.Number, curpoint)
                    Catch

                    End Try
                End If

            Next b
            ' This count includes blocks that were skipped. It is overwritten below once the
            ' second scan has run.
            numberofxpts = number_of_points - 1
        Else
            ' With no blocks found, get_all_CSDblockpts creates a fresh dictionary before it adds
            ' its own points.
            all_pointsarray = Nothing
            numberofxpts = -1
        End If
        get_all_CSDblockpts()
        ' Ends as the number of stored points minus one, or 0 when neither scan stored anything.
        If all_pointsarray Is Nothing Then
            numberofxpts = 0
        Else
            numberofxpts = all_pointsarray.Keys.Count - 1
        End If
    End Sub
    ''' <summary>
    ''' Adds INSERTs of any block name that carry XData under the application name in vs(1). It does
    ''' not clear all_pointsarray, so its points join those already found, and it refreshes the
    ''' style dictionaries again.
    ''' </summary>
    Public Sub get_all_CSDblockpts()
        Dim b As Object
        Dim objs As AcadBlockReference
        Dim atts As Object
        Dim z As Integer
        Dim fs(1) As Short
        Dim vs(1) As Object
        get_all_point_styles()
        assign_blocks_to_dictionary()
        somethinghasbeenerased = False

        If all_pointsarray Is Nothing Then
            all_pointsarray = New Dictionary(Of Long, SA_POINTS.surveypoint)
        Else

        End If

        fs(0) = 0

        vs(0) = "INSERT"
        ' Group 1001 filters on the XData application name instead of the block name.
        fs(1) = 1001

        vs(1) = "AJEBCSDCOGOPOINT"
        Try
            App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        Catch

        End Try
        app_select = App.ActiveDocument.SelectionSets.Add("SSET")
        app_select.Select(AcSelect.acSelectionSetAll, , , fs, vs)

        Dim number_of_points As Integer = app_select.Count()
        ' Restarts at 200000, but the ContainsKey loop skips every number the earlier scan has
        ' already used.
        Dim nextnumber As Long = 200000
        Dim there_is_a_re_use_of_a_point_number As Boolean = False
        If number_of_points > 0 Then
            For b = 0 To number_of_points - 1
                there_is_a_re_use_of_a_point_number = False
                objs = app_select.Item(b)
                Dim curpoint As SA_POINTS.surveypoint
                curpoint = New SA_POINTS.surveypoint
                curpoint.SymbolRotation = -999
                atts = objs.GetAttributes
                curpoint.Easting = objs.InsertionPoint(0)
                curpoint.Northing = objs.InsertionPoint(1)
                curpoint.Blockref = objs
                curpoint.entityid = objs.ObjectID
                curpoint.Elevation = -999
                ' Here the true elevation comes from the insertion Z. POINT_HEIGHT replaces it
                ' only when Z is -999 or lower.
                curpoint.True_Elevation = objs.InsertionPoint(2)
                curpoint.pointstyleblock = objs.Name
                For z = 0 To UBound(atts)
                    Try
                        Select Case atts(z).TagString
                            Case "Point_Number"
                                If IsNumeric(atts(z).textString) Then
                                    curpoint.Number = Val(atts(z).textString)
                                Else
                                    there_is_a_re_use_of_a_point_number = True
                                    Exit For
                                End If

                                If all_pointsarray.ContainsKey(curpoint.Number) Or curpoint.Number = 0 Then

                                    While all_pointsarray.ContainsKey(nextnumber)
                                        nextnumber += 1
                                    End While


                                    curpoint.Number = nextnumber
                                    atts(z).textString = CStr(nextnumber)


                                End If
                            ' This kind of block uses the tags POINT_DESCRIPTION and POINT_HEIGHT
                            ' instead of Description and Elevation.
                            Case "POINT_DESCRIPTION"
                                curpoint.Rawdescription = UCase(atts(z).textString)


                            Case "POINT_HEIGHT"

                                If atts(z).textString = "" Then
                                    curpoint.Elevation = -999
                                Else

                                    curpoint.Elevation = Val(atts(z).textString)

                                End If


                        End Select


                    Catch
                    End Try
                Next z
                If there_is_a_re_use_of_a_point_number = False Then
                    If curpoint.True_Elevation <= -999 Then
                        curpoint.True_Elevation = curpoint.Elevation
                    End If
                    subcheckifstring.Checkifstring(curpoint.Rawdescription)
                    Setkeyrecord(curcodeonly)
                    If InStr(curpoint.rawdescription, ".U", CompareMethod.Text) > 1 Then
                        curpoint.Contourable = 0
                    ElseIf InStr(curpoint.rawdescription, ".Z", CompareMethod.Text) > 1 Then
                        curpoint.Elevation = -999
                        curpoint.Contourable = 0
                    Else
                        curpoint.Contourable = keyrecord.contour
                    End If


                    Try
                        all_pointsarray.Add(curpoint.Number, curpoint)
                    Catch

                    End Try
                End If

            Next b
            numberofxpts = all_pointsarray.Keys.Count - 1
        End If
        ' If neither scan stored a point, the dictionary becomes Nothing rather than staying
        ' empty.
        If all_pointsarray.Count = 0 Then
            all_pointsarray = Nothing
        End If


    End Sub
    ''' <summary>
    ''' Rebuilds the points if something was erased, shows form_ptrange modally, and stops when
    ''' PROCEED is False once the dialog has closed. It then lists, in ascending order, the numbers
    ''' in the entered range that exist in all_pointsarray.
    ''' </summary>
    Public Sub GETnumberC3DPTS()
        If somethinghasbeenerased Then
            get_all_blockpts()
        End If
        ' Clears both SA_POINTS collections before the new range is chosen.
        SA_POINTS.POINTS = Nothing
        SA_POINTS.AECPOINTS = Nothing
        On Error Resume Next

        Bricscad.ApplicationServices.Application.ShowModalDialog(form_ptrange)

        On Error Resume Next
        If PROCEED = False Then Exit Sub

        Dim i As Integer
        ' Both ends are inclusive: "10" to "15" checks 10 through 15. If the start is greater than
        ' the end, the loop does not run and pointsarray stays empty.
        Dim startn As Integer = Val(form_ptrange.TB_START.Text)
        Dim endn As Integer = Val(form_ptrange.TB_END.Text)

        Dim k As Integer = -1

        pointsarray = New ArrayList
        For i = startn To endn
            If all_pointsarray.ContainsKey(i) Then
                pointsarray.Add(i)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Keeps prompting until the user picks a block reference whose name starts with "surveypoint".
    ''' It returns that block's assigndata record and copies its number and description into
    ''' curpointnumber and pointtextcode; any other pick shows a message and prompts again.
    ''' </summary>
    Public Function SELECTPT() As SA_POINTS.surveypoint
        Dim myblockRef As AcadBlockReference
        Dim currentselectedentity As AcadObject
        Dim coords As Object

        SELECTPT.Number = Nothing
        Do
            ' Any error raised by GetEntity jumps to oops, which ends the prompt loop.
            On Error GoTo oops
            'sets user input
            App.ActiveDocument.Utility.GetEntity(currentselectedentity, coords, "Select Survey Point : ")

            'checks if the object is a Block Reference
            On Error GoTo 0

            If "AcDbBlockReference" = UCase(currentselectedentity.ObjectName) Then

                ' Creates a Block Reference from the ObjId
                myblockRef = currentselectedentity
                If InStr(myblockRef.Name, "surveypoint", CompareMethod.Text) = 1 Then
                    SELECTPT = assigndata(myblockRef)
                    curpointnumber = SELECTPT.Number
                    pointtextcode = SELECTPT.Rawdescription
                Else
                    MsgBox("Not a Survey Point")
                    Continue Do
                End If

                Exit Do
            Else                  ' if it isn't a Block
                MsgBox("Not a Survey Point")
            End If
        Loop
        Return SELECTPT
' Clears the shared pick results. The function then returns SELECTPT with its number reset.
oops:
        SELECTPT.Number = Nothing
        curpointnumber = Nothing
        pointtextcode = ""
    End Function

    ''' <summary>
    ''' Builds a record from one block's attributes, starting from -999 and "UnAssigned". Option
    ''' Compare Text lets the tag "POINT_number" match "Point_Number".
    ''' </summary>
    Public Function assigndata(ByRef currentblock As AcadBlockReference) As SA_POINTS.surveypoint
        Dim curpoint As SA_POINTS.surveypoint
        curpoint.Number = -999
        curpoint.Rawdescription = "UnAssigned"
        curpoint.Elevation = -999
        curpoint.True_Elevation = -999
        Dim z As Object
        Dim atts As Object = currentblock.GetAttributes
        curpoint.entityid = currentblock.ObjectID
        curpoint.Blockref = currentblock
        For z = 0 To UBound(atts)
            Select Case atts(z).TagString
                Case "POINT_number"
                    curpoint.Number = Val(atts(z).textString)
                    ' Val gives 0 for blank or non-numeric text: "" or "A12" give 0, while "12A"
                    ' gives 12. A zero takes getnextnumber(1), and that number is written back
                    ' into the attribute.
                    If curpoint.Number = 0 Then
                        curpoint.Number = getnextnumber(1)
                        atts(z).textstring = CStr(curpoint.Number)
                    End If
                Case "Description"
                    curpoint.Rawdescription = UCase(atts(z).textString)
                Case "Elevation"
                    If atts(z).textString = "" Then
                        curpoint.Elevation = -999
                    Else
                        ' Elevation is taken only while it is still unset, so a true_Elevation
                        ' read earlier wins. The true elevation then falls back to Elevation if it
                        ' is still unset.
                        If curpoint.Elevation <= -999 Then
                            curpoint.Elevation = Val(atts(z).textString)
                        End If
                        If curpoint.True_Elevation <= -999 Then
                            curpoint.True_Elevation = curpoint.Elevation
                        End If
                    End If

                ' Overwrites both elevations whatever was read before, so it wins over an
                ' Elevation attribute that came earlier.
                Case "true_Elevation"
                    If atts(z).textString = "" Then
                        curpoint.True_Elevation = -999
                    Else
                        curpoint.True_Elevation = Val(atts(z).textString)
                    End If
                    curpoint.Elevation = curpoint.True_Elevation

                Case "Contourable"
                    curpoint.Contourable = Val(atts(z).textString)
                Case "num_decimals"
                    curpoint.num_decimals = Val(atts(z).textstring)

            End Select

        Next z
        Dim blockpos As Object = currentblock.InsertionPoint
        curpoint.Easting = blockpos(0)
        curpoint.Northing = blockpos(1)
        curpoint.Pointstyleblock = currentblock.Name
        Return curpoint
    End Function
    ''' <summary>
    ''' For each picked survey point whose description contains commas, places MText listing every
    ''' part after the first, one per line. For example, "TREE, OAK, 0.5" becomes "OAK" and "0.5" on
    ''' two lines, on the block's layer.
    ''' </summary>
    Public Sub getsomepoints_with_attributes()
        Dim curpt As SA_POINTS.surveypoint
        Dim textsplit() As String
        Dim buffstr As String
        Dim location(2) As Double
        Dim POINTS As New ArrayList
        Dim b As Object
        Dim objs As BricscadDb.AcadBlockReference
        Dim atts As Object
        Dim xx As Integer
        Dim fs(1) As Short
        Dim vs(1) As Object
        fs(0) = 0

        vs(0) = "INSERT"
        fs(1) = 2

        vs(1) = "surveypoint*"
        Try
            App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        Catch

        End Try
        app_select = App.ActiveDocument.SelectionSets.Add("SSET")
        app_select.SelectOnScreen(fs, vs)

        curscale = currentscale()
        ' The text height scales with the drawing: a scale of 0.5 gives a height of 1.1 and an
        ' MText width of 22.
        Dim txtheight As Double = curscale * 2.2
        For b = 0 To app_select.Count - 1
            objs = app_select.Item(b)
            curpt = assigndata(objs)
            textsplit = Split(curpt.Rawdescription, ",")
            If UBound(textsplit) > 0 Then
                buffstr = Trim(textsplit(1))
                For xx = 2 To UBound(textsplit)
                    buffstr = buffstr & vbCrLf & Trim(textsplit(xx))
                Next
                Dim txt As BricscadDb.AcadMText
                ' A failure while creating or styling the text skips that point only.
                Try
                    ' The text sits one text height left of the point; with top-right attachment,
                    ' the text ends there and hangs downward.
                    location(0) = curpt.Easting - txtheight
                    location(1) = curpt.Northing
                    txt = App.ActiveDocument.ModelSpace.AddMText(location, 20 * txtheight, buffstr)
                    txt.InsertionPoint = location
                    txt.Height = txtheight
                    txt.AttachmentPoint = BricscadDb.AcAttachmentPoint.acAttachmentPointTopRight
                    txt.Layer = objs.Layer
                Catch

                End Try

            End If
        Next

    End Sub
End Module

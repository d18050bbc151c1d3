Option Compare Text
Imports Bricscad.ApplicationServices
Imports BricscadDb
Imports BricscadApp
Imports Teigha.Runtime
Imports Teigha.Colors
Imports Teigha
Imports Teigha.DatabaseServices
Imports Teigha.GraphicsSystem
Imports Teigha.Geometry
Imports System.Math
Imports System.IO

Module SA_POINTS
    ''' <summary>
    ''' One survey point as held in memory: coordinates, description, numbering and the block
    ''' reference that draws it. Because it is a Structure, every assignment copies it. A point
    ''' taken out of all_pointsarray and edited must therefore be stored back, as update_attributes
    ''' and Basic_update_attributes do at their end; edits made only to a copy never reach the
    ''' index. Throughout the module, elevations of -999 or less stand for "no elevation".
    ''' </summary>
    Public Structure surveypoint
        Implements IComparable 'make structure sortable
        'key record data
        Public base_pt_id As Long
        Public obs_number As Long
        Public adjusted_bearing As Double
        Public adjusted_distance As Double
        'geodetic attribution
        Public delta_ht As Double
        Public Number As Long
        Public handle As String
        Public orig_number As Long
        Public Easting As Double
        Public Northing As Double
        Public Elevation As Double
        ''' <summary>
        ''' True_elevation is the measured value. update_attributes copies it into Elevation when it
        ''' is above -999 and sets Elevation to -999 for ".Z" descriptions, so Elevation is the
        ''' displayed value and True_elevation the one kept.
        ''' </summary>
        Public True_elevation As Double
        ''' <summary>
        ''' Number of decimals used for displayed elevation and coordinates. update_attributes
        ''' derives it from the block's num_decimals attribute, defaulting to 3, and Format_string
        ''' turns it into a format pattern.
        ''' </summary>
        Public num_decimals As Integer
        ''' <summary>
        ''' Full description text. checkifstring is run on it to choose the key record. ".Z" inside
        ''' it marks the point non-contourable, and ".D", or the text after the first space, feeds
        ''' the &lt;DESCR&gt; placeholder.
        ''' </summary>
        Public Rawdescription As String

        Public pointstyleblock As String
        Public style As String
        ''' <summary>
        ''' Block reference that draws this point. deletepoint and UPDATEPOINT delete through it,
        ''' and update_attributes moves, rescales and rewrites it, so it must refer to a live entity
        ''' before those calls.
        ''' </summary>
        Public blockref As BricscadDb.AcadBlockReference

        Public entityID As Long
        Public contourable As Integer
        Public origin As String
        Public symbolrotation As Single
        Public merotation As Single
        Public aecptnum As String
        Public f1f2_combined As Boolean ' to indicate that spot to it follows are treated as the same point

        ''' <summary>
        ''' Sets both Elevation and True_elevation to z. Every field not passed keeps its default
        ''' (0, False or Nothing), so num_decimals, contourable and handle are filled in later by
        ''' update_attributes or by the caller.
        ''' </summary>
        Public Sub New(ByVal number As Long, ByVal e As Double, ByVal n As Double, ByVal z As Double, ByVal c As String, ByVal ps As String, ByVal h As BricscadDb.AcadBlockReference)
            Me.Number = number
            Me.Easting = e
            Me.Northing = n
            Me.Elevation = z
            Me.True_elevation = z
            Me.pointstyleblock = ps
            Me.Rawdescription = c
            Me.blockref = h
        End Sub

        ''' <summary>
        ''' Orders points by Number alone, so sorting points numbered 12, 3 and 7 yields 3, 7, 12
        ''' whatever their coordinates. Passing an object that is not a surveypoint makes CType
        ''' throw.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            Dim temppoint As surveypoint = CType(obj, surveypoint)
            Return Me.Number.CompareTo(temppoint.Number)
        End Function
    End Structure
    Public aecpoint_object As BricscadDb.AcadObject

    Public newaecpoint As surveypoint 'declare surveypoint type variable

    ''' <summary>
    ''' aecpoint is a module-wide working copy. deletepoint, delduplicate, sortptnumbers, changecase
    ''' and the sort commands each overwrite it before use.
    ''' </summary>
    Public aecpoint As surveypoint 'declare surveypoint type variable
    Public chaecpoint As surveypoint
    'declarations from formerly mod_makepoints
    Public currkey As keyrecord_structure
    Public STRKEYFILEPATH As String ' stores path to survey key file in modmain

    Public counter As Integer
    Public recordnum As Integer
    Public STRLINEFILEPATH As String
    Public STRKEYFILEPATH_pr As String
    Public STRTEXTFILEPATH As String

    Dim CURRENTDESCRIPTION As String 'holds the description from a survey point
    ''' <summary>
    ''' Style block names already checked by stringer_addpoint. Once a name is listed, later points
    ''' with that style skip the block lookup and check_block_suits. Names compare
    ''' case-insensitively under Option Compare Text.
    ''' </summary>
    Public checksurveystyles() As String
    Public jcs_beenhere As Boolean
    Public collate_observations As Boolean

    Public setdescr As String
    Dim storepts() As surveypoint
    Public elevtype As Short
    Dim startpointnumber As Long
    Dim general_attribute As BricscadDb.AcadAttributeReference


    'this program puts a block reference with our kdf key file attributes
    'note: will be getting more attributes 
    Public Structure ptordertype
        Public number As Integer
        Public ptdimension As Double
    End Structure

    ''' <summary>
    ''' ptorder and tempptlist are parallel arrays: entry i of ptorder holds the number and sort key
    ''' (angle or distance) of the point in tempptlist(i). sort_dimension swaps both arrays together
    ''' so the pairs stay matched.
    ''' </summary>
    Dim ptorder() As ptordertype
    Public aecpoints() As surveypoint
    Public POINTS() As surveypoint
    ''' <summary>
    ''' Filled by SORTBYANGLE with the numbers of the points that match the chosen code, in the
    ''' order they were found, before any sorting.
    ''' </summary>
    Public POINTNUMBERS() As Integer
    Public SApoint As surveypoint
    Public oPoint As surveypoint
    Public RTAFilename As String
    Public PROCEED As Boolean
    Public selectedpoints As Object
    Private Const sSiteName As String = "SITE 1"
    Dim value() As String
    Dim selaecpoints() As surveypoint
    Public NOKDF As Boolean
    Public cancelled As Boolean
    Public promptfordescr As Boolean
    Public promptforelev As Boolean
    Public nextpoint As Integer
    Dim stmp As String
    Dim setelev As Double
    Dim rtmp As Double
    Dim vtmp As Object
    Dim TNorthing As Double
    Dim TEasting As Double
    Dim TElevation As Double
    Dim TRawDescription As String
    Dim tempptlist() As surveypoint
    Public proceedwithcopy As Boolean = False
    Public rotation_base As Double = 1
    Dim pickpoint(2) As Double

    ''' <summary>
    ''' Opens the quick-edit form modelessly, so the command returns while the form stays open. Any
    ''' error jumps to errorhandler, which sits at the end of the sub, so the normal path and the
    ''' error path both simply return.
    ''' </summary>
    Public Sub qikedit()
        On Error GoTo errorhandler
        Dim frm As New form_qikedit
        Application.ShowModelessDialog(frm)
errorhandler:
    End Sub
    ''' <summary>
    ''' Returns the lowest number at or above startnumber that is not a key of all_pointsarray. If
    ''' somethinghasbeenerased is set, get_all_blockpts runs first. With keys 1, 2, 3 and 5, a start
    ''' of 1 gives 4 and a start of 5 gives 6. With no index yet, the start is returned unchanged.
    ''' Nothing is reserved, so two calls made before a point is added return the same number.
    ''' </summary>
    Public Function getnextnumber(ByVal startnumber As Long) As Long
        Dim direction As Long = 1
        Dim pt_number As Long = 0
        Dim startcounting As Boolean = False
        'look for last point dropped of this type
        If somethinghasbeenerased Then
            Call get_all_blockpts()
        End If
        If all_pointsarray Is Nothing Then
            Return startnumber
        End If

        ' Steps up one number at a time, so the cost grows with the length of the run of taken
        ' numbers that begins at startnumber.
        While all_pointsarray.ContainsKey(startnumber)
            startnumber = startnumber + 1
        End While

        Return startnumber
    End Function
    Public Sub check_block_suits(ByRef newblock As BricscadDb.AcadBlock, Optional ByVal pointcode As String = "<none>")


        Dim blockref As BricscadDb.AcadBlockReference
        Dim point1 As BricscadDb.AcadPoint
        Dim compcircle As BricscadDb.AcadCircle
        Dim aattr As BricscadDb.AcadAttribute
        Dim newlayer As BricscadDb.AcadLayer
        Dim center_point(2) As Double
        center_point(0) = 0
        center_point(1) = 0

        Dim ent As Object
        Dim tagstring As String
        Dim pt_number As Boolean = False
        Dim elev As Boolean = False
        Dim elev_val As Boolean = False
        Dim desc As Boolean = False
        Dim contour As Boolean = False
        Dim decimals As Boolean = False

        ' acAny lets references of this block take any scale factors; update_attributes later sets
        ' X, Y and Z to the same current scale.
        newblock.BlockScaling = AcBlockScaling.acAny
        ' Only attribute definitions are examined; other geometry in the block is ignored. Tags
        ' compare case-insensitively under Option Compare Text, so "POINT_number" here matches the
        ' "Point_Number" tag this module creates.
        For Each ent In newblock
            If ent.objectname = "AcDbAttributeDefinition" Then
                tagstring = ent.TagString
                If tagstring = "Description" Or tagstring = "POINT_DESCRIPTION" Then
                    desc = True
                ElseIf tagstring = "POINT_number" Then
                    pt_number = True
                ElseIf tagstring = "Elevation" Or tagstring = "point_elevation" Then
                    elev = True
                ElseIf tagstring = "True_Elevation" Then
                    elev_val = True
                ElseIf tagstring = "contourable" Then
                    contour = True
                ElseIf tagstring = "num_decimals" Then
                    decimals = True
                End If
            End If
        Next
        Dim pnt_str As String
        If pointcode <> "<none>" Then
            pnt_str = pointcode & "_"
        Else
            pnt_str = ""
        End If
        ' Missing definitions are stacked at x = 2: Point_Number at y = 2, Elevation and
        ' True_Elevation at y = -1, Description at y = -4, and Contourable and Num_Decimals
        ' together at y = -7. The y steps happen whether or not a definition is added, so the
        ' positions stay the same for partly complete blocks.
        center_point(0) = 2
        center_point(1) = center_point(1) + 2

        If pt_number Then

        Else
            Call CreateLayer(pnt_str & "Point_Number", 7)

            'add attribute
            aattr = newblock.AddAttribute(2, AcAttributeMode.acAttributeModeNormal, "Point Number", center_point, "Point_Number", "0")
            aattr.Layer = pnt_str & "Point_Number"
            aattr.Invisible = True

        End If

        center_point(1) = center_point(1) - 3

        If elev Then

        Else
            Call CreateLayer(pnt_str & "Elevation", 7)

            aattr = newblock.AddAttribute(2, AcAttributeMode.acAttributeModeNormal, "Elevation", center_point, "Elevation", "0")
            aattr.Layer = pnt_str & "Elevation"
            aattr.Invisible = True
        End If

        ' True_Elevation shares the Elevation layer and position and is created in invisible mode.
        ' It holds the unrounded elevation, which update_attributes writes with an empty format.
        If elev_val Then

        Else
            Call CreateLayer(pnt_str & "Elevation", 7)

            aattr = newblock.AddAttribute(2, AcAttributeMode.acAttributeModeInvisible, "Actual Elevation", center_point, "True_Elevation", "0")
            aattr.Layer = pnt_str & "Elevation"
            aattr.Invisible = True
        End If
        center_point(1) = center_point(1) - 3
        If desc Then

        Else
            Call CreateLayer(pnt_str & "Description", 7)

            aattr = newblock.AddAttribute(2, AcAttributeMode.acAttributeModeNormal, "Description", center_point, "Description", "")
            aattr.Layer = pnt_str & "Description"
            aattr.Invisible = True
        End If
        center_point(1) = center_point(1) - 3
        If contour Then

        Else
            Call CreateLayer(pnt_str & "Contourable", 7)

            aattr = newblock.AddAttribute(2, AcAttributeMode.acAttributeModeInvisible, "Contourable", center_point, "Contourable", "Y")
            aattr.Layer = pnt_str & "Contourable"
            aattr.Invisible = True

        End If
        ' The num_decimals definition is put on the Contourable layer with default "2", whereas
        ' createnewblock uses "3". update_attributes reads whatever value the reference holds.
        If decimals Then

        Else
            Call CreateLayer(pnt_str & "Contourable", 7)

            aattr = newblock.AddAttribute(2, AcAttributeMode.acAttributeModeInvisible, "No. of Decimals", center_point, "Num_Decimals", "2")
            aattr.Layer = pnt_str & "Contourable"
            aattr.Invisible = True
        End If

    End Sub
    ''' <summary>
    ''' Erases every attribute definition from the block definition and leaves point entities in
    ''' place. Entities are recognised by their object name, compared case-insensitively.
    ''' </summary>
    Public Function strip_all_attributes(ByRef newblock As BricscadDb.AcadBlock) As Boolean

        'delete all attributes
        Dim ent As Object
        newblock.BlockScaling = AcBlockScaling.acAny
        Dim blockref As BricscadDb.AcadBlockReference
        Dim warn_deleted_not_points As Boolean = False
        For Each ent In newblock
            If ent.objectname = "AcDbAttributeDefinition" Then
                ent.erase()
            ElseIf ent.objectname = "acdbpoint" Then

            Else
                warn_deleted_not_points = True
            End If
        Next
    End Function
    ''' <summary>
    ''' Walks every block definition in the drawing and makes the Description, point number and
    ''' Elevation attribute definitions visible. The True_Elevation, contourable and num_decimals
    ''' branches leave their definitions as they are. Only definitions are edited here; attribute
    ''' references in existing inserts are not touched by this loop.
    ''' </summary>
    Public Sub fix_block()
        Dim sourceobject As Object
        Dim tagstring As String
        For Each newblock As BricscadDb.AcadBlock In App.ActiveDocument.Blocks

            For Each sourceobject In newblock
                If sourceobject.objectname = "AcDbAttributeDefinition" Then
                    Dim aattr As AcadAttribute = sourceobject
                    tagstring = sourceobject.TagString
                    If tagstring = "Description" Then
                        aattr.Invisible = False
                    ElseIf tagstring = "POINT_number" Then
                        aattr.Invisible = False

                    ElseIf tagstring = "Elevation" Then
                        aattr.Invisible = False
                    ElseIf tagstring = "True_Elevation" Then

                    ElseIf tagstring = "contourable" Then

                    ElseIf tagstring = "num_decimals" Then


                    End If

                End If
            Next

        Next
    End Sub
    ''' <summary>
    ''' Inserts a point with the plain "surveypoint" block, whatever pointstyleblock holds, at the
    ''' next free number at or above its own. With points 1 to 4 present, Number 0 is raised to 1
    ''' and then moved on to 5. Unlike stringer_addpoint, it never takes over an existing number,
    ''' and it checks the style block on every call. It returns the new block's handle; the index
    ''' entry is added by update_attributes.
    ''' </summary>
    Public Function stringer_addbasicpoint(ByRef incomingpoint As surveypoint) As String
        Dim pstyleblock As String = incomingpoint.pointstyleblock
        pstyleblock = "surveypoint"
        Dim newblock As BricscadDb.AcadBlock
        Dim blockisthere As Boolean = False
        ' If the block table scan or check_block_suits throws, createnewblock is tried instead.
        ' That routine loads the block from the block folder or builds a default definition.
        Try
            For Each newblock In App.ActiveDocument.Blocks

                If newblock.Name = pstyleblock Then
                    Call check_block_suits(newblock)
                    blockisthere = True
                    Exit For
                End If
            Next
            If blockisthere = False Then createnewblock(pstyleblock)

        Catch
            createnewblock(pstyleblock)
        End Try

        Dim centrept(0 To 2) As Double

        centrept(2) = 0

        centrept(0) = incomingpoint.Easting
        centrept(1) = incomingpoint.Northing
        ' The insert uses the current scale for all three factors and zero rotation. The point's
        ' elevation is kept in attributes, not in the insertion Z, which is always 0.
        curscale = currentscale()
        If incomingpoint.Number < 1 Then incomingpoint.Number = 1

        incomingpoint.Number = getnextnumber(incomingpoint.Number)

        Dim blockref As BricscadDb.AcadBlockReference
        blockref = New BricscadDb.AcadBlockReference
        blockref = App.ActiveDocument.ModelSpace.InsertBlock(centrept, pstyleblock, curscale, curscale, curscale, 0)
        Call CreateLayer(keyrecord.ptlayer, 7)
        blockref.Layer = keyrecord.ptlayer
        incomingpoint.blockref = blockref

        ' The handle is stored before update_attributes runs, so the copy it puts in
        ' all_pointsarray carries both the handle and the block reference.
        incomingpoint.handle = blockref.Handle

        ' update_attributes takes the point ByVal. The Elevation, num_decimals and contourable
        ' values it works out reach all_pointsarray but not incomingpoint, so the caller's copy
        ' can differ from the index.
        Call update_attributes(incomingpoint, False)
        Return blockref.Handle
    End Function
    ''' <summary>
    ''' Adapts an imported basic_point to stringer_addpoint through the shared oPoint. Fields not
    ''' set here, such as pointstyleblock and num_decimals, keep whatever oPoint held from earlier
    ''' use. stringer_addpoint takes oPoint ByRef, so the handle it fills in is the one returned.
    ''' </summary>
    Public Function stringer_add_basic_point(ByRef incominging_point_info As Mod_importxml.basic_point) As String
        oPoint.Number = incominging_point_info.pointnumber
        oPoint.Easting = incominging_point_info.Easting
        oPoint.Northing = incominging_point_info.Northing
        oPoint.Elevation = incominging_point_info.Elevation
        oPoint.True_elevation = incominging_point_info.Elevation

        oPoint.Rawdescription = incominging_point_info.code
        Call stringer_addpoint(oPoint)

        Return oPoint.handle
    End Function
    ''' <summary>
    ''' The style block and symbol come from the key record matching the description's code; an
    ''' unmatched code falls back to "surveypoint". A point number of 0 first takes the first free
    ''' number. A point number already in the index replaces that index entry, and the entry is
    ''' written again by update_attributes once the block exists.
    ''' </summary>
    Public Function stringer_addpoint(ByRef incomingpoint As surveypoint) As Object
        'this function adds a requested point
        'the point information must be added to incoming surveypoint structure before using

        Dim pstyleblock As String = incomingpoint.pointstyleblock
        ' The index is created on first use. A Number of 0 is replaced by the first free number
        ' from 1, so with points 1 to 3 present the new point becomes 4.
        If all_pointsarray Is Nothing Then all_pointsarray = New Generic.Dictionary(Of Long, SA_POINTS.surveypoint)
        If incomingpoint.Number = 0 Then incomingpoint.Number = getnextnumber(1)
        If all_pointsarray.ContainsKey(incomingpoint.Number) Then all_pointsarray.Remove(incomingpoint.Number)

        ' The entry added here still holds the incoming blockref, which may be Nothing.
        ' update_attributes at the end replaces it with the copy that holds the new block.
        all_pointsarray.Add(incomingpoint.Number, incomingpoint)

        Dim blockfound As Boolean
        Dim bstring As String = ""
        'grab a keyrecord if we can from incoming point description (in seperate module with function)
        Call checkifstring(incomingpoint.Rawdescription)
        ' curcodeonly is read right after checkifstring has parsed the description. When
        ' Setkeyrecord accepts it, the style block and symbol name come from keyrecord; otherwise
        ' the default block is used. keyrecord, as it then stands, also supplies the layer below.
        If Setkeyrecord(curcodeonly) Then
            pstyleblock = keyrecord.pointstyle
            bstring = keyrecord.symname
        Else
            pstyleblock = "surveypoint"
        End If
        blockfound = False
        Dim newlen As Long
        Dim checkptstyle As Long
        ' checksurveystyles caches style names for the session. The first point using
        ' "surveypoint" adds the name and runs the block check below; later points with the same
        ' style find it and skip the check. A Nothing list is created holding the name, and
        ' blockfound stays False, so that first style is checked too.
        If checksurveystyles Is Nothing Then
            ReDim checksurveystyles(0)
            checksurveystyles(0) = pstyleblock
        Else
            newlen = UBound(checksurveystyles)
            For checkptstyle = 0 To newlen
                If checksurveystyles(checkptstyle) = pstyleblock Then
                    blockfound = True
                    Exit For
                End If
            Next
            If blockfound = False Then
                ReDim Preserve checksurveystyles(newlen + 1)
                checksurveystyles(newlen + 1) = pstyleblock

            End If
        End If
        If blockfound = False Then
            Dim newblock As BricscadDb.AcadBlock
            Dim blockisthere As Boolean = False
            Try
                For Each newblock In App.ActiveDocument.Blocks

                    If newblock.Name = pstyleblock Then
                        Call check_block_suits(newblock)
                        blockisthere = True
                        Exit For
                    End If
                Next
                If blockisthere = False Then createnewblock(pstyleblock)

            Catch
                createnewblock(pstyleblock)
            End Try
        End If
        Dim centrept(0 To 2) As Double

        centrept(2) = 0

        centrept(0) = incomingpoint.Easting
        centrept(1) = incomingpoint.Northing
        curscale = currentscale()

        Dim blockref As BricscadDb.AcadBlockReference
        blockref = New BricscadDb.AcadBlockReference
        ' The block goes in at (Easting, Northing, 0) at the current scale. CreateLayer is called
        ' with keyrecord.ptlayer before the reference is put on that layer.
        blockref = App.ActiveDocument.ModelSpace.InsertBlock(centrept, pstyleblock, curscale, curscale, curscale, 0)
        Call CreateLayer(keyrecord.ptlayer, 7)
        blockref.Layer = keyrecord.ptlayer
        incomingpoint.blockref = blockref

        incomingpoint.handle = blockref.Handle
        ' joincode, which is shared across the module, is set from checkifstring's result for the
        ' new point's description.
        joincode = checkifstring(incomingpoint.Rawdescription)
        ' Writes the attributes and stores the final copy in all_pointsarray. stringer_addpoint
        ' itself returns nothing, so callers read incomingpoint.handle instead, as
        ' stringer_add_basic_point does.
        Call update_attributes(incomingpoint, False)

    End Function
    ''' <summary>
    ''' Deletes the point's block and its index entry; an unknown number does nothing.
    ''' somethinghasbeenerased is cleared because the index already reflects this removal, so
    ''' getnextnumber skips its rescan.
    ''' </summary>
    Public Sub deletepoint(ByVal pointnumber As Long)
        If all_pointsarray.ContainsKey(pointnumber) Then
            aecpoint = all_pointsarray.Item(pointnumber)
            aecpoint.blockref.Delete()
            all_pointsarray.Remove(pointnumber)
            somethinghasbeenerased = False
        End If
    End Sub
    ''' <summary>
    ''' Builds a Format pattern from a decimal count. 0 gives "0"; 1 to 5 give "0." followed by that
    ''' many zeros, so 2 gives "0.00" and 12.346 prints as 12.35. Any other value, negative or above
    ''' 5, gives "0.000".
    ''' </summary>
    Public Function Format_string(number_of_decimals As Short) As String
        Dim valuestring As String
        Dim charsetting As Short = number_of_decimals
        Select Case charsetting
            Case 0
                valuestring = "0"
            Case 1 To 5
                valuestring = "0." & Left("0000000", number_of_decimals)

            Case Else
                valuestring = "0.000"

        End Select
        Return valuestring
    End Function
    ''' <summary>
    ''' Re-applies the key record for the point's current description. If the record names a
    ''' different style block, the old block is deleted and stringer_addpoint inserts a new one
    ''' under the same number, replacing the index entry. Otherwise the existing block is rewritten
    ''' in place. An empty style in the key record is set to "SURVEYPOINT" on the shared keyrecord
    ''' itself.
    ''' </summary>
    Public Sub UPDATEPOINT(ByRef pointtoupdate As surveypoint)
        'updates point attributes

        Call checkifstring(pointtoupdate.Rawdescription)
        Setkeyrecord(curcodeonly)
        pointtoupdate.contourable = keyrecord.contour
        If keyrecord.pointstyle = "" Then keyrecord.pointstyle = "SURVEYPOINT"

        ' DELETE_X_SYMBOL runs before either path, and both paths finish in update_attributes,
        ' which calls update_X_SYMBOL at its end.
        Call DELETE_X_SYMBOL(pointtoupdate)
        ' The style names compare case-insensitively, so "surveypoint" and "SURVEYPOINT" count as
        ' the same block and do not trigger a reinsert.
        If pointtoupdate.pointstyleblock <> keyrecord.pointstyle Then
            pointtoupdate.blockref.Delete()
            pointtoupdate.pointstyleblock = keyrecord.pointstyle
            Call stringer_addpoint(pointtoupdate)
        Else
            Call update_attributes(pointtoupdate)
        End If
    End Sub
    ''' <summary>
    ''' Brings one point's block in line with its surveypoint data and stores that data back in
    ''' all_pointsarray. It looks up the style's attribute list by upper-cased block name, positions
    ''' and rescales the block, and finds the decimal count. It then writes each attribute by tag:
    ''' fixed tags directly, other tags from the style's prompt templates. The point arrives ByVal,
    ''' so every value worked out here reaches the index but not the caller's variable.
    ''' </summary>
    Public Sub update_attributes(ByVal pointtoupdate As surveypoint, Optional ByVal movedpoint As Boolean = False)
        Dim ettributes As Object
        Dim centrept(2) As Double
        Dim newattribute As BricscadDb.AcadAttribute
        Dim countit As Long
        Dim tempnumdecimals As String = ""
        Dim valuestring As String
        Dim formatstring As String
        Dim comma As Short

        Dim blockattributes As Survey_point_blockattributes
        Dim pstyleattrib As Object
        Dim blockdetails As ArrayList

        ' A block name missing from all_point_styles throws on lookup. blockdetails is then
        ' Nothing, and only the fixed tags are written.
        Try
            blockdetails = all_point_styles(UCase(pointtoupdate.blockref.Name))
        Catch
            blockdetails = Nothing
        End Try

        Call checkifstring(pointtoupdate.Rawdescription)
        Call Setkeyrecord(curcodeonly)
        curscale = currentscale()
        ettributes = pointtoupdate.blockref.GetAttributes()
        ' With movedpoint True, the block's current insertion point becomes the point's Easting
        ' and Northing, which suits blocks moved in the drawing. Otherwise the block is moved to
        ' the stored coordinates. Either way Z is set to 0.
        If movedpoint Then
            centrept = pointtoupdate.blockref.InsertionPoint
            pointtoupdate.Easting = centrept(0)
            pointtoupdate.Northing = centrept(1)
            centrept(2) = 0
        Else
            centrept(0) = pointtoupdate.Easting
            centrept(1) = pointtoupdate.Northing
            centrept(2) = 0
            pointtoupdate.blockref.InsertionPoint = centrept
        End If
        ' Each update resets the scale to currentscale and the rotation to 0, so any manual
        ' scaling or rotation of the block is undone.
        pointtoupdate.blockref.XScaleFactor = curscale
        pointtoupdate.blockref.YScaleFactor = curscale
        pointtoupdate.blockref.ZScaleFactor = curscale

        pointtoupdate.blockref.Rotation = 0
        ' 3 decimals is the default when the block has no num_decimals attribute.
        pointtoupdate.num_decimals = 3
        For countit = 0 To UBound(ettributes)

            If ettributes(countit).TagString = "num_decimals" Then
                tempnumdecimals = ettributes(countit).textstring
                ' The attribute may hold a pattern or a count: "0.00" gives 2, and "4" gives 4
                ' through CInt. Text that is neither, such as "x", makes CInt throw, and nothing
                ' in this sub catches it.
                Select Case tempnumdecimals
                    Case "0"
                        pointtoupdate.num_decimals = 0
                    Case "0.0"
                        pointtoupdate.num_decimals = 1
                    Case "0.00"
                        pointtoupdate.num_decimals = 2
                    Case "0.000"
                        pointtoupdate.num_decimals = 3
                    Case "0.0000"
                        pointtoupdate.num_decimals = 4
                    Case "0.00000"
                        pointtoupdate.num_decimals = 5
                    Case Else
                        pointtoupdate.num_decimals = CInt(tempnumdecimals)
                End Select
            End If
        Next

        valuestring = Format_string(pointtoupdate.num_decimals)
        ' contourable starts at 1 on every update and drops to 0 when the description holds ".Z"
        ' or the elevation is missing.
        pointtoupdate.contourable = 1
        For countit = 0 To UBound(ettributes)
            If ettributes(countit).TagString = "Description" Then
                ettributes(countit).textstring = pointtoupdate.Rawdescription

                ' ".Z" counts only from the second character on. "KERB.Z" gives 5 and marks the
                ' point non-contourable, while a description that starts with ".Z" gives 1 and
                ' does not. vbTextCompare also accepts ".z".
                comma = InStr(pointtoupdate.Rawdescription, ".Z", vbTextCompare)
                If comma > 1 Then
                    pointtoupdate.contourable = 0
                End If

            ElseIf ettributes(countit).TagString = "POINT_Number" Then
                ettributes(countit).textstring = pointtoupdate.Number

            ElseIf ettributes(countit).TagString = "Elevation" Then

                ' Elevation visibility is first taken from the style list. When blockdetails is
                ' Nothing the For Each throws, and the empty Catch skips this step. The .Z and
                ' missing-elevation rules below may then hide the attribute again.
                Try
                    For Each pstyleattrib In blockdetails

                        blockattributes = pstyleattrib
                        If ettributes(countit).TagString = blockattributes.attribute_tag Then
                            ettributes(countit).invisible = blockattributes.attribute_visibility
                            Exit For

                        End If
                    Next
                Catch
                End Try

                comma = InStr(pointtoupdate.Rawdescription, ".Z", vbTextCompare)
                If comma > 1 Then

                    pointtoupdate.Elevation = -999
                    ettributes(countit).textstring = "-999"
                    ettributes(countit).invisible = True
                    pointtoupdate.contourable = 0
                Else

                    ' An elevation above -999 is shown with the decimal pattern, so 10.4567 with 2
                    ' decimals reads "10.46". An elevation of -999 or lower is shown as "-999",
                    ' hidden, and makes the point non-contourable.
                    If pointtoupdate.True_elevation > -999 Then
                        pointtoupdate.Elevation = pointtoupdate.True_elevation
                        ettributes(countit).textstring = Format$(pointtoupdate.True_elevation, valuestring)
                    Else
                        ettributes(countit).textstring = "-999"
                        ettributes(countit).invisible = True

                        pointtoupdate.contourable = 0
                    End If
                End If

            ElseIf ettributes(countit).TagString = "TRUE_Elevation" Then
                ' An empty Format pattern writes the value in general form, unrounded. This
                ' attribute therefore keeps full precision while Elevation shows the rounded
                ' value.
                ettributes(countit).textstring = Format$(pointtoupdate.True_elevation, "")
            ElseIf ettributes(countit).TagString = "contourable" Then
                ' The value written is contourable as it stands when the loop reaches this tag.
                ' The Description and Elevation checks only affect it if their attributes come
                ' earlier in the block's attribute order.
                ettributes(countit).textstring = pointtoupdate.contourable
            ElseIf ettributes(countit).TagString = "num_decimals" Then
                ettributes(countit).textstring = pointtoupdate.num_decimals
            ElseIf ettributes(countit).TagString = "easting" Then
                ettributes(countit).textString = Format$(pointtoupdate.Easting, valuestring)

            ElseIf ettributes(countit).TagString = "northing" Then
                ettributes(countit).textString = Format$(pointtoupdate.Northing, valuestring)
            ElseIf blockdetails IsNot Nothing Then


                For Each pstyleattrib In blockdetails

                    blockattributes = pstyleattrib


                    If ettributes(countit).TagString = blockattributes.attribute_tag Then



                        Try

                            ' Only prompts that contain "<" are templates. The text is rebuilt
                            ' from the prompt on every update, not from the attribute's current
                            ' text. For example, prompt "PN <PN> RL <ELEV>" for point 12 at 10.5
                            ' with 2 decimals becomes "PN 12 RL 10.50".
                            If InStr(blockattributes.attribute_prompt, "<", vbTextCompare) > 0 Then
                                Dim currdesc As String = blockattributes.attribute_prompt
                                Dim startpos As Short
                                Dim endpos As Short
                                startpos = InStr(currdesc, "<", vbTextCompare)

                                ' Each known token is replaced everywhere in currdesc, so the next
                                ' search from the same startpos lands on the following "<". A "<"
                                ' with no later ">" ends the scan and leaves the rest of the text
                                ' as written.
                                While startpos > 0
                                    endpos = InStr(startpos, currdesc, ">", vbTextCompare)
                                    If endpos > 0 Then
                                        ' Visibility is reset to True for each token, and ELEV may
                                        ' set it to False. The attribute's invisible flag is set
                                        ' after every token, so the last token decides. For
                                        ' "<ELEV> <PN>" on a point without elevation, ELEV hides
                                        ' the attribute and PN shows it again.
                                        blockattributes.attribute_visibility = True
                                        Select Case Mid$(currdesc, startpos + 1, endpos - startpos - 1)
                                            Case "XSCALE"
                                                currdesc = Replace$(currdesc, "<XSCALE>", Format$(pointtoupdate.blockref.XScaleFactor, "0.00"), 1, -1, vbTextCompare)
                                            Case "YSCALE"
                                                currdesc = Replace$(currdesc, "<YSCALE>", Format$(pointtoupdate.blockref.YScaleFactor, "0.00"), 1, -1, vbTextCompare)
                                            Case "ZSCALE"
                                                currdesc = Replace$(currdesc, "<ZSCALE>", Format$(pointtoupdate.blockref.ZScaleFactor, "0.00"), 1, -1, vbTextCompare)
                                            Case "PN"
                                                ' <PN> takes the point number as text, so point 12
                                                ' gives "12".
                                                currdesc = Replace$(currdesc, "<PN>", pointtoupdate.Number, 1, -1, vbTextCompare)
                                            Case "ELEV"
                                                ' <ELEV> follows the same rules as the Elevation
                                                ' tag. It becomes empty text and hidden for ".Z"
                                                ' descriptions or for elevations of -999 or less;
                                                ' otherwise it is the elevation in the point's
                                                ' decimal pattern.
                                                comma = InStr(pointtoupdate.Rawdescription, ".Z", vbTextCompare)
                                                If comma > 1 Then

                                                    currdesc = Replace$(currdesc, "<ELEV>", "", 1, -1, vbTextCompare)
                                                    blockattributes.attribute_visibility = False
                                                Else
                                                    If pointtoupdate.True_elevation > -999 Then
                                                        formatstring = blockattributes.attribute_FORMAT
                                                        currdesc = Replace$(currdesc, "<ELEV>", Format$(pointtoupdate.True_elevation, valuestring), 1, -1, vbTextCompare)
                                                        blockattributes.attribute_visibility = True
                                                    Else
                                                        currdesc = Replace$(currdesc, "<ELEV>", "", 1, -1, vbTextCompare)
                                                        blockattributes.attribute_visibility = False
                                                    End If
                                                End If
                                            Case "EAST"
                                                formatstring = blockattributes.attribute_FORMAT
                                                ' <EAST> and <NORTH> use the point's own decimal
                                                ' pattern, so 2 decimals turn 1234.5 into "1234.50".
                                                currdesc = Replace$(currdesc, "<EAST>", Format$(pointtoupdate.Easting, valuestring), 1, -1, vbTextCompare)
                                            Case "NORTH"
                                                formatstring = blockattributes.attribute_FORMAT
                                                currdesc = Replace$(currdesc, "<NORTH>", Format$(pointtoupdate.Northing, valuestring), 1, -1, vbTextCompare)
                                            Case "CODE"
                                                currdesc = Replace$(currdesc, "<CODE>", pointtoupdate.Rawdescription, 1, -1, vbTextCompare)
                                            ' <DESCR> builds a readable description. If the key
                                            ' record's descr contains "$1", that marker is
                                            ' replaced with the description text after its first
                                            ' space: descr "TREE $1" with "TR OAK 5" gives "TREE
                                            ' OAK 5", and "TR" alone gives "TREE ". Otherwise the
                                            ' text after ".D" is used, so "FN.DGATE" gives "GATE".
                                            ' If neither applies, the key record's descr is used
                                            ' as it is.
                                            Case "DESCR"
                                                Dim description As String

                                                If InStr(keyrecord.descr, "$1", vbTextCompare) > 0 Then
                                                    If InStr(pointtoupdate.Rawdescription, " ", vbTextCompare) > 0 Then
                                                        Try
                                                            description = Mid$(pointtoupdate.Rawdescription, InStr(pointtoupdate.Rawdescription, " ", vbTextCompare) + 1)
                                                            description = Replace$(keyrecord.descr, "$1", description, 1, -1, vbTextCompare)
                                                        Catch
                                                            description = Replace$(keyrecord.descr, "$1", "", 1, -1, vbTextCompare)
                                                        End Try
                                                    Else
                                                        description = Replace$(keyrecord.descr, "$1", "", 1, -1, vbTextCompare)
                                                    End If
                                                    description = Replace$(description, "$1", pointtoupdate.Rawdescription, 1, -1, vbTextCompare)
                                                ElseIf InStr(pointtoupdate.Rawdescription, ".D", vbTextCompare) > 0 Then
                                                    Try
                                                        description = Mid$(pointtoupdate.Rawdescription, InStr(pointtoupdate.Rawdescription, ".D", vbTextCompare) + 2)
                                                    Catch
                                                        description = ""
                                                    End Try
                                                Else
                                                    description = keyrecord.descr
                                                End If

                                                currdesc = Replace$(currdesc, "<DESCR>", description, 1, -1, vbTextCompare)
                                            Case Else
                                                ' Any other text in brackets is kept as written and
                                                ' the search goes on after it.
                                                startpos = endpos
                                        End Select
                                        ettributes(countit).invisible = Not blockattributes.attribute_visibility
                                    Else
                                        Exit While
                                    End If
                                    startpos = InStr(startpos, currdesc, "<", vbTextCompare)
                                End While
                                ettributes(countit).textString = currdesc
                                ' general_attribute, a module-level variable, keeps the last
                                ' templated attribute written.
                                general_attribute = ettributes(countit)

                            End If

                        Catch
                        End Try
                    End If
                Next


            End If


        Next

        Setkeyrecord(curcodeonly)
        ' Update regenerates the reference with its new attribute values before update_X_SYMBOL
        ' runs.
        pointtoupdate.blockref.Update()
        Call update_X_SYMBOL(pointtoupdate)
        ' The stored copy replaces any entry with this number, so the index holds the result of
        ' the last update. Removing the old entry first avoids the duplicate-key exception that
        ' Add would raise.
        If all_pointsarray Is Nothing Then
            all_pointsarray = New Generic.Dictionary(Of Long, surveypoint)
            all_pointsarray.Add(pointtoupdate.Number, pointtoupdate)
        Else
            If all_pointsarray.ContainsKey(pointtoupdate.Number) Then
                all_pointsarray.Remove(pointtoupdate.Number)

            End If
            all_pointsarray.Add(pointtoupdate.Number, pointtoupdate)
        End If
        ' Clearing the flag makes getnextnumber's next call skip the get_all_blockpts rescan.
        somethinghasbeenerased = False
    End Sub
    ''' <summary>
    ''' Rewrites a block's attributes from the point's data, like update_attributes, but without the
    ''' key-record lookup, repositioning, rescaling, rotation reset or X symbol refresh. It also
    ''' accepts the POINT_DESCRIPTION tag. contourable and num_decimals start from the incoming
    ''' values rather than from 1 and 3, so a point whose num_decimals is 0, in a block without that
    ''' attribute, prints whole numbers. &lt;DESCR&gt; uses whatever keyrecord is current.
    ''' </summary>
    Public Sub Basic_update_attributes(ByVal pointtoupdate As surveypoint)
        Dim ettributes As Object
        Dim centrept(2) As Double
        Dim newattribute As BricscadDb.AcadAttribute
        Dim countit As Long
        Dim tempnumdecimals As String = ""
        Dim valuestring As String
        Dim formatstring As String
        Dim comma As Short

        Dim blockattributes As Survey_point_blockattributes
        Dim pstyleattrib As Object
        Dim blockdetails As ArrayList

        Try
            blockdetails = all_point_styles(UCase(pointtoupdate.blockref.Name))
        Catch
            blockdetails = Nothing
        End Try

        ettributes = pointtoupdate.blockref.GetAttributes()

        For countit = 0 To UBound(ettributes)

            If ettributes(countit).TagString = "num_decimals" Then
                tempnumdecimals = ettributes(countit).textstring
                Select Case tempnumdecimals
                    Case "0"
                        pointtoupdate.num_decimals = 0
                    Case "0.0"
                        pointtoupdate.num_decimals = 1
                    Case "0.00"
                        pointtoupdate.num_decimals = 2
                    Case "0.000"
                        pointtoupdate.num_decimals = 3
                    Case "0.0000"
                        pointtoupdate.num_decimals = 4
                    Case "0.00000"
                        pointtoupdate.num_decimals = 5
                    Case Else
                        pointtoupdate.num_decimals = CInt(tempnumdecimals)
                End Select
            End If
        Next

        valuestring = Format_string(pointtoupdate.num_decimals)

        For countit = 0 To UBound(ettributes)

            If ettributes(countit).TagString = "Description" OrElse ettributes(countit).TagString = "POINT_DESCRIPTION" Then
                ettributes(countit).textstring = pointtoupdate.Rawdescription


            ElseIf ettributes(countit).TagString = "POINT_Number" Then
                ettributes(countit).textstring = pointtoupdate.Number

            ElseIf ettributes(countit).TagString = "Elevation" Then

                Try
                    For Each pstyleattrib In blockdetails

                        blockattributes = pstyleattrib
                        If ettributes(countit).TagString = blockattributes.attribute_tag Then
                            ettributes(countit).invisible = blockattributes.attribute_visibility
                            Exit For

                        End If
                    Next
                Catch
                End Try

                comma = InStr(pointtoupdate.Rawdescription, ".Z", vbTextCompare)
                If comma > 1 Then

                    pointtoupdate.Elevation = -999
                    ettributes(countit).textstring = "-999"
                    ettributes(countit).invisible = True
                    pointtoupdate.contourable = 0

                Else
                    If pointtoupdate.True_elevation > -999 Then
                        pointtoupdate.Elevation = pointtoupdate.True_elevation
                        ettributes(countit).textstring = Format$(pointtoupdate.True_elevation, valuestring)
                    Else
                        ettributes(countit).textstring = "-999"
                        ettributes(countit).invisible = True

                        pointtoupdate.contourable = 0

                    End If
                End If

            ElseIf ettributes(countit).TagString = "TRUE_Elevation" Then
                ettributes(countit).textstring = Format$(pointtoupdate.True_elevation, "")
            ElseIf ettributes(countit).TagString = "contourable" Then
                ettributes(countit).textstring = pointtoupdate.contourable
            ElseIf ettributes(countit).TagString = "num_decimals" Then
                ettributes(countit).textstring = pointtoupdate.num_decimals
            ElseIf ettributes(countit).TagString = "easting" Then
                ettributes(countit).textString = Format$(pointtoupdate.Easting, valuestring)

            ElseIf ettributes(countit).TagString = "northing" Then
                ettributes(countit).textString = Format$(pointtoupdate.Northing, valuestring)
            ElseIf blockdetails IsNot Nothing Then

                For Each pstyleattrib In blockdetails

                    blockattributes = pstyleattrib


                    If ettributes(countit).TagString = blockattributes.attribute_tag Then



                        Try

                            If InStr(blockattributes.attribute_prompt, "<", vbTextCompare) > 0 Then
                                Dim currdesc As String = blockattributes.attribute_prompt
                                Dim startpos As Short
                                Dim endpos As Short
                                startpos = InStr(currdesc, "<", vbTextCompare)
                                While startpos > 0
                                    endpos = InStr(startpos, currdesc, ">", vbTextCompare)
                                    If endpos > 0 Then
                                        blockattributes.attribute_visibility = True
                                        Select Case Mid$(currdesc, startpos + 1, endpos - startpos - 1)
                                            Case "XSCALE"
                                                currdesc = Replace$(currdesc, "<XSCALE>", Format$(pointtoupdate.blockref.XScaleFactor, "0.00"), 1, -1, vbTextCompare)
                                            Case "YSCALE"
                                                currdesc = Replace$(currdesc, "<YSCALE>", Format$(pointtoupdate.blockref.YScaleFactor, "0.00"), 1, -1, vbTextCompare)
                                            Case "ZSCALE"
                                                currdesc = Replace$(currdesc, "<ZSCALE>", Format$(pointtoupdate.blockref.ZScaleFactor, "0.00"), 1, -1, vbTextCompare)
                                            Case "PN"
                                                currdesc = Replace$(currdesc, "<PN>", pointtoupdate.Number, 1, -1, vbTextCompare)
                                            Case "ELEV"
                                                comma = InStr(pointtoupdate.Rawdescription, ".Z", vbTextCompare)
                                                If comma > 1 Then

                                                    currdesc = Replace$(currdesc, "<ELEV>", "", 1, -1, vbTextCompare)
                                                    blockattributes.attribute_visibility = False
                                                Else
                                                    If pointtoupdate.True_elevation > -999 Then
                                                        formatstring = blockattributes.attribute_FORMAT
                                                        currdesc = Replace$(currdesc, "<ELEV>", Format$(pointtoupdate.True_elevation, valuestring), 1, -1, vbTextCompare)
                                                        blockattributes.attribute_visibility = True
                                                    Else
                                                        currdesc = Replace$(currdesc, "<ELEV>", "", 1, -1, vbTextCompare)
                                                        blockattributes.attribute_visibility = False
                                                    End If
                                                End If
                                            Case "EAST"
                                                formatstring = blockattributes.attribute_FORMAT
                                                currdesc = Replace$(currdesc, "<EAST>", Format$(pointtoupdate.Easting, valuestring), 1, -1, vbTextCompare)
                                            Case "NORTH"
                                                formatstring = blockattributes.attribute_FORMAT
                                                currdesc = Replace$(currdesc, "<NORTH>", Format$(pointtoupdate.Northing, valuestring), 1, -1, vbTextCompare)
                                            Case "CODE"
                                                currdesc = Replace$(currdesc, "<CODE>", pointtoupdate.Rawdescription, 1, -1, vbTextCompare)
                                            Case "DESCR"
                                                Dim description As String

                                                If InStr(keyrecord.descr, "$1", vbTextCompare) > 0 Then
                                                    If InStr(pointtoupdate.Rawdescription, " ", vbTextCompare) > 0 Then
                                                        Try
                                                            description = Mid$(pointtoupdate.Rawdescription, InStr(pointtoupdate.Rawdescription, " ", vbTextCompare) + 1)
                                                            description = Replace$(keyrecord.descr, "$1", description, 1, -1, vbTextCompare)
                                                        Catch
                                                            description = Replace$(keyrecord.descr, "$1", "", 1, -1, vbTextCompare)
                                                        End Try
                                                    Else
                                                        description = Replace$(keyrecord.descr, "$1", "", 1, -1, vbTextCompare)
                                                    End If
                                                    description = Replace$(description, "$1", pointtoupdate.Rawdescription, 1, -1, vbTextCompare)
                                                ElseIf InStr(pointtoupdate.Rawdescription, ".D", vbTextCompare) > 0 Then
                                                    Try
                                                        description = Mid$(pointtoupdate.Rawdescription, InStr(pointtoupdate.Rawdescription, ".D", vbTextCompare) + 2)
                                                    Catch
                                                        description = ""
                                                    End Try
                                                Else
                                                    description = keyrecord.descr
                                                End If

                                                currdesc = Replace$(currdesc, "<DESCR>", description, 1, -1, vbTextCompare)
                                            Case Else
                                                ' Any other text in brackets is kept as written and
                                                ' the search goes on after it.
                                                startpos = endpos
                                        End Select
                                        ettributes(countit).invisible = Not blockattributes.attribute_visibility
                                    Else
                                        Exit While
                                    End If
                                    startpos = InStr(startpos, currdesc, "<", vbTextCompare)
                                End While
                                ettributes(countit).textString = currdesc
                                general_attribute = ettributes(countit)

                            End If

                        Catch
                        End Try
                    End If
                Next


            End If


        Next

        pointtoupdate.blockref.Update()
        ' An existing entry is overwritten through the indexer, which has the same effect as the
        ' remove-and-add used in update_attributes.
        If all_pointsarray Is Nothing Then
            all_pointsarray = New Generic.Dictionary(Of Long, surveypoint)
            all_pointsarray.Add(pointtoupdate.Number, pointtoupdate)
        Else
            If all_pointsarray.ContainsKey(pointtoupdate.Number) Then
                all_pointsarray(pointtoupdate.Number) = pointtoupdate
            Else
                all_pointsarray.Add(pointtoupdate.Number, pointtoupdate)
            End If
        End If
        somethinghasbeenerased = False
    End Sub
    ''' <summary>
    ''' Re-derives the display text of a point block from its own attributes, without any
    ''' surveypoint data. Only blocks whose upper-cased name is in all_point_styles are touched. A
    ''' first pass reads the decimal count and the elevation. A second pass applies the style list's
    ''' visibility and rewrites Elevation, easting and northing for tags that appear in that list.
    ''' </summary>
    Public Sub reset_block(ByVal acad_block As BricscadDb.AcadBlockReference)
        Dim centrept As Object
        Dim valuestring As String
        Dim blockdetails As ArrayList = New ArrayList
        Dim blockattributes As Object
        Dim numdecimals As Integer
        Dim true_elevation As Double = -999
        Dim pstyleattrib As Survey_point_blockattributes
        Dim detailcounter As Integer
        Dim blockcounter As Integer

        If all_point_styles.ContainsKey(UCase(acad_block.Name)) Then

            blockdetails = all_point_styles(UCase(acad_block.Name))
            blockattributes = acad_block.GetAttributes
            centrept = acad_block.InsertionPoint
            true_elevation = -999

            ' Tags match case-insensitively under Option Compare Text. true_elevation always wins:
            ' its value, or -999 when empty, overwrites any earlier one, while an elevation
            ' attribute is used only while nothing above -999 has been found yet. With Elevation
            ' "10.50" and True_Elevation "10.504", the result is 10.504.
            For detailcounter = 0 To UBound(blockattributes)
                Select Case blockattributes(detailcounter).TagString
                    Case "num_decimals"
                        ' Val reads the leading number, so "3" gives 3 but "0.00" gives 0, which
                        ' Format_string turns into the whole-number pattern. Without a
                        ' num_decimals attribute, valuestring stays Nothing and Format$ falls back
                        ' to general form.
                        numdecimals = Val(blockattributes(detailcounter).textstring)
                        valuestring = Format_string(numdecimals)
                    Case "elevation"
                        If true_elevation <= -999 Then
                            If blockattributes(detailcounter).textstring = "" Then
                                true_elevation = -999

                                blockattributes(detailcounter).invisible = True
                            Else
                                true_elevation = Val(blockattributes(detailcounter).textstring)
                            End If
                        End If
                    Case "true_elevation"
                        If blockattributes(detailcounter).textstring = "" Then
                            true_elevation = -999
                        Else
                            true_elevation = Val(blockattributes(detailcounter).textstring)
                        End If

                End Select
            Next
            For blockcounter = 0 To UBound(blockattributes)
                For Each pstyleattrib In blockdetails
                    If pstyleattrib.attribute_tag = blockattributes(blockcounter).TagString Then

                        blockattributes(blockcounter).invisible = pstyleattrib.attribute_visibility
                        Select Case blockattributes(blockcounter).TagString
                            Case "Elevation"


                                ' An elevation of -999 or less clears and hides the Elevation
                                ' text, even if the style list made it visible.
                                If true_elevation <= -999 Then
                                    blockattributes(blockcounter).textString = ""
                                    blockattributes(blockcounter).invisible = True
                                Else
                                    blockattributes(blockcounter).textString = Format$(true_elevation, valuestring)

                                End If
                            ' easting and northing come from the block's insertion point, so a
                            ' block that has been moved shows its new position.
                            Case "easting"
                                blockattributes(blockcounter).textString = Format$(centrept(0), valuestring)

                            Case "northing"
                                blockattributes(blockcounter).textString = Format$(centrept(1), valuestring)

                        End Select
                    End If

                Next
            Next

        End If
    End Sub
    ''' <summary>
    ''' Places one point interactively and returns its number as text, or "0" when the insert-point
    ''' prompt is cancelled. The number defaults to the first free one from 1, and the default is
    ''' used when the entry is below 1 or the prompt is cancelled. An existing number is accepted as
    ''' typed, and stringer_addpoint then replaces that index entry. Elevation defaults to 0.000,
    ''' and the description is read with spaces allowed.
    ''' </summary>
    Public Function create_single_point() As String
        Dim incluster As Object
        Dim enteredstring As String
        Dim ptnum As Long
        Dim tempzvalue As Double = 0
        Dim newaecpoint As New surveypoint
        Dim newdescription As String = ""
        Try
            incluster = App.ActiveDocument.Utility.GetPoint(, "Select Insert Point")
        Catch

            Return "0"
        End Try
        If IsArray(incluster) Then
            Dim defaultnumber As Long = getnextnumber(1)
            enteredstring = "Enter Point Number <" & Format$(defaultnumber, "0") & "> : "
            Try
                ptnum = App.ActiveDocument.Utility.GetInteger(enteredstring)
                If ptnum < 1 Then ptnum = defaultnumber
            Catch
                ptnum = defaultnumber
            End Try


            enteredstring = "Enter Elevation <" & Format$(tempzvalue, "0.000") & "> : "
            Try
                ' The typed elevation overwrites the picked Z. A cancelled prompt throws and
                ' leaves 0.
                incluster(2) = App.ActiveDocument.Utility.GetReal(enteredstring)

            Catch
                incluster(2) = tempzvalue
            End Try
            If newdescription = "" Then
                enteredstring = "Enter Description : "

            Else
                enteredstring = "Enter Description <" & newdescription & "> : "
            End If

            Try
                newdescription = App.ActiveDocument.Utility.GetString(1, enteredstring)
            Catch
            End Try


            newaecpoint.Number = ptnum
            newaecpoint.Rawdescription = newdescription
            newaecpoint.Easting = incluster(0)
            newaecpoint.Northing = incluster(1)
            ' Only True_elevation is set here; update_attributes derives Elevation from it for the
            ' indexed copy.
            newaecpoint.True_elevation = incluster(2)

            tempzvalue = newaecpoint.True_elevation

            newdescription = newaecpoint.Rawdescription
            Call stringer_addpoint(newaecpoint)
            ' The Long number is converted to String on return, so point 17 returns "17".
            Return newaecpoint.Number
        End If
        Return "0"
    End Function
    ''' <summary>
    ''' Places points repeatedly until a GetPoint prompt throws, as it does on Enter or Escape. Each
    ''' point takes the next free number. The elevation default is the picked Z when that is
    ''' non-zero; otherwise it is the surface elevation when above -99, or else the previous point's
    ''' elevation. The description prompt shows the previous description, and a GetString that
    ''' throws keeps it.
    ''' </summary>
    Public Sub createpoints()
        Dim incluster As Object
        Dim enteredstring As String
        Dim tempzvalue As Double = 0
        Dim newaecpoint As New surveypoint
        Dim newdescription As String = ""
        Dim cube As Double
        Try
            incluster = App.ActiveDocument.Utility.GetPoint(, "Select Insert Point")
        Catch

            Exit Sub
        End Try
        Do While IsArray(incluster)

            ' Number is reset to 0 on every pass because newaecpoint is reused and
            ' stringer_addpoint writes the assigned number back into it ByRef.
            newaecpoint.Number = 0

            ' For example, a first pick at Z 0 with no surface value above -99 defaults to 0.000.
            ' After 12.5 is entered, the next such pick defaults to 12.500.
            If incluster(2) = 0 Then
                Try
                    cube = Get_surface_elevation_of_point(incluster(0), incluster(1))
                    If cube > -99 Then tempzvalue = cube
                Catch
                End Try
            Else
                tempzvalue = incluster(2)
            End If
            enteredstring = "Enter Elevation <" & Format$(tempzvalue, "0.000") & "> : "
            Try
                incluster(2) = App.ActiveDocument.Utility.GetReal(enteredstring)
            Catch
                incluster(2) = tempzvalue
            End Try
            If newdescription = "" Then
                enteredstring = "Enter Description : "
            Else
                enteredstring = "Enter Description <" & newdescription & "> : "
            End If

            Try
                newdescription = App.ActiveDocument.Utility.GetString(1, enteredstring)
            Catch
            End Try

            newaecpoint.Rawdescription = newdescription
            newaecpoint.Easting = incluster(0)
            newaecpoint.Northing = incluster(1)
            newaecpoint.True_elevation = incluster(2)

            tempzvalue = newaecpoint.True_elevation

            newdescription = newaecpoint.Rawdescription
            Call stringer_addpoint(newaecpoint)

            Try
                incluster = App.ActiveDocument.Utility.GetPoint(, "Select Insert Point")
            Catch
                Exit Do
            End Try
        Loop
    End Sub
    ''' <summary>
    ''' Works on exactly eight selected text entities, taken in selection order. Items 0 and 1 are
    ''' the upstream and downstream surface levels, and 2 receives their difference. Items 3 and 4
    ''' are the upstream and downstream pipe levels, and 5 receives their difference. Item 6 is the
    ''' pipe length and 7 receives the grade. Any other count does nothing, and Val reads the
    ''' leading number of each text.
    ''' </summary>
    Public Sub calcfalls()

        Dim selset As BricscadApp.AcadSelectionSet = getselection("text")
        If selset.Count <> 8 Then Exit Sub
        Dim upstreamsurface As Single = Val(selset.Item(0).TextString)
        Dim upstreampipe As Single
        Dim pipelength As Single

        Dim downstreamsurface As Single = Val(selset.Item(1).TextString)

        ' Item 2 gets downstream minus upstream surface, so 10.00 and 9.50 give "-0.50".
        selset.Item(2).TextString = Format(downstreamsurface - upstreamsurface, "0.00")

        'downstream height
        upstreampipe = Val(selset.Item(3).TextString)
        Dim downstreampipe As Single = Val(selset.Item(4).TextString)

        ' Item 5 gets downstream minus upstream pipe level, so 10.0 and 9.0 give "-1.00".
        selset.Item(5).TextString = Format(downstreampipe - upstreampipe, "0.00")

        pipelength = Val(selset.Item(6).TextString)
        ' Grade is the pipe length divided by the pipe's fall (item 3 - item 4): a length of 50
        ' with 10.0 and 9.0 gives "1:50".
        Dim Grade As Single = pipelength / (upstreampipe - downstreampipe)
        selset.Item(7).TextString = "1:" & Format(Grade, "0")

    End Sub
    ''' <summary>
    ''' Adds the first two selected texts and writes the sum to the third with one decimal, so 10.2
    ''' and 0.5 give "10.7". Roles follow selection order, and any count other than three does
    ''' nothing.
    ''' </summary>
    Public Sub calcadds()

        Dim selset As BricscadApp.AcadSelectionSet = getselection("text")
        If selset.Count <> 3 Then Exit Sub
        Dim upstreamsurface As Single = Val(selset.Item(0).TextString)
        Dim downstreamsurface As Single
        downstreamsurface = Val(selset.Item(1).TextString) + upstreamsurface

        selset.Item(2).TextString = Format(downstreamsurface, "0.0")

    End Sub
    ''' <summary>
    ''' Turns off the layer of each point block whose number is in pointsarray after getblockpts. On
    ''' Error Resume Next skips numbers missing from all_pointsarray. The inner loop stops at the
    ''' first layer whose name matches, compared case-insensitively.
    ''' </summary>
    Public Sub layeroff()
        Dim alayers As BricscadDb.AcadLayer
        Dim nlayers As Integer
        Dim m As Long
        alayers = Nothing
        On Error Resume Next
        Call getblockpts()
        For Each m In pointsarray
            For nlayers = 0 To App.ActiveDocument.Layers.Count - 1
                If App.ActiveDocument.Layers.Item(nlayers).Name = all_pointsarray(m).blockref.Layer Then
                    App.ActiveDocument.Layers.Item(nlayers).LayerOn = False
                    Exit For
                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' Bubble-sorts the array in place in ascending order, repeating passes until one makes no
    ''' swap. Under Option Compare Text, "b", "A", "c" becomes "A", "b", "c". An empty or
    ''' one-element array is left unchanged, and the same array is also returned.
    ''' </summary>
    Public Function sortstringlist(ByRef unsortedstring() As String) As Object
        'sorts an array of strings so light works it way to the top
        Dim swapstring As String
        Dim swapped
        Dim runt As Integer
        Do
            swapped = False
            For runt = 0 To UBound(unsortedstring) - 1
                If unsortedstring(runt) > unsortedstring(runt + 1) Then
                    ' Swap values
                    swapstring = unsortedstring(runt)
                    unsortedstring(runt) = unsortedstring(runt + 1)
                    unsortedstring(runt + 1) = swapstring
                    swapped = True
                End If
            Next
        Loop Until Not swapped
        Return unsortedstring
    End Function

    ''' <summary>
    ''' Shows a tree of codes for the given points: a root "Missing Codes", one child per code, and
    ''' one "PN n" node per point under its code. Every point in listofpoints is listed, so the
    ''' caller decides which points count as missing. Key records are loaded first when KEYRECORDS
    ''' is empty. The form opens modelessly when the list has at least one point; an empty list
    ''' closes it and reports that there are none.
    ''' </summary>
    Public Sub verifycodes(listofpoints As ArrayList)

        Dim x
        Dim displayform As form_listview
        Dim oneaddedtotree As Boolean
        Dim currentangle As Integer = -1
        Dim newnode As System.Windows.Forms.TreeNode

        If all_pointsarray Is Nothing Then
            MsgBox("No Points in Drawing.")
            Exit Sub
        End If
        displayform = New form_listview
        If KEYRECORDS.GetLength(0) = 0 Then
            Call getbasefolder()
            Call getbaseinfo()
            Call get_xdata_sdb("")
            Call get_kdfrecords() ' gets record of codes in kdf file
        End If
        displayform.TreeView1.Nodes.Clear()
        newnode = New System.Windows.Forms.TreeNode
        newnode.Name = "Base001"
        newnode.Text = "Missing Codes"
        displayform.TreeView1.Nodes.Add(newnode)
        oneaddedtotree = False

        For Each newaecpoint In listofpoints
            Call checkifstring(newaecpoint.Rawdescription)
            x = curcodeonly
            oneaddedtotree = True
            ' Find searches every level for the code node by name, "code" plus the code. The first
            ' point with a code creates that node under the root, and later points with the same
            ' code are added beneath it.
            Dim treearray() As System.Windows.Forms.TreeNode = displayform.TreeView1.Nodes.Find("code" & curcodeonly, True)
            If treearray.Length > 0 Then

                displayform.TreeView1.SelectedNode = treearray(0)
                Dim noncodenode As New System.Windows.Forms.TreeNode
                noncodenode.Name = "PN " & newaecpoint.Number
                noncodenode.Text = "PN " & newaecpoint.Number
                displayform.TreeView1.SelectedNode.Nodes.Add(noncodenode)


            Else
                displayform.TreeView1.SelectedNode = newnode

                Dim codenode As New System.Windows.Forms.TreeNode
                codenode.Name = "code" & curcodeonly
                codenode.Text = curcodeonly
                displayform.TreeView1.SelectedNode.Nodes.Add(codenode)
                displayform.TreeView1.SelectedNode = codenode
                Dim noncodenode As New System.Windows.Forms.TreeNode
                noncodenode.Name = "PN " & newaecpoint.Number
                noncodenode.Text = "PN " & newaecpoint.Number
                displayform.TreeView1.SelectedNode.Nodes.Add(noncodenode)

            End If
        Next
        If oneaddedtotree Then


            displayform.TreeView1.Nodes("Base001").Expand()
            Application.ShowModelessDialog(displayform)
        Else
            displayform.Close()
            MsgBox("There are No UnAssociated Codes")
        End If
    End Sub
    ''' <summary>
    ''' Lists each distinct code, in first-seen order, taken from points for which checkkdf returns
    ''' True, in a modal list headed as codes not in the key table. Codes are compared
    ''' case-insensitively. Nothing is shown when no point qualifies, and a message is shown when
    ''' the drawing has no points.
    ''' </summary>
    Public Sub check_associations()
        'check which points have not been joined and sort codes
        Dim incount As Integer
        Dim fc As Boolean
        Dim x
        Dim buy() As String = Nothing
        Dim wp As Integer
        Dim mycounter As Integer = -1
        If all_pointsarray Is Nothing Then
            MsgBox("No Points in Drawing.")
            Exit Sub
        End If
        ' ToList takes a snapshot of the values, so changes made to all_pointsarray during the
        ' loop cannot disturb it.
        For Each newaecpoint In all_pointsarray.Values.ToList
            joincode = checkifstring(newaecpoint.Rawdescription)
            x = curcodeonly

            If checkkdf(newaecpoint) Then
                fc = False
                For incount = 0 To mycounter
                    If buy(incount) = curcodeonly Then
                        fc = True
                        Exit For
                    End If
                Next
                If fc = False Then
                    mycounter = mycounter + 1
                    ReDim Preserve buy(mycounter)
                    buy(mycounter) = curcodeonly
                End If
            End If
        Next

        If mycounter > -1 Then
            Dim sform As New form_listdata_form
            sform.Listbox1.Items.Clear()
            sform.Text = "STRINGER"
            sform.lab_heading.Text = "Survey Codes Used that are not in Key Table"
            For wp = 0 To mycounter
                sform.Listbox1.Items.Add(buy(wp))
            Next

            Application.ShowModalDialog(sform)
        End If
    End Sub
    ''' <summary>
    ''' Upper-cases every description and redraws each point through UPDATEPOINT. The loop runs over
    ''' a ToList snapshot because update_attributes removes and re-adds index entries, and changing
    ''' a Dictionary while enumerating its live Values collection would throw.
    ''' </summary>
    Public Sub ALLUPPER()
        'changes point file to all upper case
        For Each newaecpoint In all_pointsarray.Values.ToList
            newaecpoint.Rawdescription = UCase(newaecpoint.Rawdescription)
            Call UPDATEPOINT(newaecpoint)
        Next

    End Sub
    ''' <summary>
    ''' Writes each point's elevation as text in model space, for points whose True_elevation is
    ''' above -999. The text sits 2 scale units east of the point, with height 2.2 times the scale,
    ''' aligned middle-left. At scale 0.5, a point at easting 100 gets text at 101 with height 1.1.
    ''' </summary>
    Public Sub wrlall()
        'writes all elevations as text beside the points

        Dim realpoint(2) As Double 'loop x and y coords required to write all points

        Dim valuestring As String
        Dim scaleval As Double = currentscale()
        Dim mrtext As AcadText

        ' numdecimals is fixed at 2 here, giving the pattern "0.00".
        Dim numdecimals As Double = 2
        If numdecimals > 0 Then
            valuestring = "0." & New String("0", numdecimals)
        Else
            valuestring = "0"
        End If

        For Each newaecpoint In all_pointsarray.Values.ToList
            If newaecpoint.True_elevation > -999 Then


                realpoint(0) = newaecpoint.Easting + (scaleval * 2)
                realpoint(1) = newaecpoint.Northing

                realpoint(2) = 0
                Dim cantsee = realpoint
                mrtext = (sub_registry.App.ActiveDocument.ModelSpace.AddText(Format(newaecpoint.True_elevation, valuestring), cantsee, scaleval * 2.2))
                ' With a non-left alignment the text is placed by TextAlignmentPoint, so that
                ' point is set to the same offset position.
                mrtext.Alignment = AcAlignment.acAlignmentMiddleLeft
                mrtext.TextAlignmentPoint = cantsee

            End If
        Next

    End Sub
    ''' <summary>
    ''' Marks near-coincident points. Two points match when both their easting and their northing
    ''' differ by no more than the separation, which is a square test: with 0.1, offsets of 0.08 and
    ''' 0.09 match although the points are 0.12 apart. In each pair the higher-numbered point is
    ''' relabelled "DUPLICATE n", with n the lower number, the lower point takes both descriptions
    ''' when they differ, and both blocks are updated.
    ''' </summary>
    Public Sub delduplicate()
        Dim b, i, tempvar2
        Dim tempaecpts() As surveypoint
        Dim aecpoint2 As surveypoint

        Dim sepdistance As Single
        Try
            sepdistance = App.ActiveDocument.Utility.GetReal("Enter Separation Distance to check for Duplicates <0.1> : ")
        Catch
            sepdistance = 0.1
        End Try

        MsgBox("Select Points to Check (Enter for All)")
        ' getblockpts lets the user pick points. When pointsarray is still Nothing afterwards,
        ' every indexed number is checked.
        Call getblockpts()
        Dim countit As Integer = -1

        If pointsarray Is Nothing Then
            pointsarray = New ArrayList
            For Each pointkey As Long In all_pointsarray.Keys
                pointsarray.Add(pointkey)
            Next
        End If
        ' Sorting the numbers makes i run over lower numbers and b over higher ones. Each pair is
        ' compared once, so n points need about n squared over two comparisons.
        pointsarray.Sort()
        tempvar2 = pointsarray.Count - 1
        i = 0
        Do While i < tempvar2
            b = i + 1
            Debug.Print(i)
            Do While b <= tempvar2
                If Abs(all_pointsarray(pointsarray.Item(b)).Easting - all_pointsarray(pointsarray.Item(i)).Easting) <= sepdistance Then


                    If Abs(all_pointsarray(pointsarray.Item(b)).Northing - all_pointsarray(pointsarray.Item(i)).Northing) <= sepdistance Then


                        ' aecpoint becomes the lower-numbered point of the pair and aecpoint2 the
                        ' higher. Both are fresh copies from the index, so merges made earlier in
                        ' this run are seen.
                        If all_pointsarray(pointsarray(b)).Number < all_pointsarray(pointsarray(i)).Number Then
                            aecpoint2 = all_pointsarray(pointsarray(i))
                            aecpoint = all_pointsarray(pointsarray(b))
                        Else
                            aecpoint = all_pointsarray(pointsarray(i))
                            aecpoint2 = all_pointsarray(pointsarray(b))
                        End If

                        'at this point original point is 2 and the duplicate is 1
                        If UCase(aecpoint.Rawdescription) <> UCase(aecpoint2.Rawdescription) Then
                            ' Reached only when the descriptions differ ignoring case: "TREE" and
                            ' "tree" are not joined, but "TREE" and "KERB" give "TREE KERB" on the
                            ' lower point.
                            aecpoint.Rawdescription = aecpoint.Rawdescription & " " & aecpoint2.Rawdescription
                        End If

                        ' A point already labelled DUPLICATE is left alone, and neither block is
                        ' updated, so a merged description is written only the first time a higher
                        ' point is marked. For example, 5 "TREE" and 9 "KERB" within range make 5
                        ' "TREE KERB" and 9 "DUPLICATE 5".
                        If Left(aecpoint2.Rawdescription, 9) <> "DUPLICATE" Then
                            aecpoint2.Rawdescription = "DUPLICATE " & Format$(aecpoint.Number, "")
                            Call update_attributes(aecpoint)
                            Call update_attributes(aecpoint2)

                        End If
                        b = b + 1
                    Else
                        b = b + 1
                    End If
                Else
                    b = b + 1
                End If
            Loop
            i = i + 1
        Loop
    End Sub
    ''' <summary>
    ''' Always returns True; the application object read on the first line plays no part in the
    ''' result.
    ''' </summary>
    Public Function getCivilObjects() As Boolean
        Dim adoc As BricscadApp.AcadApplication = sub_registry.App.ActiveDocument.Application
        Return True
    End Function
    ''' <summary>
    ''' Prompts for a point number and centres the view on that point, keeping the current view
    ''' height from VIEWSIZE. A cancelled or failed number prompt jumps to somethingwrong and ends
    ''' the command. A number not in the index throws, shows a message, and Resume again asks again.
    ''' Zero or a negative number ends the command without zooming.
    ''' </summary>
    Public Sub zoomtoaecpoint()

        Dim godhelpme(2) As Double
        On Error Resume Next
again:


        On Error GoTo somethingwrong
        nextpoint = App.ActiveDocument.Utility.GetInteger("Enter Point to Look For : ")
        On Error GoTo errorhandler

        If nextpoint > 0 Then
            oPoint = all_pointsarray(nextpoint)

            godhelpme(0) = oPoint.Easting
            godhelpme(1) = oPoint.Northing
            App.ActiveDocument.Application.ZoomCenter(godhelpme, App.ActiveDocument.GetVariable("VIEWSIZE"))

        End If

        Exit Sub
errorhandler:
        MsgBox("Not in this drawing")
        Resume again

somethingwrong:

    End Sub
    ''' <summary>
    ''' Builds the named selection set "SSET", filtered to block inserts (group code 0, "INSERT")
    ''' whose block name matches typeofsurveypoint (group code 2). An existing "SSET" is deleted
    ''' first because Add fails on a name already in use, and Err is cleared so that only the
    ''' lookup's own error decides. With allpoints the whole drawing is selected; otherwise the user
    ''' picks.
    ''' </summary>
    Public Function getselection_of_surveypoints(allpoints As Boolean, typeofsurveypoint As String) As BricscadApp.AcadSelectionSet
        Dim ftype(1) As Short
        Dim fdata(1) As Object

        ftype(0) = 0
        fdata(0) = "INSERT"
        ftype(1) = 2
        fdata(1) = typeofsurveypoint
        Dim aselset As BricscadApp.AcadSelectionSet
        aselset = Nothing
        On Error Resume Next

        Err.Clear()
        aselset = App.ActiveDocument.SelectionSets.Item("SSET")
        If Err.Number = 0 Then
            App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        End If
        aselset = App.ActiveDocument.SelectionSets.Add("SSET")
        If allpoints Then
            aselset.Select(AcSelect.acSelectionSetAll, , , ftype, fdata)
        Else
            aselset.SelectOnScreen(ftype, fdata)
        End If
        Return aselset
    End Function
    ''' <summary>
    ''' Recreates "SSET" and lets the user pick entities whose type (group code 0) matches whattype,
    ''' for example "text" for calcfalls and calcadds.
    ''' </summary>
    Public Function getselection(whattype As String) As BricscadApp.AcadSelectionSet
        Dim dval As Integer
        Dim selset As BricscadApp.AcadSelectionSet
        dval = sub_registry.App.ActiveDocument.GetVariable("cmdecho")
        Dim ftype(0) As Short
        Dim fdata(0) As Object
        ftype(0) = 0
        fdata(0) = whattype
        On Error Resume Next
        selset = App.ActiveDocument.SelectionSets.Item("SSET")
        If Err.Number = 0 Then
            App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        End If

        selset = App.ActiveDocument.SelectionSets.Add("SSET")

        selset.SelectOnScreen(ftype, fdata)

        Return selset
    End Function
    ''' <summary>
    ''' Rebuilds a surveypoint from a block's attributes and insertion point, the reverse of
    ''' update_attributes. Elevation starts at -99 as a not-yet-read marker: an Elevation or
    ''' POINT_elevation value is taken only while it is still -99, and empty text sets -999.
    ''' True_Elevation, wherever it appears, sets both True_elevation and Elevation, so Elevation
    ''' "10.50" with True_Elevation "10.504" gives 10.504.
    ''' </summary>
    Public Function blocktopoint(ByVal AcadBlockin As BricscadDb.AcadBlockReference) As surveypoint

        Dim tmppt(0 To 2) As Double
        Dim ptattributes As Object


        Dim countit As Long

        blocktopoint = Nothing

        tmppt = AcadBlockin.InsertionPoint
        ptattributes = AcadBlockin.GetAttributes()

        blocktopoint.Elevation = -99


        For countit = 0 To UBound(ptattributes)

            Select Case ptattributes(countit).TagString
                Case "Description", "POINT_DESCRIPTION"
                    blocktopoint.Rawdescription = ptattributes(countit).textstring

                Case "POINT_Number"
                    ' Val reads the leading number, so "12" gives 12 and non-numeric text gives 0.
                    blocktopoint.Number = Val(ptattributes(countit).textstring)
                Case "Elevation", "POINT_elevation"
                    If ptattributes(countit).textstring = "" Then
                        blocktopoint.Elevation = -999
                    Else

                        If blocktopoint.Elevation = -99 Then
                            blocktopoint.Elevation = Val(ptattributes(countit).textstring)
                        End If
                    End If

                Case "contourable"
                    blocktopoint.contourable = Val(ptattributes(countit).textstring)
                Case "True_Elevation"
                    If ptattributes(countit).textstring = "" Then
                        blocktopoint.True_elevation = -999
                    Else
                        blocktopoint.True_elevation = Val(ptattributes(countit).textstring)
                    End If
                    blocktopoint.Elevation = blocktopoint.True_elevation

                Case "num_decimals"
                    ' Val reads num_decimals as a count: "3" gives 3, while a pattern such as
                    ' "0.00" gives 0. update_attributes maps such patterns itself.
                    blocktopoint.num_decimals = Val(ptattributes(countit).textstring)
            End Select
        Next

        ' The coordinates come from the insertion point, not from any easting or northing
        ' attribute text.
        blocktopoint.Easting = tmppt(0)
        blocktopoint.Northing = tmppt(1)

        blocktopoint.blockref = AcadBlockin

        Return blocktopoint
    End Function
    ''' <summary>
    ''' Returns the indexed point for a number, or a default point with Number 0 when the number is
    ''' absent. Callers tell the two cases apart by testing Number = 0.
    ''' </summary>
    Public Function stringer_findpoint(ByVal pointnumber As Long) As surveypoint
        stringer_findpoint = Nothing
        stringer_findpoint.Number = 0
        If all_pointsarray.ContainsKey(pointnumber) Then
            stringer_findpoint = all_pointsarray(pointnumber)
        Else
            Exit Function
        End If
        Exit Function
    End Function
    ''' <summary>
    ''' Lets the user pick points one by one through SELECTPT until curpointnumber is no longer
    ''' positive; a point picked twice is refused with a message. With fewer than two picks nothing
    ''' happens. Otherwise sort_aecpoints receives the points in pick order, and each point is then
    ''' redrawn with UPDATEPOINT.
    ''' </summary>
    Public Sub sortptnumbers()
        'idea here is to get user to pick points in order to renumber 
        Dim foundit As Boolean

        On Error Resume Next

        MsgBox("Select Points in the order to Renumber")
        aecpoint = SELECTPT()

        Dim countit As Integer
        Dim flagend As Integer = -1
        Dim aecptarray() As surveypoint

        Do While curpointnumber > 0
            foundit = False
            For countit = 0 To flagend
                If aecptarray(countit).Number = aecpoint.Number Then
                    MsgBox("You have already selected that point.")
                    foundit = True
                    Exit For
                End If
            Next
            If foundit Then
            Else

                flagend = flagend + 1
                ReDim Preserve aecptarray(flagend)

                aecptarray(flagend) = aecpoint
            End If
            aecpoint = SELECTPT()
        Loop

        If flagend < 1 Then
            Exit Sub
        End If

        sort_aecpoints(aecptarray)
        For countit = 0 To flagend
            Call UPDATEPOINT(aecptarray(countit))
        Next

    End Sub
    ''' <summary>
    ''' These wrappers pass 1, 2 or 3 as the StrConv conversion code.
    ''' </summary>
    Public Sub changecaseupper()
        Dim upperlower As Integer = 1
        Call changecase(upperlower)
    End Sub
    Public Sub changecaselower()
        Dim upperlower As Integer = 2
        Call changecase(upperlower)
    End Sub
    Public Sub changecasesentence()
        Dim upperlower As Integer = 3
        Call changecase(upperlower)
    End Sub
    ''' <summary>
    ''' Converts the descriptions of the points picked through getblockpts with StrConv: 1 gives
    ''' upper, 2 lower and 3 proper case, so "kerb top" becomes "KERB TOP", "kerb top" or "Kerb
    ''' Top". Each point is then redrawn with UPDATEPOINT. On Error Resume Next skips numbers
    ''' missing from the index.
    ''' </summary>
    Private Sub changecase(ByRef upperlower As Integer)
        On Error Resume Next

        Dim newstring As String
        Call getblockpts()
        Dim countit As Long
        If pointsarray.Count > 0 Then
            For Each countit In pointsarray
                aecpoint = all_pointsarray(countit)


                newstring = StrConv(aecpoint.Rawdescription, upperlower)
                aecpoint.Rawdescription = newstring
                Call UPDATEPOINT(aecpoint)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Runs checkifstring and checkkdf for every point in a snapshot of the index. checkkdf's
    ''' return value is discarded.
    ''' </summary>
    Public Sub refreshpts()
        Dim newaecpoint As surveypoint 'declare surveypoint type variable
        For Each newaecpoint In all_pointsarray.Values.ToList

            'grab a keyrecord if we can from incoming point description
            joincode = checkifstring(newaecpoint.Rawdescription)
            Call checkkdf(newaecpoint)

        Next

    End Sub
    ''' <summary>
    ''' Orders the points that share a chosen code and joins them in that order. The code is the
    ''' first word of the picked point's description, cut at its first '.'. With a centre point,
    ''' each matching point is keyed by its angle about the centre, measured counterclockwise from
    ''' the start point; with Enter at the centre prompt, it is keyed by its distance from the start
    ''' point. The sorted list goes to sort_aecpoints and, when the code is a string code, to
    ''' DELETESTRINGS, joinbycode and exporttofile.
    ''' </summary>
    Public Sub SORTBYANGLE()
        Dim flagarray() As String
        Dim newstring
        Dim countit
        Dim centrept(2) As Double
        Dim ptanglept(2) As Double
        Dim anglevalue
        Dim anglenode As Integer


        On Error GoTo nocentrept

        MsgBox("Select Code to Process")
        newaecpoint = SELECTPT()
        centrept(0) = newaecpoint.Easting
        centrept(1) = newaecpoint.Northing
        centrept(2) = 0
        On Error GoTo no_startpt

        anglenode = -1
        Dim incluster
        ' Enter at this prompt raises an error. no_startpt uses the picked point when the message
        ' is the keyword one, and Resume Next continues with the centre prompt.
        incluster = sub_registry.App.ActiveDocument.Utility.GetPoint(centrept, "Select Start Point <Enter to use Point Selected>")

        centrept(0) = incluster(0)
        centrept(1) = incluster(1)
        centrept(2) = incluster(2)
        Dim centrepoint As Boolean = False
        On Error GoTo no_centre_point
        ' An error here, as from Enter, sends control to no_centre_point. That handler sets
        ' centrepoint and resumes after this line, so incluster keeps the start point and
        ' distances are measured from it.
        incluster = sub_registry.App.ActiveDocument.Utility.GetPoint(centrept, "Select Centre Point <Enter for Linear Sort>")
        On Error GoTo nocentrept
        If centrepoint = False Then
            ' anglevalue is the direction from the centre to the start point; each point's angle
            ' is measured relative to it.
            anglevalue = sub_registry.App.ActiveDocument.Utility.AngleFromXAxis(incluster, centrept)

        End If

        flagarray = Split(newaecpoint.Rawdescription, " ", , vbTextCompare)
        joincode = flagarray(0)
        If InStr(joincode, ".") > 0 Then joincode = Left(joincode, InStr(joincode, ".") - 1)

        countit = -1
        ReDim POINTNUMBERS(0)
        For Each aecpoint In all_pointsarray.Values.ToList
            countit = countit + 1
            flagarray = Split(aecpoint.Rawdescription, " ", , vbTextCompare)
            ' Each description word is cut at its first '.' and compared case-insensitively with
            ' joincode, so "KB.2" and "kb" both match code "KB".
            For Each newstring In flagarray
                If InStr(newstring, ".") > 0 Then
                    newstring = Left(newstring, InStr(newstring, ".") - 1)
                End If

                If newstring = joincode Then

                    anglenode = anglenode + 1

                    ReDim Preserve POINTNUMBERS(anglenode)
                    ReDim Preserve ptorder(anglenode)
                    ReDim Preserve tempptlist(anglenode)

                    POINTNUMBERS(anglenode) = aecpoint.Number
                    tempptlist(anglenode) = aecpoint

                    ptorder(anglenode).number = aecpoint.Number
                    ptanglept(0) = tempptlist(anglenode).Easting
                    ptanglept(1) = tempptlist(anglenode).Northing
                    ptanglept(2) = 0
                    If centrepoint Then
                        ptorder(anglenode).ptdimension = distance(centrept, ptanglept)
                    Else
                        ' Angles are relative to the start direction and wrapped into the range 0
                        ' to 2π. With the start due east of the centre, a point due north gets π/2
                        ' and a point due south gets -π/2 + 2π = 3π/2, so the points follow
                        ' counterclockwise from the start.
                        ptorder(anglenode).ptdimension = sub_registry.App.ActiveDocument.Utility.AngleFromXAxis(incluster, ptanglept) - anglevalue
                        If ptorder(anglenode).ptdimension < 0 Then ptorder(anglenode).ptdimension = ptorder(anglenode).ptdimension + CDbl(2 * pi)
                    End If

                End If
            Next
        Next
        ' sort_dimension must run first: it reorders tempptlist by ptorder's keys, and
        ' sort_aecpoints then receives the sorted list.
        Call sort_dimension()
        Call sort_aecpoints(tempptlist)
        checkmaxdistance = False
        joincode = checkifstring(joincode)
        If isstring Then

            ' pointsarray is rebuilt in sorted order from tempptlist for the calls below.
            pointsarray = New ArrayList
            For Each aecpoint In tempptlist
                pointsarray.Add(aecpoint.Number)
            Next
            'reconstitute POINTS array to ptorder
            Call DELETESTRINGS(joincode)
            joinbycode()
            Call exporttofile(False)
        End If
        Exit Sub
' no_startpt falls back to the picked point for a keyword reply, no_centre_point switches to
' distance sorting, and nocentrept ends the command quietly for any other error, including a
' failure in SELECTPT.
no_startpt:

        If UCase(Err.Description) = "USER INPUT IS A KEYWORD" Then
            incluster = centrept
        End If
        Err.Clear()
        Resume Next
no_centre_point:

        centrepoint = True
        Err.Clear()
        Resume Next
nocentrept:

    End Sub
    ''' <summary>
    ''' Bubble sort by ascending ptdimension that swaps tempptlist entries alongside ptorder, so
    ''' index i in both arrays still refers to the same point. tempptlist must have at least as many
    ''' entries as ptorder.
    ''' </summary>
    Public Sub sort_dimension()
        Dim swapped As Boolean = True
        Dim runt As Integer
        Dim struct_temp As surveypoint
        Dim sort_temp As ptordertype
        Do While swapped
            swapped = False
            For runt = 0 To UBound(ptorder) - 1
                If ptorder(runt).ptdimension > ptorder(runt + 1).ptdimension Then
                    'swop points and pot order
                    struct_temp = tempptlist(runt)
                    tempptlist(runt) = tempptlist(runt + 1)
                    tempptlist(runt + 1) = struct_temp

                    sort_temp = ptorder(runt)
                    ptorder(runt) = ptorder(runt + 1)
                    ptorder(runt + 1) = sort_temp

                    swapped = True
                End If
            Next
        Loop
    End Sub
    ''' <summary>
    ''' Adds cyan point entities at y = 5 for x = 5, 10, 15, 20 and 25, five in all, since the loop
    ''' stops once x reaches 30. It then zooms to the drawing extents.
    ''' </summary>
    Public Sub Example_AddPoint()
        ' Add  a point to the model at (5,5,0) 
        ' for  x values 5 to 25:

        Dim apoint As AcadPoint

        Dim pnt(0 To 2) As Double

        pnt(0) = 5
        pnt(1) = 5
        pnt(2) = 0
        pnt(0) = 5
        Do
            apoint = App.ActiveDocument.ModelSpace.AddPoint(pnt)
            apoint.color = ACAD_COLOR.acCyan
            pnt(0) = pnt(0) + 5
        Loop Until pnt(0) > 25

        App.ActiveDocument.Application.ZoomAll()

    End Sub
    Dim averagepointdelete As Boolean
    ''' <summary>
    ''' Averages the coordinates and Elevation of the picked points and adds the result as a new
    ''' point with the next free number; at least two points are needed. For example, (0, 0, 10) and
    ''' (2, 4, 12) give (1, 2, 11) with description "&lt;first description&gt; Averaged 2". Each
    ''' source description gains a "CHK " prefix unless it already starts with "CHK". That change is
    ''' stored in the index only, not written to the blocks.
    ''' </summary>
    Public Sub averagepointsub()

        Dim testpoint As surveypoint
        Dim x, a
        Dim avpoint(2) As Double 'array is 3 coordinates
        App.ActiveDocument.Utility.Prompt(vbCrLf & "Select Points to Average : ")
        On Error Resume Next
        ' An existing "SSET" is deleted before getblockpts runs; On Error Resume Next lets the
        ' lookup fail quietly when there is none.
        Dim aselset As BricscadApp.AcadSelectionSet = App.ActiveDocument.SelectionSets.Item("SSET")
        If Err.Number = 0 Then
            App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        End If
        Call getblockpts() ' updates pointsarray
        Dim cycle As Integer = -1
        If pointsarray.Count > 1 Then
            x = pointsarray.Count
            avpoint(0) = 0
            avpoint(1) = 0
            avpoint(2) = 0
            For Each a In pointsarray
                aecpoint = all_pointsarray(a)
                cycle = cycle + 1
                avpoint(0) = avpoint(0) + aecpoint.Easting
                avpoint(1) = avpoint(1) + aecpoint.Northing
                avpoint(2) = avpoint(2) + aecpoint.Elevation
                ' The first point's description, in selection order, becomes the base of the new
                ' point's description.
                If cycle = 0 Then
                    code = aecpoint.Rawdescription
                End If
                If Left(aecpoint.Rawdescription, 3) <> "CHK" Then
                    aecpoint.Rawdescription = "CHK " & aecpoint.Rawdescription
                    all_pointsarray(aecpoint.Number) = aecpoint
                End If
            Next
            testpoint.Number = 0


            testpoint.Easting = avpoint(0) / x
            testpoint.Northing = avpoint(1) / x
            testpoint.Elevation = avpoint(2) / x
            testpoint.True_elevation = testpoint.Elevation

            ' Format$ with no pattern writes the count as plain digits.
            testpoint.Rawdescription = code & " Averaged " & Format$(x)

            Call stringer_addpoint(testpoint)
        End If
    End Sub
    ''' <summary>
    ''' Both entry points set averagepointdelete and then run the shared averaging routine.
    ''' </summary>
    Public Sub averagepoint()
        averagepointdelete = False
        averagepointsub()
    End Sub
    Public Sub averageptdelete()
        averagepointdelete = True
        averagepointsub()
    End Sub
    ''' <summary>
    ''' Orders the points that share a code by repeatedly taking the nearest remaining point, then
    ''' joins them in that order. The first pick is the location the first search measures from. An
    ''' optional second pick chooses the start point and the code; otherwise the first pick serves
    ''' for both. Matching points are rearranged so the start point comes first, and each later slot
    ''' is filled with the point nearest to the one before it.
    ''' </summary>
    Public Sub SORTBYnextdimension()
        'sorts pointnumbers according to closest point to the first one selected
        Dim newstring
        Dim monitor1 As Integer 'these two monitor the number of joins and points to be processed
        Dim monitor2 As Integer
        Dim monitor3 As Integer
        Dim centrept(2) As Double
        Dim pointcentrept(2) As Double

        On Error GoTo no_NEXTdimension_ENTRY
        newaecpoint = SELECTPT()
        If newaecpoint.Number = 0 Then Exit Sub ' user cancelled

        'newaecpoint this is the base point to do the next dimension sort
        centrept(0) = newaecpoint.Easting
        centrept(1) = newaecpoint.Northing
        centrept(2) = 0
        'first select which point to start comparing
        aecpoint.Number = 0

        aecpoint = SELECTPT()
        If aecpoint.Number > 0 Then
            newaecpoint = aecpoint
        End If

        Dim flagarray() As String = newaecpoint.Rawdescription.Split(" ")

        joincode = "kkkk"
        joincode = flagarray(0)


        If InStr(joincode, ".") > 0 Then joincode = Left(joincode, InStr(joincode, ".") - 1)

        monitor1 = -1
        ReDim storepts(0)
        Dim point_to_use As Integer = newaecpoint.Number
        Dim collated_points As Boolean = False
        ReDim tempptlist(0)
        Dim smallest_dimension As Double
        Dim smallest_dimension_point As Integer
        For Each aecpoint In all_pointsarray.Values.ToList
            flagarray = Split(aecpoint.Rawdescription, " ", , vbTextCompare)
            For Each newstring In flagarray
                If InStr(newstring, ".") > 0 Then
                    newstring = Left(newstring, InStr(newstring, ".") - 1)
                End If

                If newstring = joincode Then
                    'once you find a match compare againity all the rest
                    monitor1 = monitor1 + 1
                    ReDim Preserve tempptlist(monitor1)
                    tempptlist(monitor1) = aecpoint
                End If
            Next
        Next
        monitor2 = tempptlist.GetLength(0) - 1
        For monitor1 = 0 To monitor2
            ' The start point is swapped into index 0; if it is already there, nothing moves.
            If tempptlist(monitor1).Number = point_to_use Then
                If monitor1 = 0 Then
                    Exit For
                Else
                    newaecpoint = tempptlist(0)
                    tempptlist(0) = tempptlist(monitor1)
                    tempptlist(monitor1) = newaecpoint
                End If
                Exit For

            End If
        Next
        monitor2 = tempptlist.GetLength(0) - 1
        ' Greedy nearest-neighbour pass: for slot monitor1 + 1, the closest point among those
        ' after monitor1 is found and swapped in, and the search centre moves to it. With start
        ' A(0,0), B(5,0) and C(1,0), C is taken first and then B, giving A, C, B. Only distances
        ' below 1000000 are considered.
        For monitor1 = 0 To monitor2
            smallest_dimension = 1000000
            For monitor3 = monitor1 + 1 To tempptlist.GetLength(0) - 1

                pointcentrept(0) = tempptlist(monitor3).Easting
                pointcentrept(1) = tempptlist(monitor3).Northing
                pointcentrept(2) = 0
                curdist = distance(centrept, pointcentrept)
                If curdist < smallest_dimension Then
                    smallest_dimension = curdist
                    smallest_dimension_point = monitor3
                End If
            Next
            newaecpoint = tempptlist(smallest_dimension_point)
            ' After a completed For loop the counter is one past its limit, so monitor3 exceeds
            ' monitor1 + 1 exactly when candidates remained and the inner loop ran. On the last
            ' slot no swap happens.
            If monitor3 > monitor1 + 1 Then
                tempptlist(smallest_dimension_point) = tempptlist(monitor1 + 1)
                tempptlist(monitor1 + 1) = newaecpoint
            End If
            centrept(0) = newaecpoint.Easting

            centrept(1) = newaecpoint.Northing

        Next

        'reconstitute POINTS array to ptorder
        Call sort_aecpoints(tempptlist)
        joincode = checkifstring(joincode)
        checkmaxdistance = False
        If isstring Then

            joinbycode()
            Call exporttofile(False)
        End If
' Any error after the handler is set, including a cancelled pick, ends the command here.
no_NEXTdimension_ENTRY:
    End Sub
    ''' <summary>
    ''' Centres the view on the upper corner of the bounding box of the last entity in model space,
    ''' with a view height of 50 drawing units.
    ''' </summary>
    Public Sub zoomtolast()
        Dim newaecpoint As AcadEntity
        Dim pl As Object
        Dim pu As Object
        Dim lastentity As Integer
        lastentity = App.ActiveDocument.ModelSpace.Count - 1


        newaecpoint = App.ActiveDocument.ModelSpace.Item(lastentity)
        newaecpoint.GetBoundingBox(pl, pu)
        App.ActiveDocument.Application.ZoomCenter(pu, 50)
    End Sub
    'last one here was make surveypoints and this one is copy block

    Public Sub makenewpoints()
        ' The description field starts from the USERS2 system variable when that holds text, and
        ' otherwise from "NewPoint". startpointnumber persists between calls and is moved on to
        ' the next free number: with a previous start of 10 and points 10 and 11 present, the form
        ' opens at 12.
        Dim frm As form_makepoints = New form_makepoints
        If Len(App.ActiveDocument.GetVariable("users2")) > 0 Then
            frm.tb_description.Text = App.ActiveDocument.GetVariable("users2")
        Else
            frm.tb_description.Text = "NewPoint"
        End If


        If startpointnumber = 0 Then startpointnumber = 1

        startpointnumber = getnextnumber(startpointnumber)
        frm.TextBox_startnumber.Text = startpointnumber
        Application.ShowModelessDialog(frm)

    End Sub
    ''' <summary>
    ''' Labels a picked point with its X and Y, two decimals each on separate lines, in MText joined
    ''' to the point by a leader. When reading MSpace succeeds, it switches to paper space for the
    ''' picks, translates the picked point from paper space to display coordinates for the text, and
    ''' draws in paper space. The MSpace state is restored at the end.
    ''' </summary>
    Public Sub WRITECoords()
        On Error Resume Next
        Dim ms As Boolean
        Dim mspace_checked As Boolean
        Dim ptarray()
        Dim x(0 To 5) As Double
        'note x(0) to (2) are leader arrow 3,4, and 5 are the mtext placement
        On Error Resume Next
        ms = App.ActiveDocument.MSpace
        If Err.Number <> 0 Then
            mspace_checked = False
            Err.Clear()
        Else
            mspace_checked = True
            App.ActiveDocument.MSpace = False
        End If
        On Error GoTo errorhandler

        Dim ReturnPoint = App.ActiveDocument.Utility.GetPoint(, "Indicate Point : ")

        If mspace_checked Then
            ptarray = App.ActiveDocument.Utility.TranslateCoordinates(ReturnPoint, AcCoordinateSystem.acPaperSpaceDCS, AcCoordinateSystem.acDisplayDCS, 0)
        Else
            ptarray = ReturnPoint
        End If
        If IsArray(ReturnPoint) Then
            Dim n = App.ActiveDocument.Utility.GetPoint(ReturnPoint, "Select Text Placement Point : ")

            Dim STRTEXT As String
            STRTEXT = ""

            STRTEXT = Format$(ptarray(0), "0.00") & vbCrLf & Format$(ptarray(1), "0.00")
            Dim M As BricscadDb.AcadMText
            Dim thisdrawingheight As Double = 2
            If mspace_checked Then
                M = App.ActiveDocument.PaperSpace.AddMText(n, 20, STRTEXT)
            Else
                M = App.ActiveDocument.ModelSpace.AddMText(n, 20, STRTEXT)
            End If

            M.AttachmentPoint = AcAttachmentPoint.acAttachmentPointMiddleLeft
            ' The text hangs to the right of the placement point, attached middle-left, unless the
            ' placement is left of the picked point, in which case it is attached middle-right.
            If n(0) < ReturnPoint(0) Then M.AttachmentPoint = AcAttachmentPoint.acAttachmentPointMiddleRight

            ' The text height, the text width of 20 and the arrowhead size are fixed drawing units
            ' and do not follow the drawing scale.
            M.Height = 2
            M.InsertionPoint = n
            x(0) = ReturnPoint(0)
            x(1) = ReturnPoint(1)
            x(2) = ReturnPoint(2)
            x(3) = n(0)
            x(4) = n(1)
            x(5) = n(2)

            Dim monleader As BricscadDb.AcadLeader
            If mspace_checked Then
                monleader = App.ActiveDocument.PaperSpace.AddLeader(x, M, AcLeaderType.acLineWithArrow)
            Else

                monleader = App.ActiveDocument.ModelSpace.AddLeader(x, M, AcLeaderType.acLineWithArrow)
            End If

            monleader.ArrowheadSize = 2
            monleader.VerticalTextPosition = AcDimVerticalJustification.acVertCentered
        End If
        If mspace_checked Then

            App.ActiveDocument.MSpace = ms
        End If
errorhandler:
        On Error GoTo 0
    End Sub
    ''' <summary>
    ''' For every key record whose code names a block in this drawing, copyblock turns that block
    ''' into a "surveypoint_" block that carries point attributes.
    ''' </summary>
    Public Sub makesurveypoints()
        'gets rid of all the OGPOINTS in block drawing
        For Each keyrecord In KEYRECORDS
            'NB >>vital here to call keyrecord only once as it is different on each call
            For Each newblock As BricscadDb.AcadBlock In App.ActiveDocument.Blocks

                If newblock.Name = keyrecord.code Then
                    Call copyblock(keyrecord.code, keyrecord.code)
                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' Turns a plain block into a point style block named "surveypoint_" plus its name, and returns
    ''' that name or "" on failure. A block not yet in the drawing is loaded from blockdirectory by
    ''' inserting "&lt;name&gt;.dwg" and deleting the reference. The definition itself is renamed,
    ''' so the old name no longer exists afterwards, and check_block_suits adds the point
    ''' attributes. With layerbycode, the attributes go on code-prefixed layers and the function
    ''' returns at once. Otherwise the block is exploded at the origin and its pieces are written to
    ''' "&lt;blockdirectory&gt;\surveypoint_&lt;name&gt;.dwg".
    ''' </summary>
    Public Function copyblock(ByVal surveyblockname As String, ByVal existingblockname As String, Optional ByVal layerbycode As String = "<none>") As String
        'this sub copyblock takes a block free of attributes and saves it as a block with X no of attributes
        Dim newsurveyblockname As String = "surveypoint_" & existingblockname
        Dim newblock As BricscadDb.AcadBlock
        Dim blockisthere As Boolean = False


        If blockdirectory.Length = 0 Then Call getbaseinfo()


        startpt(0) = 0
        startpt(1) = 0

        Dim selset As BricscadApp.AcadSelectionSet

        Try
            ' Any earlier "sstemp" set is deleted so that Add with that name does not fail; the
            ' Catch covers the case where none exists.
            selset = App.ActiveDocument.SelectionSets.Item("sstemp")
            selset.Delete()
        Catch ex As System.Exception

        End Try

        selset = App.ActiveDocument.SelectionSets.Add("sstemp")
        Dim sourceblockfilename As String
        ' A missing trailing backslash is added, so "blocks" and "blocks\" both give
        ' "blocks\TREE.dwg" for a block named TREE.
        If Right$(blockdirectory, 1) <> "\" Then
            sourceblockfilename = blockdirectory & "\"
        Else
            sourceblockfilename = blockdirectory
        End If


        For Each newblock In App.ActiveDocument.Blocks

            If newblock.Name = existingblockname Then
                blockisthere = True
                Exit For
            End If
        Next
        If blockisthere = False Then
            'INSERT THE BLOCK OF THE SAME NAME WITHOUT ATTRIBUTES
            Dim insline As Object
            Try

                insline = App.ActiveDocument.ModelSpace.InsertBlock(startpt, sourceblockfilename & existingblockname & ".dwg", 1, 1, 1, 0)
            Catch
                MsgBox("Error with Conversion")
                Return ""
            End Try

            If insline Is Nothing Then
                Return ""
            End If
            insline.Delete()
            newblock = App.ActiveDocument.Blocks.Item(existingblockname)
        End If
        If Right$(blockdirectory, 1) <> "\" Then
            sourceblockfilename = blockdirectory & "\" & newsurveyblockname
        Else
            sourceblockfilename = blockdirectory & newsurveyblockname
        End If
        Try

            newblock.Name = newsurveyblockname
            If layerbycode = "<none>" Then
                Call check_block_suits(newblock)
            Else
                Call check_block_suits(newblock, layerbycode)
                Return newsurveyblockname
            End If

            Dim blockref As BricscadDb.AcadBlockReference

            blockref = App.ActiveDocument.ModelSpace.InsertBlock(startpt, newsurveyblockname, 1, 1, 1, 0)
            Dim insertedobjects() As AcadEntity
            Dim aent As AcadEntity
            Dim explodedobjects() As Object

            ' Exploding copies the block's contents into model space as separate entities, and
            ' these form the selection that Wblock writes. They and the reference are then
            ' deleted, so the drawing keeps only the renamed definition.
            explodedobjects = blockref.Explode
            ReDim insertedobjects(explodedobjects.Length - 1)
            explodedobjects.CopyTo(insertedobjects, 0)
            selset.AddItems(insertedobjects)

            App.ActiveDocument.Wblock(sourceblockfilename & ".dwg", selset)
            For Each aent In insertedobjects
                aent.Delete()
            Next
            blockref.Delete()

            Return newsurveyblockname
        Catch
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Writes each ordinary block definition to its own drawing file in a fixed folder, named after
    ''' the block. Names containing "*", "|" or "_ZZ" are skipped, as are external references. Each
    ''' remaining block is inserted at the origin at scale 7.2 and exploded, the pieces are written
    ''' through Wblock, and the temporary entities are then deleted.
    ''' </summary>
    Public Sub exportallblocks()

        startpt(0) = 0
        startpt(1) = 0

        Dim selset As BricscadApp.AcadSelectionSet
        Dim newblock As BricscadDb.AcadBlock
        For Each newblock In App.ActiveDocument.Blocks

            Try
                selset = App.ActiveDocument.SelectionSets.Item("sstemp")
                selset.Delete()
            Catch ex As System.Exception

            End Try
            Dim mybool As Boolean = True
            If InStr(newblock.Name, "*") <> 0 Then mybool = False
            If InStr(newblock.Name, "|") <> 0 Then mybool = False
            If InStr(newblock.Name, "_ZZ") <> 0 Then mybool = False
            If newblock.IsXRef Then mybool = False
            If mybool = True Then


                selset = App.ActiveDocument.SelectionSets.Add("sstemp")

                Dim blockref As BricscadDb.AcadBlockReference

                blockref = App.ActiveDocument.ModelSpace.InsertBlock(startpt, newblock.Name, 7.2, 7.2, 7.2, 0)
                Dim insertedobjects() As AcadEntity
                Dim aent As AcadEntity
                Dim explodedobjects() As Object

                explodedobjects = blockref.Explode
                ReDim insertedobjects(explodedobjects.Length - 1)
                explodedobjects.CopyTo(insertedobjects, 0)
                selset.AddItems(insertedobjects)

                App.ActiveDocument.Wblock("c:\programdata\misatix\" & newblock.Name & ".dwg", selset)
                For Each aent In insertedobjects
                    aent.Delete()
                Next
                blockref.Delete()
            End If
        Next

    End Sub
    ''' <summary>
    ''' Makes a style block definition available under newblockname. It first tries to load
    ''' "&lt;name&gt;.dwg" from blockdirectory by inserting and deleting a reference, then checks
    ''' the block's attributes. If that fails, it builds a definition at the origin: a circle of
    ''' radius 0.75 when the name contains "_noncont" in any case, otherwise a point entity, both on
    ''' layer "0", plus the point attribute definitions.
    ''' </summary>
    Public Sub createnewblock(ByRef newblockname As String)
        Dim newblock As BricscadDb.AcadBlock
        Dim point1 As BricscadDb.AcadPoint
        Dim compcircle As BricscadDb.AcadCircle
        Dim aattr As BricscadDb.AcadAttribute
        Dim newlayer As BricscadDb.AcadLayer
        Dim center_point(2) As Double

        center_point(0) = 0
        center_point(1) = 0
        If blockdirectory.Length = 0 Then Call getbaseinfo()

        Dim blockref As BricscadDb.AcadBlockReference
        Dim sourceblockfilename As String
        If Right$(blockdirectory, 1) <> "\" Then
            sourceblockfilename = blockdirectory & "\" & newblockname
        Else
            sourceblockfilename = blockdirectory & newblockname
        End If

        Try
            blockref = App.ActiveDocument.ModelSpace.InsertBlock(center_point, sourceblockfilename & ".dwg", 1, 1, 1, 0)
            blockref.Delete()

            newblock = App.ActiveDocument.Blocks.Item(newblockname)
            Call check_block_suits(newblock)
        Catch
            newblock = App.ActiveDocument.Blocks.Add(center_point, newblockname)
            If InStr(newblockname, "_noncont", vbTextCompare) <> 0 Then
                compcircle = newblock.AddCircle(center_point, 0.75)
                compcircle.Layer = "0"
            Else
                point1 = newblock.AddPoint(center_point)

                point1.Layer = "0"
            End If



            ' Attributes are laid out at x = 2: Point_Number at y = 2, Description at -1,
            ' Elevation and the invisible True_Elevation at -4, and the invisible Contourable and
            ' Num_Decimals (default "3") at -7. Unlike in check_block_suits, number, description
            ' and elevation stay visible, and the layers carry no code prefix.
            center_point(0) = 2
            center_point(1) = center_point(1) + 2
            Call CreateLayer("Point_Number", 7)

            'add attribute
            aattr = newblock.AddAttribute(2, AcAttributeMode.acAttributeModeNormal, "Point Number", center_point, "Point_Number", "0")
            aattr.Layer = "Point_Number"
            center_point(1) = center_point(1) - 3
            Call CreateLayer("Description", 7)

            aattr = newblock.AddAttribute(2, AcAttributeMode.acAttributeModeNormal, "Description", center_point, "Description", "")
            aattr.Layer = "Description"
            center_point(1) = center_point(1) - 3
            Call CreateLayer("Elevation", 7)

            aattr = newblock.AddAttribute(2, AcAttributeMode.acAttributeModeNormal, "Elevation", center_point, "Elevation", "0")
            aattr.Layer = "Elevation"
            aattr = newblock.AddAttribute(2, AcAttributeMode.acAttributeModeInvisible, "Actual Elevation", center_point, "True_Elevation", "0")
            aattr.Layer = "Elevation"
            center_point(1) = center_point(1) - 3
            Call CreateLayer("Contourable", 7)

            aattr = newblock.AddAttribute(2, AcAttributeMode.acAttributeModeInvisible, "Contourable", center_point, "Contourable", "Y")
            aattr.Layer = "Contourable"
            aattr = newblock.AddAttribute(2, AcAttributeMode.acAttributeModeInvisible, "No. of Decimals", center_point, "Num_Decimals", "3")
            aattr.Layer = "Contourable"
        End Try

    End Sub
    ''' <summary>
    ''' Copies the geometry of block existingblockname into a new definition named bname and returns
    ''' bname. If bname already exists, a message is shown and bname is returned with nothing
    ''' copied. If the source block is missing the result is Nothing, and a failure while copying
    ''' returns "". The copy is made by inserting the source at the origin, exploding it, copying
    ''' the pieces into the new definition with CopyObjects, and deleting the temporary entities.
    ''' </summary>
    Public Function CloneNewBlock(ByVal existingblockname As String, ByVal bname As String) As String

        Dim blockposndim(2) As Double
        Dim centrept(2) As Double
        Dim counter As Long
        Dim blockref As BricscadDb.AcadBlockReference
        Dim aend As BricscadDb.AcadEntity
        Dim asblock As BricscadDb.AcadBlock
        blockposndim(0) = 0
        blockposndim(1) = 0
        blockposndim(2) = 0

        Dim blockfound As Boolean = False
        For Each newblock As BricscadDb.AcadBlock In App.ActiveDocument.Blocks
            If newblock.Name = existingblockname Then
                blockfound = True
                Exit For
            End If
        Next

        If blockfound Then

            App.ActiveDocument.SetVariable("DELOBJ", 1)

            For Each asblock In App.ActiveDocument.Blocks

                If asblock.Name = bname Then
                    MsgBox("Block " & bname & " does already exist" & vbCrLf & "Exit program")
                    Return bname

                End If

            Next


            Dim alines

            Try

                blockref = App.ActiveDocument.ModelSpace.InsertBlock(blockposndim, existingblockname, 1, 1, 1, 0)
                alines = blockref.Explode

                Dim Block_array(alines.Length - 1) As BricscadDb.AcadEntity
                alines.CopyTo(Block_array, 0)

                asblock = App.ActiveDocument.Blocks.Add(blockposndim, bname)

                App.ActiveDocument.database.CopyObjects(Block_array, asblock)
                For counter = 0 To UBound(alines)
                    Block_array(counter).Delete()
                Next


                Try
                    blockref.Delete()
                Catch
                End Try
                Return bname
            Catch
                Return ""
            End Try
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Adds a point from raw values through stringer_addbasicpoint. It therefore always gets the
    ''' "surveypoint" block and the first free number at or above ptnumber (at least 1): asking for
    ''' 7 when 7 and 8 exist gives 9.
    ''' </summary>
    Public Sub create_transformed_pts(ptnumber As Long, e As Double, n As Double, z As Double, c As String)
        Dim dummypoint As surveypoint
        dummypoint.Number = ptnumber
        dummypoint.Easting = e
        dummypoint.Northing = n
        dummypoint.True_elevation = z
        dummypoint.Elevation = dummypoint.True_elevation
        dummypoint.Rawdescription = c


        Call stringer_addbasicpoint(dummypoint)
    End Sub
End Module

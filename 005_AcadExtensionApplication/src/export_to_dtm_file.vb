' Builds a terrain surface through CSDApi from the drawing's survey points and its 3D polylines on
' layers matching TOPO3D*, and provides helper views of the same data. The surface name passes
' between runs through the module field SURFACENAME and the drawing variable users4;
' getsurfacename fills them, and exporttofile reads them before it builds. exporttofile,
' QDTM_MODULE and CROSSING_BREAKLINES each rebuild the shared selection set SSETBLS from the
' FilterType/FilterData fields, then walk it. QDTM_MODULE sorts points and breaklines into
' contourable and non-contourable lists in a form, and CROSSING_BREAKLINES reports where
' breaklines cross in plan. Option Compare Text makes every string = and InStr test here
' case-insensitive, so "nobuild", "contourable" and "str-" match in any case.
Option Compare Text
Imports Bricscad.ApplicationServices
Imports Bricscad.Windows
Imports BricscadDb
Imports BricscadApp
Imports Teigha.Colors
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports System.IO
Imports CSDApi

Imports torriRia.BELVETECGeom

Module export_to_dtm_file
    ''' <summary>
    ''' Filled by CROSSING_BREAKLINES with one entry per reported crossing, holding the two 3D
    ''' polylines that cross; each run writes entries again from index 0.
    ''' </summary>
    Public xingpolylines() As topolylines
    Structure topolylines
        Dim polyline1 As Acad3DPolyline
        Dim polyline2 As Acad3DPolyline
    End Structure

    Dim str_dtmdata As String
    Dim sNumber As String
    Dim coordinates
    ''' <summary>
    ''' Module-level loop counter, used by the For loops in exporttofile and QDTM_MODULE;
    ''' getsurfacename and CROSSING_BREAKLINES declare their own local i.
    ''' </summary>
    Dim i As Integer = 0
    Dim jk As Integer
    Dim acad_3DPOLY As Acad3DPolyline
    Dim acad_lwpoly As AcadLWPolyline
    Dim acad_2dpoly As AcadPolyline
    Dim acad_object As AcadObject
    Dim myDwg As AcadDocument
    Dim projectName As String
    Dim pathName As String
    Dim extension As String
    Dim drawingName As String
    Dim mBaseDirectory As String
    Dim mDataFolder As String
    ''' <summary>
    ''' Empty means no surface chosen yet; the value "nobuild" (any case) makes exporttofile stop
    ''' before building.
    ''' </summary>
    Public SURFACENAME As String = ""
    ''' <summary>
    ''' When True, exporttofile returns at once unless the caller passes forcebuild.
    ''' </summary>
    Public dumbdownsurface As Boolean = False
    ''' <summary>
    ''' Set once the unsaved-drawing message has appeared, so getsurfacename shows it only once per
    ''' session.
    ''' </summary>
    Public alreadywarned As Boolean = False
    ''' <summary>
    ''' Points of the group named "contourable"; Nothing means no such group was found, and callers
    ''' then filter all points themselves.
    ''' </summary>
    Dim contourablepoints As SA_POINTS.surveypoint()
    ''' <summary>
    ''' Selection filter pairs: DXF group code 0 selects by entity type, and 8 selects by layer
    ''' name, which may use wildcards.
    ''' </summary>
    Dim FilterType(1) As Short
    Dim FilterData(1) As Object

    ''' <summary>
    ''' Asks for the surface name first, then builds the surface under it.
    ''' </summary>
    Sub exporttofile_getsurface()
        getsurfacename(1)
        exporttofile()

    End Sub
    ''' <summary>
    ''' Stores the chosen name in users4 and "NOBUILD" in users5, then issues a command; the
    ''' trailing space in the command string submits it.
    ''' </summary>
    Sub SDTM_MODULE()
        getsurfacename(1)
        App.ActiveDocument.SetVariable("users4", SURFACENAME)
        App.ActiveDocument.SetVariable("users5", "NOBUILD")
        App.ActiveDocument.SendCommand("arduv7createDTMStringer ")

    End Sub

    ''' <summary>
    ''' Builds the surface named SURFACENAME. It runs the CSD initialisation once, resolves the
    ''' name, and turns each TOPO3D* 3D polyline into vertices plus breakline segments. It then
    ''' appends the contourable survey points and passes everything to CreateCSDSurface. Creation
    ''' errors appear in a message box and are not rethrown.
    ''' </summary>
    Sub exporttofile(Optional ByVal forcebuild As Boolean = False)

        Dim cod As Object
        Dim xDataType As Object

        ' CSDInitialised is shared with getsurfacename, so the init command is sent at most once;
        ' vbCr ends the command.
        If Not CSDInitialised Then
            App.ActiveDocument.SendCommand("ARDUV7INITCSD " & vbCr)
            CSDInitialised = True
        End If
        If dumbdownsurface Then
            If Not forcebuild Then
                Exit Sub
            End If
        End If

        'lists to hold the points and breaklines of the surface
        Dim bpoints As New List(Of point)
        Dim breaklines As New List(Of breakline)
        Dim externalsegments As New List(Of segment)
        Dim acad_entities(0) As AcadEntity
        get_all_blockpts() 'loads in all the points in the dwg

        ' The name is resolved in this order: the module field, then the drawing's users4, then
        ' the selection dialog. Each path that settles a name also clears users5.
        If SURFACENAME = "" Then
            'the previously selected surface is stored in the drawing
            SURFACENAME = App.ActiveDocument.GetVariable("users4")
            If SURFACENAME = "" Then
                'move to the latest surface name routine
                getsurfacename(0)
                If SURFACENAME = "" Then Exit Sub

                App.ActiveDocument.SetVariable("users4", SURFACENAME)
                App.ActiveDocument.SetVariable("users5", "")

            End If


        Else
            App.ActiveDocument.SetVariable("users4", SURFACENAME)
            App.ActiveDocument.SetVariable("users5", "")

        End If

        If mod_main.stringer_debugging Then 'stringer_debugging is a global variable
            MsgBox("Surface Name set: Surface name is " & SURFACENAME)
        End If

        ' Because of Option Compare Text, "NOBUILD" or any other casing also stops here.
        If SURFACENAME = "nobuild" Then
            Exit Sub

        End If

        SA_POINTS.aecpoints = Nothing
        contourablepoints = Nothing
        ' If several groups are named "contourable" (any case), the last one wins.
        ' contourablepoints is a module field and is cleared before each search.
        For i = 0 To UBound(point_group_array)
            If point_group_array(i).pointgroupname = "contourable" Then
                contourablepoints = xrecords_class.filter_points(point_group_array(i)) 'store the points of the contourable set of points
            End If
        Next


        '----------------------------------------------------------------------
        '------------- get points from Stringer selection set-----------------
        '----------------------------------------------------------------------

        'generates SSETBLS

        'get the polylines from the Stringer selection set

        FilterType(0) = 0
        ' "POLYLINE" covers both 3D and 2D heavy polylines, so the loop below keeps only
        ' ACDB3DPOLYLINE objects; lightweight polylines are never selected.
        FilterData(0) = "POLYLINE"

        FilterType(1) = 8

        FilterData(1) = "TOPO3D*"

        ' Clears every selection set in the document; failures on individual sets are ignored.
        For Each ssPLines In App.ActiveDocument.SelectionSets
            Try
                ssPLines.Clear()


            Catch

            End Try

        Next

        ' Add fails if SSETBLS already exists; that error is swallowed, and Item then fetches the
        ' set either way.
        Try
            ssPLines = App.ActiveDocument.SelectionSets.Add("SSETBLS") 'define a selection set

        Catch

        End Try
        ssPLines = App.ActiveDocument.SelectionSets.Item("SSETBLS")

        ' acSelectionSetAll scans the whole drawing against the filters without prompting the
        ' user.
        ssPLines.Select(AcSelect.acSelectionSetAll, Reflection.Missing.Value, Reflection.Missing.Value, FilterType, FilterData)


        For Each acad_object In ssPLines 'all those included in the Stringer selection set
            'convert polylines to an array of points
            'acad_object => 3D polylines (TOPO3D*)
            'polylines with no Stringer data are also captured as untyped breaklines

            If acad_object.ObjectName = "ACDB3DPOLYLINE" Then
                ' Flat array of vertex triples: x0, y0, z0, x1, y1, z1 and so on.
                coordinates = acad_object.coordinates
                acad_object.GetXData("Stringer-PTS", cod, xDataType)

                ' Breaklines refer to points by their index in bpoints, so start records where
                ' this polyline's vertices begin. The polyline vertices must be added before the
                ' loose survey points for these indices to stay valid.
                Dim start As Long = bpoints.Count
                Dim fred As Long = 0
                'create breaklines
                For jk = 0 To UBound(coordinates) - 2 Step 3
                    bpoints.Add(New point(coordinates(jk), coordinates(jk + 1), coordinates(jk + 2)))
                    fred += 1
                Next
                Dim startbpoint As Long = start
                ' Segments join consecutive vertices. For example, 4 vertices starting at index 10
                ' give (10,11), (11,12) and (12,13). A single vertex gives no segment, because
                ' endbpoint is then below startbpoint.
                Dim endbpoint As Long = start + fred - 2
                For u As Long = startbpoint To endbpoint
                    breaklines.Add(New breakline(CInt(u), CInt(u + 1)))
                Next
                ' A closed polyline adds the segment from its last vertex back to its first, here
                ' (13,10).
                If acad_object.closed Then
                    breaklines.Add(New breakline(CInt(start + fred - 1), CInt(start)))

                End If
            End If
        Next


        ' With no "contourable" group, a point is dropped if its raw description contains ".U" or
        ' ".Z", or if its elevation is below -998. Only points whose contourable flag is 1 after
        ' these tests are added.
        If contourablepoints Is Nothing Then
            For Each point In all_pointsarray.Values.ToList()
                If InStr(point.Rawdescription, ".U", CompareMethod.Text) Then
                    point.contourable = 0

                End If
                If InStr(point.Rawdescription, ".Z", CompareMethod.Text) Then
                    point.contourable = 0

                End If
                If point.True_elevation < -998 Then
                    point.contourable = 0
                End If
                If point.contourable = 1 Then bpoints.Add(New point(point.Easting, point.Northing, point.True_elevation))
            Next

        Else
            ' Group members are added as they are, without the description or elevation tests.
            For Each point In contourablepoints
                bpoints.Add(New point(point.Easting, point.Northing, point.True_elevation))
            Next
        End If

        Dim checkpointuniqueness As Boolean = False 'Turns uniqueness checking on or off

        'create the surface
        If breaklines.Count = 0 Then
            ' With no breaklines, Nothing is passed in place of the segment and breakline lists;
            ' externalsegments stays empty in either branch.
            Try
                CSDApi.Utilities.CreateCSDSurface("", SURFACENAME, bpoints, True, False, checkpointuniqueness, "standard", Nothing, Nothing, Nothing)
            Catch ex As Exception
                MsgBox("Surface " & SURFACENAME & " could not be created: " & ex.Message)
            End Try
        Else
            Try
                CSDApi.Utilities.CreateCSDSurface("", SURFACENAME, bpoints, True, False, checkpointuniqueness, "standard", externalsegments, breaklines, Nothing)
            Catch ex As Exception
                MsgBox("Surface " & SURFACENAME & " could not be created: " & ex.Message)
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Writes each polyline in ssPLines to file number 1, which the caller must have opened. Each
    ''' record is "New Breakline:" plus the code, then one "x,y" line per vertex with nine decimals,
    ''' then "END". Elevations are not written.
    ''' </summary>
    Private Sub EXPORTPOLYLINES()

        Dim xDataType
        Dim cod
        'export the polylines to a file
        Debug.Print("7")

        For Each acad_object In ssPLines

            coordinates = acad_object.coordinates
            acad_object.GetXData("Stringer-PTS", cod, xDataType)
            ' Without Stringer-PTS xdata, xDataType is not an array, and the breakline is labelled
            ' "Uncoded"; otherwise element 1 supplies the code.
            If IsArray(xDataType) Then
                PrintLine(1, "New Breakline:" & xDataType(1))
            Else
                PrintLine(1, "New Breakline:" & "Uncoded")

            End If

            Select Case acad_object.ObjectName
                Case "ACDB3DPOLYLINE"

                    For jk = 0 To UBound(coordinates) - 2 Step 3
                        'export the polylines to a file
                        PrintLine(1, Format(coordinates(jk), "0.000000000") + "," + Format(coordinates(jk + 1), "0.000000000"))
                    Next
                Case "ACDBPOLYLINE"

                    For jk = 0 To UBound(coordinates) - 2 Step 3
                        'export the polylines to a file
                        PrintLine(1, Format(coordinates(jk), "0.000000000") + "," + Format(coordinates(jk + 1), "0.000000000"))
                    Next
                Case "ACDB2DPOLYLINE"

                    For jk = 0 To UBound(coordinates) - 1 Step 2
                        'export the polylines to a file
                        PrintLine(1, Format(coordinates(jk), "0.000000000") + "," + Format(coordinates(jk + 1), "0.000000000"))
                    Next

            End Select
            PrintLine(1, "END")

        Next

        Debug.Print("7a")

    End Sub
    ''' <summary>
    ''' Writes the same record format as EXPORTPOLYLINES, but lightweight and 2D polylines share the
    ''' branch that reads the coordinates as x,y pairs.
    ''' </summary>
    Private Sub EXPORTPOLYLINES2013()

        'export the polylines to a file
        Dim xdatatype
        Dim acaddata
        Dim jk As Long

        Debug.Print("7")

        For Each acad_object In ssPLines

            coordinates = acad_object.coordinates
            acad_object.GetXData("Stringer-PTS", acaddata, xdatatype)
            If IsArray(xdatatype) Then
                PrintLine(1, "New Breakline:" & xdatatype(1))
            Else
                PrintLine(1, "New Breakline:" & "Uncoded")

            End If

            Select Case acad_object.ObjectName
                Case "ACDB3DPOLYLINE"
                    For jk = 0 To UBound(coordinates) - 2 Step 3
                        'export the polylines to a file
                        PrintLine(1, Format(coordinates(jk), "0.000000000") + "," + Format(coordinates(jk + 1), "0.000000000"))
                    Next

                Case "ACDB2DPOLYLINE", "ACDBPOLYLINE"
                    For jk = 0 To UBound(coordinates) - 1 Step 2
                        'export the polylines to a file
                        PrintLine(1, Format(coordinates(jk), "0.000000000") + "," + Format(coordinates(jk + 1), "0.000000000"))
                    Next
            End Select
            PrintLine(1, "END")

        Next

        Debug.Print("7a")


    End Sub

    ''' <summary>
    ''' Splits a path into folder, name and extension. For "C:\jobs\site.dwg" this gives pathName
    ''' "C:\jobs\" (the trailing separator is kept), fileName "site" and extension "dwg". A forward
    ''' slash is used only when the path has no backslash.
    ''' </summary>
    Sub breakFileName(ByVal fullPath As String, ByRef pathName As String, ByRef fileName As String, ByRef extension As String)

        'Break the full path into its constituent parts
        Dim indx As Integer
        indx = InStrRev(fullPath, ".")

        ' fullPath is ByVal, so removing the extension here does not change the caller's string.
        If indx > 0 Then
            extension = Mid(fullPath, indx + 1)
            fullPath = Mid(fullPath, 1, indx - 1)
        Else
            extension = ""
        End If

        indx = InStrRev(fullPath, "\")
        If indx = 0 Then
            indx = InStrRev(fullPath, "/")
        End If

        If indx > 0 Then
            fileName = Mid(fullPath, indx + 1)
            pathName = Mid(fullPath, 1, indx)
        Else
            fileName = fullPath
            pathName = ""
        End If
    End Sub
    ''' <summary>
    ''' Like breakFileName, except that it splits off the folder first and fileName keeps its
    ''' extension. "C:\jobs\site.dwg" gives pathName "C:\jobs\", fileName "site.dwg" and extension
    ''' "dwg".
    ''' </summary>
    Sub breakdirectories(ByVal fullPath As String, ByRef pathName As String, ByRef fileName As String, ByRef extension As String)

        'Break the full path into its constituent parts
        Dim indx As Integer

        indx = InStrRev(fullPath, "\")
        If indx = 0 Then
            indx = InStrRev(fullPath, "/")
        End If

        If indx > 0 Then
            fileName = Mid(fullPath, indx + 1)
            pathName = Mid(fullPath, 1, indx)
        Else
            fileName = fullPath
            pathName = ""
        End If
        Dim indx2 As Integer = InStrRev(fileName, ".")

        ' A name ending in a dot, such as "site.", gets an empty extension rather than one read
        ' past the end.
        If indx2 > 0 And Not indx2 = fileName.Length Then
            extension = Mid(fileName, indx2 + 1)
        Else
            extension = ""
        End If



    End Sub
    ''' <summary>
    ''' Builds the surface data folder from the drawing path and SURFACENAME. For "C:\jobs\site.dwg"
    ''' the folder is C:\jobs\site-Data\, then a fixed subfolder chain, then the surface name.
    ''' Errors from creating the folder are ignored.
    ''' </summary>
    Sub setupsurfacename()

        myDwg = App.ActiveDocument
        projectName = myDwg.FullName
        breakFileName(projectName, pathName, drawingName, extension)
        mBaseDirectory = pbfixed(pathName) & drawingName & "-Data"

        mDataFolder = pbfixed(mBaseDirectory) & "AdvRoads-10\Dtm\" & SURFACENAME

        Try
            My.Computer.FileSystem.CreateDirectory(mDataFolder)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Chooses the surface name. An unsaved drawing clears it. If exactly one surface exists, it is
    ''' taken without a dialog. Several surfaces fill a list with the first one preselected. None,
    ''' or a listing error, switches the dialog to typed entry. Whatever SURFACENAME holds after the
    ''' modal dialog closes is written to users4.
    ''' </summary>
    Sub getsurfacename(ByVal forceselection As Integer)

        'lay out a starting surface name to work with

        Dim i As Short = 0

        myDwg = App.ActiveDocument
        projectName = App.ActiveDocument.FullName

        breakFileName(projectName, pathName, drawingName, extension)

        ' An unsaved drawing's FullName has no folder separator, so pathName comes back empty and
        ' no data folder can be derived.
        If pathName = "" Then
            'This is an unsaved drawing => we cannot define a data folder !
            If alreadywarned = False Then
                MsgBox("You must save the drawing before a surface can be built.")
            End If

            'sets the surface name to blank
            SURFACENAME = ""
            alreadywarned = True
            Exit Sub
        End If

        Dim FORM As New FORM_SEL_SURFACE
        Dim tin_name As New List(Of String)
        Dim dt_names As New List(Of String)
        FORM.LB_SURFACES.Items.Clear() 'clear out the listbox


        Try
            If Not CSDInitialised Then
                App.ActiveDocument.SendCommand("ARDUV7INITCSD " & vbCr)
                CSDInitialised = True
            End If
            CSDApi.Lists.returnSurfaceList(tin_name, False)

            If tin_name.Count = 1 Then
                'There is only one surface in the directory
                'this is the best one to use
                SURFACENAME = tin_name(0)
                App.ActiveDocument.SetVariable("users4", SURFACENAME)
                App.ActiveDocument.Utility.Prompt("Single Surface available : Used " & SURFACENAME)
                Exit Sub

            ElseIf tin_name.Count > 0 Then
                'add to the list
                For Each t In tin_name

                    ' Mid from position 5 drops the first four characters of each listed name, so
                    ' a 10-character name shows as its last 6.
                    FORM.LB_SURFACES.Items.Add(Mid(t, 5))

                Next

                'select the first surface name and show it in the form
                FORM.LB_SURFACES.SelectedIndex = 0
                FORM.TextBox_surfacename.Text = FORM.LB_SURFACES.Items(0).ToString

            Else
                SURFACENAME = App.ActiveDocument.GetVariable("users4")

                ' If users4 already holds a name starting with "str-" (any case), that name is
                ' kept, and the method returns without showing the dialog.
                If Left(SURFACENAME, 4) = "str-" Then Exit Sub
                FORM.Label1.Text = "Enter Surface Name"
                FORM.LB_SURFACES.Visible = False

            End If

        Catch ex As Exception

            FORM.Label1.Text = "Enter Surface Name"
            FORM.LB_SURFACES.Visible = False
        End Try

        Bricscad.ApplicationServices.Application.ShowModalDialog(FORM)

        App.ActiveDocument.SetVariable("users4", SURFACENAME)

    End Sub

    ''' <summary>
    ''' foldername is ByRef, so the caller's variable also gains the trailing backslash. For
    ''' example, "C:\jobs" becomes "C:\jobs\" in both the result and the argument.
    ''' </summary>
    Function pbfixed(ByRef foldername As String) As String

        If Not Right(foldername, 1) = "\" Then foldername = foldername + "\"
        pbfixed = foldername
    End Function

    ''' <summary>
    ''' Fills a modeless form with three sorted trees: contourable points, non-contourable points,
    ''' and TOPO3D* 3D polylines labelled by their Stringer-PTS code. Contourability comes from the
    ''' "contourable" group when it exists, or otherwise from each point's flag and description.
    ''' </summary>
    Sub QDTM_MODULE()

        Dim FORM As New Form_CONTOURABLE2
        FORM.NonContourable_pts_list.Nodes.Clear()
        FORM.Contourable_pts_list.Nodes.Clear()
        FORM.breaklines.Nodes.Clear()
        Dim node As New TreeNode

        Dim cod As Object
        Dim xDataType As Object

        contourablepoints = Nothing
        For i = 0 To UBound(point_group_array)
            If point_group_array(i).pointgroupname = "contourable" Then
                contourablepoints = xrecords_class.filter_points(point_group_array(i))
            End If
        Next

        If contourablepoints Is Nothing Then
            For Each point In all_pointsarray.Values.ToList()
                If point.contourable = 1 Then
                    ' A flagged point still counts as non-contourable if its description contains
                    ' ".U" or ".Z".
                    If InStr(point.Rawdescription, ".U", CompareMethod.Text) = 0 And InStr(point.Rawdescription, ".Z", CompareMethod.Text) = 0 Then
                        Dim ctr As New TreeNode
                        ctr.Name = "PN " & CStr(point.Number)
                        ctr.Text = "PN " & CStr(point.Number)
                        FORM.Contourable_pts_list.Nodes.Add(ctr)
                        point.contourable = 0
                    Else
                        Dim nc As New TreeNode
                        nc.Name = "PN " & CStr(point.Number)
                        nc.Text = "PN " & CStr(point.Number)
                        FORM.NonContourable_pts_list.Nodes.Add(nc)
                    End If
                Else
                    Dim nc As New TreeNode
                    nc.Name = "PN " & CStr(point.Number)
                    nc.Text = "PN " & CStr(point.Number)
                    FORM.NonContourable_pts_list.Nodes.Add(nc)
                End If
            Next
        Else
            Dim cpts As New Dictionary(Of Long, SA_POINTS.surveypoint)
            ' Create dictionary of points that have been identified as 'contourable'
            For Each point In contourablepoints
                ' Dictionary.Add throws on a repeated point number, so a group listing the same
                ' number twice stops this method here.
                cpts.Add(point.Number, point)
            Next
            For Each point In all_pointsarray.Values.ToList()
                If cpts.ContainsKey(point.Number) Then 'is the point in the contourable point dictionary?
                    Dim ctr As New TreeNode
                    ctr.Name = "PN " & CStr(point.Number)
                    ctr.Text = "PN " & CStr(point.Number)
                    FORM.Contourable_pts_list.Nodes.Add(ctr)
                Else
                    Dim nc As New TreeNode
                    nc.Name = "PN " & CStr(point.Number)
                    nc.Text = "PN " & CStr(point.Number)
                    FORM.NonContourable_pts_list.Nodes.Add(nc)
                End If
            Next
        End If

        FORM.Contourable_pts_list.Sort()
        FORM.NonContourable_pts_list.Sort()

        '----------------------------------------------------------------------
        '------------- get points from Stringer selection set-----------------
        '--------------------- list all the 3D polylines ----------------------
        '----------------------------------------------------------------------

        'generates SSETBLS

        'get the polylines from the Stringer selection set

        FilterType(0) = 0
        FilterData(0) = "POLYLINE"

        FilterType(1) = 8

        FilterData(1) = "TOPO3D*"

        Dim untypedcounter As Integer = 0
        ' From here to the end of the method, any runtime error is skipped silently, including the
        ' Add of an existing SSETBLS.
        On Error Resume Next

        For Each ssPLines In App.ActiveDocument.SelectionSets
            Debug.Print(ssPLines.Name)
            ssPLines.Clear()

        Next

        ssPLines = App.ActiveDocument.SelectionSets.Add("SSETBLS") 'define a selection set

        ssPLines = App.ActiveDocument.SelectionSets.Item("SSETBLS")

        ssPLines.Select(AcSelect.acSelectionSetAll, Reflection.Missing.Value, Reflection.Missing.Value, FilterType, FilterData)

        For Each acad_object In ssPLines 'all those included in the Stringer selection set
            'acad_object => 3D polylines (TOPO3D*)
            'polylines with no Stringer data are listed as uncoded breaklines

            If acad_object.ObjectName = "ACDB3DPOLYLINE" Then
                acad_object.GetXData("Stringer-PTS", cod, xDataType)
                If IsArray(xDataType) Then
                    Dim brlines As New TreeNode
                    ' Coded breaklines get a node key from their ObjectID; uncoded ones are
                    ' numbered in selection order, starting at 1.
                    brlines.Name = "Code " & CStr(acad_object.ObjectID)
                    brlines.Text = "Code " & xDataType(1)
                    FORM.breaklines.Nodes.Add(brlines)

                Else
                    Dim uncodedpoly As New TreeNode
                    untypedcounter += 1
                    uncodedpoly.Name = "UnCoded " & CStr(untypedcounter)
                    uncodedpoly.Text = "UnCoded " & CStr(untypedcounter)
                    FORM.breaklines.Nodes.Add(uncodedpoly)
                End If

            End If

        Next
        FORM.breaklines.Sort()

        ' Shown modeless, so the user can keep working in the drawing while the lists stay open.
        Bricscad.ApplicationServices.Application.ShowModelessDialog(FORM)

    End Sub
    ''' <summary>
    ''' Finds plan crossings between TOPO3D* polylines. Each one is copied as a 2D lightweight
    ''' polyline on layer temporary_polylines, and every pair is intersected once. Crossings that
    ''' lie on a polyline end, or that are already listed, are dropped. The remaining crossings go
    ''' into a grid together with the two breakline codes, and their 3D polyline pairs go into
    ''' xingpolylines. The temporary polylines are deleted before the grid is shown.
    ''' </summary>
    Sub CROSSING_BREAKLINES()

        FilterType(0) = 0
        FilterData(0) = "POLYLINE"

        FilterType(1) = 8

        FilterData(1) = "TOPO3D*"

        Dim breakline2D() As AcadLWPolyline
        Dim breakline3D() As Acad3DPolyline
        Dim breaklinecoords_poly
        Dim breakIsArrayvar(2) As Double

        Dim names() As String

        Dim i As Long
        Dim j As Long
        Dim intersectvar


        Dim stopnow As Boolean = False

        os3d.CreateLayer("temporary_polylines", 7)

        'all the breaklines are converted into 2D temporary polylines to find their intersections

        On Error Resume Next

        For Each ssPLines In App.ActiveDocument.SelectionSets
            Debug.Print(ssPLines.Name)
            ssPLines.Clear()

        Next
        Dim ctr As Long = -1

        ssPLines = App.ActiveDocument.SelectionSets.Add("SSETBLS") 'define a selection set


        ssPLines = App.ActiveDocument.SelectionSets.Item("SSETBLS")

        ssPLines.Select(AcSelect.acSelectionSetAll, Reflection.Missing.Value, Reflection.Missing.Value, FilterType, FilterData)

        Debug.Print("4")
        ' The three arrays run in parallel: index ctr refers to the same polyline in each.
        ReDim breakline2D(ssPLines.Count - 1)
        ReDim names(ssPLines.Count - 1)
        ReDim breakline3D(ssPLines.Count - 1)
        Dim acad_object As AcadObject

        For Each acad_object In ssPLines
            ctr += 1
            breakline3D(ctr) = acad_object

            breaklinecoords_poly = acad_object.coordinates

            ' Sizes the 2D array to two values per vertex. For example, 9 coordinates (3 vertices)
            ' give UBound 8, so 2*9/3-1 = 5 and there are 6 slots.
            ReDim breakIsArrayvar(2 * (UBound(breaklinecoords_poly) + 1) / 3 - 1)

            For i = 0 To (UBound(breaklinecoords_poly) + 1) / 3
                breakIsArrayvar((i) * 2) = breaklinecoords_poly((i) * 3)
                breakIsArrayvar((i) * 2 + 1) = breaklinecoords_poly((i) * 3 + 1)
            Next

            ' Takes the flat x,y array as the vertex list, so the copy lies flat in plan and only
            ' plan crossings are found.
            breakline2D(ctr) = App.ActiveDocument.ModelSpace.AddLightWeightPolyline(breakIsArrayvar)
            breakline2D(ctr).Layer = "temporary_polylines"

            'get the attached stringer-PTS data for selected 3dpolyline selection set
            Dim xDataType
            Dim cod

            acad_object.GetXData("Stringer-PTS", cod, xDataType)


            If IsArray(xDataType) Then
                names(ctr) = xDataType(1)
            Else
                names(ctr) = "Uncoded"
            End If

        Next


        Dim icount As Integer = 0

        Dim fm As New FORM_crossing_points
        fm.DataGridView1.Refresh()

        With fm.DataGridView1

            .ColumnCount = 4

            .Columns(0).Width = 120
            .Columns(1).Width = 120
            .Columns(2).Width = 60
            .Columns(3).Width = 60
            ' Align the data we are going to add to the right
            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns(0).HeaderText = "Easting"
            .Columns(1).HeaderText = "Northing"
            .Columns(2).HeaderText = "First"
            .Columns(3).HeaderText = "Second"
            .Columns(0).ReadOnly = True
            .Columns(1).ReadOnly = True
            .Columns(2).ReadOnly = True
            .Columns(3).ReadOnly = True


        End With

        Dim counter As Long = -1
        Dim issameElevation As Boolean = False

        For i = 0 To UBound(breakline2D) - 1
            For j = i + 1 To UBound(breakline2D)

                ' acExtendNone finds only real crossings, never ones on extended segments. The
                ' result is a flat x,y,z array, and it is not an array when the pair does not
                ' cross.
                intersectvar = breakline2D(i).IntersectWith(breakline2D(j), AcExtendOption.acExtendNone)

                If IsArray(intersectvar) Then
                    stopnow = True

                    ' The loop counter is the SA_POINTS.counter field, so this loop leaves that
                    ' field changed.
                    For SA_POINTS.counter = 0 To UBound(intersectvar) Step 3

                        'crossings at the first or last node of either polyline are ignored,
                        'as are crossings already listed
                        issameElevation = False
                        Dim breakcoords As Double() = breakline2D(i).Coordinates
                        Dim brklinesize As Long = UBound(breakcoords)
                        ' Despite its name, issameElevation marks a crossing to skip. The test is
                        ' |dx|+|dy| < 0.001 against the first vertex, and the next test checks the
                        ' last vertex (brklinesize-1 and brklinesize). An end at (100.0004,
                        ' 50.0003) against a crossing at (100, 50) sums to 0.0007, so that
                        ' crossing is skipped.
                        If Math.Abs(breakcoords(0) - intersectvar(SA_POINTS.counter)) + Math.Abs(breakcoords(1) - intersectvar(SA_POINTS.counter + 1)) < 0.001 Then
                            issameElevation = True
                        End If
                        If Math.Abs(breakcoords(brklinesize - 1) - intersectvar(SA_POINTS.counter)) + Math.Abs(breakcoords(brklinesize) - intersectvar(SA_POINTS.counter + 1)) < 0.001 Then
                            issameElevation = True
                        End If
                        breakcoords = breakline2D(j).Coordinates
                        brklinesize = UBound(breakcoords)
                        If Math.Abs(breakcoords(0) - intersectvar(SA_POINTS.counter)) + Math.Abs(breakcoords(1) - intersectvar(SA_POINTS.counter + 1)) < 0.001 Then
                            issameElevation = True
                        End If
                        If Math.Abs(breakcoords(brklinesize - 1) - intersectvar(SA_POINTS.counter)) + Math.Abs(breakcoords(brklinesize) - intersectvar(SA_POINTS.counter + 1)) < 0.001 Then
                            issameElevation = True
                        End If

                        ' Compares against rows already in the grid, reading their text back with
                        ' Val. Those values were rounded to three decimals, so near-duplicate
                        ' crossings from other pairs are caught.
                        For k As Integer = 0 To fm.DataGridView1.RowCount - 1
                            Dim Eval As Double = Val(fm.DataGridView1.Item(0, k).Value)
                            Dim Nval As Double = Val(fm.DataGridView1.Item(1, k).Value)
                            If Math.Abs(Eval - intersectvar(SA_POINTS.counter)) + Math.Abs(Nval - intersectvar(SA_POINTS.counter + 1)) < 0.001 Then
                                issameElevation = True
                            End If

                        Next


                        'collect the remaining crossing points
                        If Not issameElevation Then
                            counter += 1

                            ' Grows the array by one per kept crossing; counter starts at -1 on
                            ' each run.
                            ReDim Preserve xingpolylines(counter)
                            xingpolylines(counter).polyline1 = breakline3D(i)
                            xingpolylines(counter).polyline2 = breakline3D(j)

                            icount = icount + 1

                            ' Raising RowCount to icount adds the row that the next lines fill.
                            fm.DataGridView1.RowCount = icount

                            fm.DataGridView1.Item(0, icount - 1).Value = Format(intersectvar(SA_POINTS.counter), "0.000")
                            fm.DataGridView1.Item(1, icount - 1).Value = Format(intersectvar(SA_POINTS.counter + 1), "0.000")
                            fm.DataGridView1.Item(2, icount - 1).Value = names(i)
                            fm.DataGridView1.Item(3, icount - 1).Value = names(j)

                        End If
                    Next
                End If
            Next
        Next

        'delete all the temporary polylines
        For i = 0 To UBound(breakline2D)
            ' The temporary plan copies are removed after all pairs are tested and before the
            ' dialog opens.
            breakline2D(i).Delete()
        Next

        ' stopnow is set when any pair intersects, even if every crossing was filtered out, so the
        ' dialog can open with an empty grid.
        If stopnow = True Then
            fm.DataGridView1.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            fm.DataGridView1.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Bricscad.ApplicationServices.Application.ShowModalDialog(fm)
        End If


    End Sub

End Module

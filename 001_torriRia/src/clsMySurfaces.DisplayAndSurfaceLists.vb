' Keeps the surface list's display state in step with the drawing. It saves per-surface labelling
' settings, loads each surface's triangulation on demand, and sends draw requests either to
' overrule cache entries or to the surface object itself. setupsurface must run before any surface
' method is used, because it creates the surface object and reads its data. The display routines
' create the needed layers and then register one anchor point that carries an overrule definition.
' The overrule draw callbacks later find the surface by name, copy the labelling flags onto it and
' ask it to draw. Option Compare Text makes every string "=" here case-insensitive, including the
' reserved-name, "1" flag and R/L prefix tests.
Option Compare Text

Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Imports Teigha.Runtime
Imports BricscadApp
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Colors
Imports BricscadDb
Imports Teigha.GraphicsInterface
Imports ardAssemblyOne
Imports DataStructures
Imports torriRia.dtmOverRuleLIB

Partial Public Class clsMySurfaces

#Region "DTM Labelling 2"

    ''' <summary>
    ''' When findSurface gives 0, the settings are still written under the surface name but the
    ''' result is False, because no list entry was updated. Otherwise the entry's labels are
    ''' replaced first, so later draws read the new values.
    ''' </summary>
    Public Function saveDTMSettingsDefinition(surfaceName As String, dtmdefinition As clsDTMLabelling) As Boolean
        '1. find out whether the surface is imported
        '2. if imported set up the file name
        '3. otherwise call the standard writeDTMDefinition routine
        Dim pos As Integer = findSurface(surfaceName)
        If pos = 0 Then
            saveDTMSettingsDefinition = False
            writeDTMDefinition(surfaceName, dtmdefinition)
            Exit Function
        End If
        SurfaceList(pos).dtmLabels = dtmdefinition
        If SurfaceList(pos).isImported Then
            ' Imported surfaces keep their settings in a file in the shared folder, for example
            ' surface "Site" becomes "<datafolder>ImportedSurfaceData\Site.SDF", written with the
            ' extra 0 argument.
            Dim fName As String = importedSurfaceData()
            fName = fName & surfaceName & ".SDF"
            writeDTMDefinition(fName, dtmdefinition, 0)
        Else
            writeDTMDefinition(surfaceName, dtmdefinition)
        End If
        saveDTMSettingsDefinition = True

    End Function

    ''' <summary>
    ''' Builds the folder path with a trailing backslash, so callers can append a file name
    ''' directly.
    ''' </summary>
    Public Function importedSurfaceData() As String
        Dim dataPath As String = pbFixed(zdat.filePaths.datafolder) & "ImportedSurfaceData\"
        ' Any exception from creating the folder is swallowed, so the path is returned whether or
        ' not the folder exists.
        Try
            My.Computer.FileSystem.CreateDirectory(dataPath)
        Catch ex As Exception

        End Try

        Return dataPath
    End Function

    ''' <summary>
    ''' Registers a single anchor point, placed at the surface's first point, in the overrule cache.
    ''' The triangle overrule definition travels as the point's interfaceObject, so the actual
    ''' triangles are drawn later by the overrule and not stored as entities.
    ''' </summary>
    Public Sub displayTrianglesInDrawing(ByRef surfaceNo As Integer)
        ' Loads the surface first, because returnFirstPoint below needs the surface object and its
        ' data.
        setupsurface(surfaceNo)
        Dim triangleDefinition As clsOverRulesDTM
        triangleDefinition = New clsOverRulesDTM
        With triangleDefinition
            .surfaceName = SurfaceList(surfaceNo).name
            .DTMItemID = garsaTor.triangleDisplayOR()
            SurfaceList(surfaceNo).surface.returnFirstPoint(.x, .y)
        End With

        'note that people have asked for extra control over layering
        'we have put a control bar on the dialogue box that uses the contour settings
        'make a combined layer from the surface name and the contour prefix and suffix. and passthis as the layer
        Dim p1 As clsAutocadDbPoint
        p1 = New clsAutocadDbPoint

        Dim mn As String
        ' The layer name is built from the surface name and the mesh prefix and suffix. The
        ' surface name is added only when chkAddNameMesh is set.
        mn = DTMLayerNameMaker(SurfaceList(surfaceNo).name, SurfaceList(surfaceNo).dtmLabels.txtMeshLayerPrefix6, SurfaceList(surfaceNo).dtmLabels.txtMeshLayerSuffix, SurfaceList(surfaceNo).dtmLabels.chkAddNameMesh)

        p1.pointLayer = mn
        p1.x1 = triangleDefinition.x
        p1.y1 = triangleDefinition.y
        p1.interfaceObject = triangleDefinition
        Dim col As clsMyOverRuleObjectCollection
        col = New clsMyOverRuleObjectCollection
        col.points.Add(p1)
        Dim key As String

        key = triangleDefinition.objectKey()
        Dim changed As Boolean
        ' The collection is stored under the definition's objectKey with ByLayer lineweight, so
        ' the anchor takes its weight from the layer chosen above.
        zdat.myOverRuleCache.addEntities(key, False, LineWeight.ByLayer, col, changed)
    End Sub

    ''' <summary>
    ''' Does the same as displayTrianglesInDrawing, but for contours. It also creates one layer per
    ''' contour specification and records the major, minor and user contour layer ids on the
    ''' surface, where the contour drawing can find them.
    ''' </summary>
    Public Sub displayFastContours(ByRef surfaceNo As Integer)
        setupsurface(surfaceNo)
        Dim contourDefinition As clsOverRulesDTM
        contourDefinition = New clsOverRulesDTM
        With contourDefinition
            .surfaceName = SurfaceList(surfaceNo).name
            .DTMItemID = garsaTor.contourDisplayOR()
            SurfaceList(surfaceNo).surface.returnFirstPoint(.x, .y)
        End With
        Dim p1 As clsAutocadDbPoint
        p1 = New clsAutocadDbPoint

        ' now add a layer entity
        ' do this again for each layer usesd in DTMLayering
        Dim mn As String
        Dim cspec As clsDTMLabelling = SurfaceList(surfaceNo).dtmLabels
        Dim numberOfContourGridEntries As Integer

        numberOfContourGridEntries = cspec.numberOfContourGridEntries()
        Dim scount As Integer
        ' The loop runs from 0 up to numberOfContourGridEntries inclusive. It creates each
        ' specification's layer in that specification's colour, and the name is prefixed with the
        ' surface name only when chkAddName is "1".
        For scount = 0 To numberOfContourGridEntries
            Dim ch As Boolean
            If cspec.contourSpecification(scount).chkAddName = "1" Then
                ch = True
            Else
                ch = False
            End If

            mn = DTMLayerNameMaker(SurfaceList(surfaceNo).name, cspec.contourSpecification(scount).layerPrefix, cspec.contourSpecification(scount).layerSuffix, (ch))
            Dim layerColour As myColourRec
            layerColour = cspec.contourSpecification(scount).colour
            zdat.myLayers.createLayer(mn, layerColour, "Continuous", 0, Nothing, True)
        Next
        ' mn still holds the name built in the loop's final pass, so the anchor point goes on that
        ' layer.
        p1.pointLayer = mn
        p1.x1 = contourDefinition.x
        p1.y1 = contourDefinition.y
        p1.interfaceObject = contourDefinition
        Dim col As clsMyOverRuleObjectCollection

        col = New clsMyOverRuleObjectCollection
        col.points.Add(p1)

        Dim dl As clsDTMLabelling = SurfaceList(surfaceNo).dtmLabels
        Dim addName As Boolean
        Dim layName As String
        Dim layerID As Teigha.DatabaseServices.ObjectId
        ' Specification 0 supplies the major contour layer and 1 the minor one. When layerObjectID
        ' cannot find the named layer, the id of layer "0" is stored instead, so the surface
        ' always receives some layer id.
        With dl.contourSpecification(0)
            If .chkAddName = "1" Then
                addName = True
            Else
                addName = False
            End If
            layName = DTMLayerNameMaker(SurfaceList(surfaceNo).name, .layerPrefix, .layerSuffix, addName)
            If clsACW.layerObjectID(layName, layerID) Then
                SurfaceList(surfaceNo).surface.majorcontID = layerID
            Else
                clsACW.layerObjectID("0", layerID)
                SurfaceList(surfaceNo).surface.majorcontID = layerID
            End If
        End With
        With dl.contourSpecification(1)
            If .chkAddName = "1" Then
                addName = True
            Else
                addName = False
            End If
            layName = DTMLayerNameMaker(SurfaceList(surfaceNo).name, .layerPrefix, .layerSuffix, addName)
            If clsACW.layerObjectID(layName, layerID) Then
                SurfaceList(surfaceNo).surface.minorcontID = layerID
            Else
                clsACW.layerObjectID("0", layerID)
                SurfaceList(surfaceNo).surface.minorcontID = layerID
            End If
        End With
        ' A user contour layer id is set only when at least three specifications exist. With
        ' fewer, usercontID is left as it was.
        If Not dl.contourSpecification.Count < 3 Then
            With dl.contourSpecification(2)
                If .chkAddName = "1" Then
                    addName = True
                Else
                    addName = False
                End If
                layName = DTMLayerNameMaker(SurfaceList(surfaceNo).name, .layerPrefix, .layerSuffix, addName)
                If clsACW.layerObjectID(layName, layerID) Then
                    SurfaceList(surfaceNo).surface.usercontID = layerID
                Else
                    clsACW.layerObjectID("0", layerID)
                    SurfaceList(surfaceNo).surface.usercontID = layerID
                End If
            End With
        End If

        Dim key As String
        key = contourDefinition.objectKey()
        Dim changed As Boolean

        zdat.myOverRuleCache.addEntities(key, False, LineWeight.ByLayer, col, changed)
        ' Sets the update flag so the newly cached overrule entities get drawn.
        clsACW.SetUpdateFlag()

    End Sub

#End Region

    ''' <summary>
    ''' Writes the surface straight into model space as 3D faces, sorted onto layers by code. Each
    ''' code1 string holds comma-separated fields, and the fourth field is the layer name, for
    ''' example "FP1,FP,1,ARD-3d-FP" gives layer ARD-3d-FP. Slot 0 is the yellow THEREST layer,
    ''' which takes every triangle matched to no code.
    ''' </summary>
    Public Sub importToLayers(ByRef surfaceNo As Integer)
        Dim i As Integer
        Dim colour As Integer
        Dim mm As BricscadApp.AcadDocument
        mm = clsACW.acadDWG()
        setupsurface(surfaceNo)
        'DEFINE THE LAYERS FIRST
        ReDim layerTList(5)
        'This then becomes a standard list
        'set up the colours and names
        'firstly the triangle list
        layerTList(1).code1 = "BAT,BAT,3,ARD-3d-BAT"
        layerTList(2).code1 = "C.L.,C.L.,8,ARD-3d-C.L."
        layerTList(3).code1 = "C.L.,EB,8,ARD-3d-C.L."
        layerTList(4).code1 = "FP1,FP,1,ARD-3d-FP"
        layerTList(5).code1 = "FP,BK,3,ARD-3d-VERGE"
        'dim an array of strings the same size as the layerTList array
        Dim layerNames() As String
        ' layerNames is sized like layerTList, so index i lines up with layer slot i. Slot 0 gets
        ' no entry because THEREST has no code.
        ReDim layerNames(UBound(layerTList))
        Dim yellToLayer As myColourREC
        For i = 1 To UBound(layerTList)
            Dim arr1() As String
            arr1 = Split(layerTList(i).code1, ",")
            makeGreen(layerTList(i).colour)
            layerTList(i).layName = arr1(3)
            layerNames(i) = layerTList(i).code1
            ' Each coded layer is made green. deleteLayerBySelSet then clears whatever is already
            ' on it, so a repeat import replaces the old faces instead of adding duplicates.
            layerTList(i).layer = zdat.myLayers.makeV5Layers(layerTList(i).layName, layerTList(i).colour, "Continuous", 0, False)
            deleteLayerBySelSet(layerTList(i).layName)
        Next

        makeYellow(yellToLayer)
        layerTList(0).layer = zdat.myLayers.makeV5Layers("THEREST", yellToLayer, "Continuous", 0, False)
        ' The codes go to the surface before returnTriangles, so that matchPosTri can report which
        ' layer slot (0 to 5) each triangle belongs to.
        SurfaceList(surfaceNo).surface.passInLayerSelection(layerNames)
        SurfaceList(surfaceNo).surface.returnPoints(xfTri, yfTri, zfTri, codesfTri)
        SurfaceList(surfaceNo).surface.returnTriangles(trianglesfTri, matchPosTri, True, False)
        'looks into looping just for each layer and drawing triangles from there
        Dim countr As Integer
        ' Each layer slot in turn becomes the active layer, and every triangle is scanned to draw
        ' those matched to it. The work is therefore layer count times triangle count, with
        ' triangles indexed from 1.
        For countr = 0 To UBound(layerTList)
            mm.ActiveLayer = layerTList(countr).layer 'need to set the layers
            For i = 1 To UBound(trianglesfTri, 2)
                If matchPosTri(i) = countr Then   'tthis matches the triangle to the layer
                    drawTriangleRDV(surfaceNo, i, colour)
                End If
            Next i
        Next
        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()
    End Sub

    ''' <summary>
    ''' Keeps the text after the last "-" and drops one leading R or L, in either case. For example
    ''' "X-LFP" becomes "LFP" and then "FP". A code with no "-" is left unchanged.
    ''' </summary>
    Private Sub stripcode(ByRef pCode As String)
        Dim j As Integer
        Dim i As Integer = Len(pCode)
        ' Scanning from the end finds the last hyphen, so earlier hyphens in the code are ignored.
        For j = i To 1 Step -1
            If Mid(pCode, j, 1) = "-" Then
                pCode = Mid(pCode, j + 1)

                If Mid(pCode, 1, 1) = "R" Then
                    pCode = Mid(pCode, 2)
                ElseIf Mid(pCode, 1, 1) = "L" Then
                    pCode = Mid(pCode, 2)
                End If

                Exit For
            End If
        Next j
    End Sub

#Region "fast triangles"

    ''' <summary>
    ''' Entries are used from index 1. When the upper bound is 0 the list is built first, and the
    ''' result counts deleted entries as well.
    ''' </summary>
    Public Function count() As Integer
        If UBound(SurfaceList) = 0 Then
            makeSUrfaceList()
        End If
        Return UBound(SurfaceList)
    End Function

    ''' <summary>
    ''' Unlike returnSurfaceList, this does not rebuild the list. It returns only names that are not
    ''' deleted, not C3d and not imported.
    ''' </summary>
    Public Function returnSurfaceListCheckOut() As List(Of String)
        Dim i As Integer
        Dim surfaceList1 As List(Of String)
        surfaceList1 = New List(Of String)

        For i = 1 To UBound(SurfaceList)
            If SurfaceList(i).deleted = False Then
                If SurfaceList(i).isC3d = False Then
                    If SurfaceList(i).isImported = False Then
                        surfaceList1.Add(SurfaceList(i).name)
                    End If
                End If
            End If
        Next

        Return surfaceList1
    End Function

    ''' <summary>
    ''' Negative numbers are looked up in MegaSurface. An invalid number gives "", and a deleted
    ''' entry gives two spaces, so callers can tell the two apart.
    ''' </summary>
    Public Function name(ByRef surfaceNo As Integer) As String
        If surfaceNo < 0 Then
            name = zdat.MegaSurface.surfaceNameMegaTin(surfaceNo)
        Else
            If invalidSurfaceNo(surfaceNo) Then
                Return ""
            End If
            If SurfaceList(surfaceNo).deleted Then
                name = "  "
            Else
                name = SurfaceList(surfaceNo).name
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns the first entry that is not deleted and not the reserved name, or "" when none
    ''' exists.
    ''' </summary>
    Public Function firstSurfaceName() As String
        Dim i As Integer
        For i = 1 To UBound(SurfaceList)
            If SurfaceList(i).deleted = False Then
                If SurfaceList(i).name = "aza_qzazq" Then
                Else
                    Return SurfaceList(i).name
                End If

            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Rebuilds the list, then joins the names, each with the prefix and followed by "|", including
    ''' the last one. For example prefix "S:" with A and B gives "S:A|S:B|". GUID names are shown by
    ''' their grading name.
    ''' </summary>
    Public Function returnSurfaceList(ByRef prefix As String) As String
        Dim i As Integer
        Dim s As String = ""
        makeSUrfaceList(True)
        For i = 1 To UBound(SurfaceList)
            If SurfaceList(i).deleted = False Then
                If SurfaceList(i).name = "aza_qzazq" Then
                Else
                    If isGUID(SurfaceList(i).name) Then
                        Dim nameForGrading As String = roadBridge.nameForGradingGUID(SurfaceList(i).name)
                        s = s & prefix & nameForGrading & "|"
                    Else
                        s = s & prefix & SurfaceList(i).name & "|"
                    End If

                End If

            End If
        Next
        Return s
    End Function

    ''' <summary>
    ''' Position 0 and C3d surfaces report everything off with zero intervals. Otherwise a missing
    ''' labelling object is created first, so the reads below cannot fail on Nothing.
    ''' </summary>
    Public Sub getsettings(position As Integer, ByRef triangOn As Boolean, ByRef contourOn As Boolean, ByRef majorCont As Double, ByRef minorCont As Double)

        If position = 0 Then
            triangOn = False
            contourOn = False
            majorCont = 0
            minorCont = 0
        Else
            If SurfaceList(position).isC3d Then
                triangOn = False
                contourOn = False
                majorCont = 0
                minorCont = 0
            Else
                If SurfaceList(position).dtmLabels Is Nothing Then
                    SurfaceList(position).dtmLabels = New clsDTMLabelling
                End If
                triangOn = SurfaceList(position).dtmLabels.chkImportTriangles
                contourOn = SurfaceList(position).dtmLabels.needToDrawContours()
                majorCont = SurfaceList(position).dtmLabels.txtMajorInt
                ' Zero intervals fall back to 5 for major and 1 for minor. For example stored 0
                ' and 0.5 give 5 and 0.5.
                If majorCont = 0 Then majorCont = 5
                minorCont = SurfaceList(position).dtmLabels.txtMinorInt
                If minorCont = 0 Then minorCont = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Nothing is loaded here, so setupsurface must already have run for surfNo, or surface may be
    ''' Nothing.
    ''' </summary>
    Public Sub saveTrianglesToDWG(surfNo As Integer)
        Dim surface As clsDelaunay
        surface = SurfaceList(surfNo).surface
        Dim labels As clsDTMLabelling
        labels = SurfaceList(surfNo).dtmLabels
        surface.drawAllTriangles(SurfaceList(surfNo).name, labels)
    End Sub

    ''' <summary>
    ''' Returns True only when something changed and was saved. Invalid and C3d surfaces leave
    ''' through Exit Function, which returns the default False.
    ''' </summary>
    Public Function updateContourSettings(surfaceNo As Integer, contourSetting As Boolean, majorVal As Double, minorVal As Double) As Boolean
        'need to set up the performance triangle i.e. dtmlabels
        'if its imported will need to save to file

        If invalidSurfaceNo(surfaceNo) Then Exit Function
        If SurfaceList(surfaceNo).isC3d Then Exit Function
        'check for changes first
        If SurfaceList(surfaceNo).dtmLabels.needToDrawContours() = contourSetting Then
            If Math.Abs(SurfaceList(surfaceNo).dtmLabels.txtMajorInt - majorVal) < 0.001 Then
                If Math.Abs(SurfaceList(surfaceNo).dtmLabels.txtMinorInt - minorVal) < 0.001 Then
                    updateContourSettings = False
                    Exit Function
                End If
            End If
        End If
        Dim dl As clsDTMLabelling = SurfaceList(surfaceNo).dtmLabels
        dl.chkDrawContours = contourSetting
        dl.txtMajorInt = majorVal
        dl.txtMinorInt = minorVal
        ' Same file rule as saveDTMSettingsDefinition: imported surfaces write to name.SDF in the
        ' imported-data folder, other surfaces write by name.
        If SurfaceList(surfaceNo).isImported Then
            Dim fName As String = importedSurfaceData()
            fName = fName & SurfaceList(surfaceNo).name & ".SDF"
            writeDTMDefinition(fName, dl, 0)
        Else
            writeDTMDefinition(SurfaceList(surfaceNo).name, dl)
        End If
        updateContourSettings = True
    End Function

    ''' <summary>
    ''' Acts only when the triangle flag really changes. It saves the settings, sets the surface's
    ''' overrule flag to match, and then calls importFastTriangles with the surface name.
    ''' </summary>
    Public Sub updateTriangles(surfaceNo As Integer, setting As Boolean)
        If invalidSurfaceNo(surfaceNo) Then Exit Sub
        If SurfaceList(surfaceNo).isC3d Then Exit Sub
        'check for changes first
        If SurfaceList(surfaceNo).dtmLabels.chkImportTriangles = setting Then
            Exit Sub
        End If
        Dim dl As clsDTMLabelling = SurfaceList(surfaceNo).dtmLabels
        dl.chkImportTriangles = setting

        saveDTMSettingsDefinition(SurfaceList(surfaceNo).name, dl)
        If dl.chkImportTriangles Then
            ' setupsurface runs in both branches, so the surface object exists before its flag is
            ' set.
            setupsurface(surfaceNo)
            SurfaceList(surfaceNo).surface.overRuleDrawTriangles = True
        Else
            setupsurface(surfaceNo)
            SurfaceList(surfaceNo).surface.overRuleDrawTriangles = False
        End If
        importFastTriangles(SurfaceList(surfaceNo).name)
    End Sub

    ''' <summary>
    ''' Rebuilds the list and appends to the caller's list without clearing it. C3d, deleted and
    ''' reserved-name entries are left out, and GUID names are added by their grading name.
    ''' </summary>
    Public Sub returnSurfaceList(list As List(Of String), excludec3d As Boolean)
        Dim i As Integer

        makeSUrfaceList(True)
        For i = 1 To UBound(SurfaceList)
            If SurfaceList(i).isC3d = False Then
                If SurfaceList(i).deleted = False Then
                    If SurfaceList(i).name = "aza_qzazq" Then
                    Else
                        If isGUID(SurfaceList(i).name) Then
                            Dim nameForGrading As String = roadBridge.nameForGradingGUID(SurfaceList(i).name)
                            list.Add(nameForGrading)
                        Else
                            list.Add(SurfaceList(i).name)
                        End If

                    End If

                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same as the overload above, except that C3d surfaces are included.
    ''' </summary>
    Public Sub returnSurfaceList(list As List(Of String))
        Dim i As Integer

        makeSUrfaceList(True)
        For i = 1 To UBound(SurfaceList)
            If SurfaceList(i).deleted = False Then
                If SurfaceList(i).name = "aza_qzazq" Then
                Else
                    If isGUID(SurfaceList(i).name) Then
                        Dim nameForGrading As String = roadBridge.nameForGradingGUID(SurfaceList(i).name)
                        list.Add(nameForGrading)
                    Else
                        list.Add(SurfaceList(i).name)
                    End If

                End If

            End If
        Next
    End Sub

    Public Function checkSurfaceStyle(ByRef labelName As String, ByRef newName As String) As Boolean

        Return False
    End Function

    ''' <summary>
    ''' Resolves each name in order and loads it. The single-surface overload's guards decide what
    ''' happens to names findSurface cannot find.
    ''' </summary>
    Public Sub setupsurface(surflist As List(Of String))

        For Each s As String In surflist
            Dim surfacenumber As Integer = findSurface(s)
            setupsurface(surfacenumber)
        Next
    End Sub

    ''' <summary>
    ''' The surface object is created once and initialised with fixed arguments. Its data is read
    ''' only while dataRead is False.
    ''' </summary>
    Public Sub setupsurface(ByRef surfaceNo As Integer)
        If invalidSurfaceNo(surfaceNo) Then Exit Sub
        If SurfaceList(surfaceNo).isC3d Then Exit Sub
        If SurfaceList(surfaceNo).surface Is Nothing Then
            SurfaceList(surfaceNo).surface = New clsDelaunay
            SurfaceList(surfaceNo).surface.initialise(3278103, 7843023, 3628905)
        End If
        If SurfaceList(surfaceNo).dataRead = False Then
            Dim dataPath As String
            ' The data folder is the checked base path plus the surface name and a backslash.
            dataPath = checkdtm(SurfaceList(surfaceNo).baseFilePath) & SurfaceList(surfaceNo).name & "\"
            SurfaceList(surfaceNo).surface.setDataPath(dataPath)
            ' The surface is re-initialised and its points cleared before reading, so new data
            ' does not mix with old points. In both branches dataRead becomes True, so the file
            ' date is checked only once per entry.
            If SurfaceList(surfaceNo).surface.fileDateTimeChanged() Then
                SurfaceList(surfaceNo).surface.initialise(3278103, 7843023, 3628905)
                SurfaceList(surfaceNo).surface.clearAllPoints()
                SurfaceList(surfaceNo).surface.readData()
                SurfaceList(surfaceNo).dataRead = True
            Else
                SurfaceList(surfaceNo).dataRead = True
            End If
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' The overrule calls this while drawing. It copies six display flags from the labels onto the
    ''' surface, then has the surface draw contours into wd.
    ''' </summary>
    Public Sub drawContoursOverRule(wd As WorldDraw, br As Mline, surfaceName As String)
        Dim position As Integer = findSurface(surfaceName)
        If invalidSurfaceNo(position) Then Exit Sub
        If createLogForDrawing Then
            drawingLog.Add("OR draw for " & surfaceName)
        End If

        If position > 0 Then
            If SurfaceList(position).isC3d Then Exit Sub
            setupsurface(position)
            ' If dtmLabels is Nothing the copying throws partway through and is ignored, and
            ' drawing is still attempted with whatever flags the surface already held.
            Try
                SurfaceList(position).surface.overRuleDrawTriangles = SurfaceList(position).dtmLabels.chkImportTriangles
                SurfaceList(position).surface.overRuleDirectionSHading = SurfaceList(position).dtmLabels.chkDirectionShading
                SurfaceList(position).surface.overRuleSlopeShading = SurfaceList(position).dtmLabels.chkSlopeShading
                SurfaceList(position).surface.overRuleDirectionArrow = SurfaceList(position).dtmLabels.chkSlopeArrows
                SurfaceList(position).surface.overRuleHeightShading = SurfaceList(position).dtmLabels.chkHeightShading
                SurfaceList(position).surface.overRuleDrawContours = SurfaceList(position).dtmLabels.needToDrawContours()
            Catch ex As Exception

            End Try
            ' Exceptions from drawing are caught and dropped, so this call always returns normally
            ' to the overrule.
            Try
                SurfaceList(position).surface.drawFastContoursOverRule(wd, br, surfaceName, SurfaceList(position).dtmLabels)
            Catch ex As Exception

            End Try
        End If

    End Sub


    ''' <summary>
    ''' Same flow as drawContoursOverRule, without the contour flag or the log, and it draws
    ''' triangles through drawTrianglesOR.
    ''' </summary>
    Public Sub drawTriangles(wd As WorldDraw, br As Mline, surfaceName As String)
        Dim position As Integer = findSurface(surfaceName)
        If invalidSurfaceNo(position) Then Exit Sub
        If position > 0 Then
            If SurfaceList(position).isC3d Then Exit Sub
            setupsurface(position)
            Try
                SurfaceList(position).surface.overRuleDrawTriangles = SurfaceList(position).dtmLabels.chkImportTriangles
                SurfaceList(position).surface.overRuleDirectionSHading = SurfaceList(position).dtmLabels.chkDirectionShading
                SurfaceList(position).surface.overRuleSlopeShading = SurfaceList(position).dtmLabels.chkSlopeShading
                SurfaceList(position).surface.overRuleDirectionArrow = SurfaceList(position).dtmLabels.chkSlopeArrows
                SurfaceList(position).surface.overRuleHeightShading = SurfaceList(position).dtmLabels.chkHeightShading
            Catch ex As Exception

            End Try
            Try
                SurfaceList(position).surface.drawTrianglesOR(wd, br, SurfaceList(position).dtmLabels)
            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Same flag copying as the overrule routines. The explicit shading, arrow and forceUpdate
    ''' choices are passed straight through to the surface.
    ''' </summary>
    Public Sub drawSurfaceEntities(surfaceName As String, drawHS As Boolean, drawDir As Boolean, drawSlope As Boolean, drawSlopeArrow As Boolean, forceUpdate As Boolean)
        'this is called when a surface has been selected and labels just need to be updated
        Dim position As Integer = findSurface(surfaceName)
        If invalidSurfaceNo(position) Then Exit Sub
        If position > 0 Then
            If SurfaceList(position).isC3d Then Exit Sub
            setupsurface(position)
            Try
                SurfaceList(position).surface.overRuleDrawTriangles = SurfaceList(position).dtmLabels.chkImportTriangles
                SurfaceList(position).surface.overRuleDirectionSHading = SurfaceList(position).dtmLabels.chkDirectionShading
                SurfaceList(position).surface.overRuleSlopeShading = SurfaceList(position).dtmLabels.chkSlopeShading
                SurfaceList(position).surface.overRuleDirectionArrow = SurfaceList(position).dtmLabels.chkSlopeArrows
                SurfaceList(position).surface.overRuleHeightShading = SurfaceList(position).dtmLabels.chkHeightShading
            Catch ex As Exception

            End Try
            Try
                SurfaceList(position).surface.drawSurfaceEntities(SurfaceList(position).dtmLabels, surfaceName, drawHS, drawDir, drawSlope, drawSlopeArrow, forceUpdate)
            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Reads vertex indices from rows 1 to 3 of the shared trianglesfTri and coordinates from
    ''' xfTri, yfTri and zfTri, all filled by importToLayers. The fourth corner repeats the third,
    ''' so the face is a triangle, and it lands on the document's active layer.
    ''' </summary>
    Private Sub drawTriangleRDV(ByRef surfaceNo As Integer, ByRef triNumber As Integer, Optional ByRef colour As Integer = 7)
        If invalidSurfaceNo(surfaceNo) Then Exit Sub
        If SurfaceList(surfaceNo).isC3d Then Exit Sub
        Dim mm As BricscadApp.AcadDocument
        mm = clsACW.acadDWG()
        Dim p1(2) As Double
        Dim p2(2) As Double
        Dim p3(2) As Double
        p1(0) = xfTri(trianglesfTri(1, triNumber))
        p1(1) = yfTri(trianglesfTri(1, triNumber))
        p1(2) = zfTri(trianglesfTri(1, triNumber))
        p2(0) = xfTri(trianglesfTri(2, triNumber))
        p2(1) = yfTri(trianglesfTri(2, triNumber))
        p2(2) = zfTri(trianglesfTri(2, triNumber))
        p3(0) = xfTri(trianglesfTri(3, triNumber))
        p3(1) = yfTri(trianglesfTri(3, triNumber))
        p3(2) = zfTri(trianglesfTri(3, triNumber))
        Dim p4 As Acad3DFace = mm.ModelSpace.Add3DFace(p1, p2, p3, p3)
    End Sub

#End Region

#Region "labelling"
    ''' <summary>
    ''' xy holds the contour as pairs x0,y0,x1,y1 and so on. L is the total length. The first
    ''' segment always gets a label with direction code -1, and the last segment gets one with code
    ''' 1 when L*1.4 exceeds the spacing.
    ''' </summary>
    Private Sub setUpLabels(dtmLab As clsDTMLabelling, ByRef xy() As Double, ByRef cValue As Double)
        Dim i As Integer
        Dim L As Double = 0

        Dim strCValue As String = Trim(myUtility.fPbFormat(cValue, 10, 3))
        For i = 0 To UBound(xy) - 2 Step 2
            L = L + myUtility.distance(xy(i), xy(i + 1), xy(i + 2), xy(i + 3))
        Next i
        'NOW DRAW THE LABELS
        labelContour(dtmLab, xy(0), xy(1), xy(2), xy(3), -1, strCValue)
        Dim ldistance As Double
        ' Spacing is label scale times label spacing divided by 1000. For example 500 and 100 give
        ' 50 drawing units.
        ldistance = dtmLab.txtLabelScale * dtmLab.txtLabelSpacing / 1000
        'now check if we need a label at the end
        If L * 1.4 > ldistance Then
            Dim u As Integer
            u = UBound(xy)
            labelContour(dtmLab, xy(u - 3), xy(u - 2), xy(u - 1), xy(u), 1, strCValue)
        End If

        ' For example, with spacing 50 and five 30-unit segments (L=150), the running total
        ' reaches 60 on segment 2, so a label goes at 45, mid-segment. It reaches 120 on segment
        ' 4, where 120-45 exceeds 50, so a label goes at 105. 150-105=45 is not under 20, so both
        ' labels are kept.
        Dim currentTotal As Double = 0
        Dim lastLabelDistance As Double = 0
        'dont want to put a label at the start but want to find out whether the next label visits
        For i = 0 To UBound(xy) - 2 Step 2
            Dim tDist As Double = myUtility.distance(xy(i), xy(i + 1), xy(i + 2), xy(i + 3))
            currentTotal = currentTotal + tDist
            If currentTotal - lastLabelDistance > ldistance Then
                ' The label is placed at the middle of the current segment, and the next gap is
                ' measured from there.
                lastLabelDistance = currentTotal - tDist / 2
                'now check if too close to the end
                If L - lastLabelDistance < 0.4 * ldistance Then
                    Exit Sub
                End If
                labelContour(dtmLab, xy(i), xy(i + 1), xy(i + 2), xy(i + 3), 0, strCValue)
            End If
        Next
    End Sub

#End Region

End Class

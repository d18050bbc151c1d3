Option Compare Text
Imports Teigha.DatabaseServices
Imports NetTopologySuite.Utilities

Imports devDept.Geometry
Imports devDept.Graphics
Imports devDept.Eventing

Imports ardAssemblyOne
Imports ardComms
Imports Ardlibrary10
Imports Bricscad.EditorInput
Imports NetTopologySuite.Quadtree
Imports Civil3dUtilities
Imports ardCivil3d
Imports csdControls.formHelpers


Partial Public Class clsMySurfaces
    ' kernel32 is not there under Mono; Environment.TickCount is the same count.
    Private Shared Function GetTickCount() As Int32
        Return Environment.TickCount
    End Function
    Private readStringer As stringerCollection

    Private majorCOntour As Double
    Private minorContour As Double
    Private minLev As Double
    Private maxLev As Double

    Private layerTList As triToLayerTYPE()
    Private xfTri() As Double
    Private yfTri() As Double
    Private zfTri() As Double
    Private codesfTri() As String
    Private matchPosTri() As Integer
    Private trianglesfTri(,) As Integer

    '****************************
    '
    '   CLASS DATA MEMBERS
    '
    '****************************


    Private dataLocation As String

    'A list of PLATFORM INDEPENDENT surfaces
    Dim SurfaceList() As clsSurfaceType
    Private ardList As List(Of clsSurfaceType)


    'Variables for BUILD a surface

    Private initialMergeSUrface As clsDelaunay
    Private surfaceMergeToAdd As clsDelaunay

    Dim poly As BricscadDb.AcadEntity
    Dim ents() As Object
    Private breaklineCounter As Integer

    Public rereadForAddData As Boolean
    Private guidlookup As Dictionary(Of String, clsMatchedStrings)


    '*****************************************************************
    'The events
    Public Event surfaceBuilt As surfaceBuiltEventHandler

    Public Sub AJEBaddBreaklines(breaklines As List(Of BELVETECGeom.breakline), surfaceNo As Integer, myPoints As List(Of BELVETECGeom.point))
        For Each bl As BELVETECGeom.breakline In breaklines
            Try
                Dim pts As New Teigha.Geometry.Point3dCollection
                pts.Add(New Teigha.Geometry.Point3d(myPoints(bl.V1).X, myPoints(bl.V1).Y, myPoints(bl.V1).Z))
                pts.Add(New Teigha.Geometry.Point3d(myPoints(bl.V2).X, myPoints(bl.V2).Y, myPoints(bl.V2).Z))
                Dim code As String = myPoints(bl.V1).code
                If code = "" Then
                    code = myPoints(bl.V2).code
                    If code = "" Then code = "BL"
                End If
                addBreakLine(surfaceNo, pts, code, code, code, code)
            Catch ex As Exception

            End Try
        Next
    End Sub

    Public Sub AJEBaddPointsForMerge(triCount As Integer, currentSUrfaceName As String, ByRef v(,) As Integer, x() As Double, y() As Double, z() As Double, code() As String, list() As Integer)
        Dim surf As clsDelaunay
        Dim surfNo As Integer = findSurface(currentSUrfaceName)
        surf = SurfaceList(surfNo).surface
        surf.AJEBv = v
        surf.AJEBx = x
        surf.AJEBy = y
        surf.AJEBz = z
        surf.AJEBcode = code
        surf.AJEBlist = list
        surf.BELVETECTriCount = triCount
    End Sub

    Public Function BELVETEC_getC3DTriangleCount(surfaceno As Integer) As Integer
    End Function

    Public Sub BELVETEC_setupC3DTransformation(Name As String, ByRef XTransForm As Double, ByRef YTransform As Double, ByRef ExaggerationBase As Double)
    End Sub

    Public Sub BELVETEC_getC3DTriangles(name As String, ByRef myVertices As List(Of BELVETECGeom.point), myTriangles As List(Of BELVETECGeom.triangle), XTransForm As Double, YTransform As Double, Exaggeration As Double, ExaggerationBase As Double)
    End Sub

    Public Sub BELVETEC_getC3DBoundary4Vis(name As String, ByRef BoundarySegments As List(Of BELVETECGeom.segment), XTransForm As Double, YTransform As Double, Exaggeration As Double, ExaggerationBase As Double, ByRef bdyList As List(Of MVC3DSurfaceBoundaries))
    End Sub

    Public Sub BELVETEC_getC3DHeightGrid(name As String, ByRef PointList As List(Of BELVETECGeom.point), ByRef BaseC3DElevations(,) As Double, Width As Integer, Height As Integer)
    End Sub

    Public Sub BELVETEC_getC3DHeightPointList(name As String, ByRef PointList As List(Of BELVETECGeom.point))
    End Sub

    Public Function BELVETEC_getC3DHeight(name As String, X As Double, Y As Double) As Double
    End Function

    Public Function AJEBbuildSurface(ByRef surfaceNo As Integer, dtmlabelling As clsDTMLabelling, Optional useCSDTriangulation As Boolean = False) As Boolean
        Dim dataPath As String
        Dim bdy As New clsDTMBOundary1
        Dim maxSide As Double
        If Not valueSet(dtmlabelling.txtMaxSideLength, maxSide) Then maxSide = 1.0E+30
        dataPath = checkdtm(dataLocation) + SurfaceList(surfaceNo).name + "\"
        SurfaceList(surfaceNo).surface.setDataPath(dataPath)
        SurfaceList(surfaceNo).surface.AJEBpassInTriData(useCSDTriangulation)
        passInMaxSideLength(surfaceNo, maxSide)
        If useCSDTriangulation Then
            SurfaceList(surfaceNo).surface.checkIsBreakLineTriangleSide()
            SurfaceList(surfaceNo).surface.processBreakPoints()
        End If
        SurfaceList(surfaceNo).surface.deleteTrianglesbylength()
        If useCSDTriangulation Then
            Try
                SurfaceList(surfaceNo).surface.processKerbCl()
                SurfaceList(surfaceNo).surface.processFirstLastSections()
                SurfaceList(surfaceNo).surface.createBreakLineListForXsects()
            Catch ex As Exception

            End Try
        End If
        Dim boundary As clsDTMBoundary0
        If useCSDTriangulation Then
            For Each boundary In bdy.boundaryCollection
                If boundary.number <> 0 Then SurfaceList(surfaceNo).surface.insertBoundary(boundary)
            Next
            SurfaceList(surfaceNo).surface.dimensionBoundaryList()
            For Each visBoundary As clsDTMBoundary0 In bdy.boundaryCollection
                If visBoundary.number <> 0 Then SurfaceList(surfaceNo).surface.setVisibilityOfTriangleByBoundary(visBoundary)
            Next
        End If
        Return True
    End Function

    Public Sub BELVETEC_GatherPoints(myPoints As List(Of BELVETECGeom.point), dtmLab As clsDTMLabelling, surfaceNo As Integer, Optional breaklines As List(Of BELVETECGeom.breakline) = Nothing, Optional useCSDTriangulation As Boolean = False, Optional myTriangles As List(Of BELVETECGeom.triangle) = Nothing)
        Dim startTime As Integer = GetTickCount()
        Dim firstTime As Boolean = True
        Dim finished As Boolean = False
        Dim pointCount As Integer = 0
        Dim mergeSurface As New clsDelaunay
        Dim triangles As New List(Of devDept.Geometry.IndexTriangle)
        Dim surf As clsDelaunay = SurfaceList(surfaceNo).surface
        Dim surfName As String = SurfaceList(surfaceNo).name
        Dim triVerts(,) As Integer
        Dim xs() As Double
        Dim ys() As Double
        Dim zs() As Double
        Dim codes() As String
        Dim matchList() As Integer
        If useCSDTriangulation Then
            surf.BELVETEC_Use3DFACES_FromPoints(myPoints, triangles, useCSDTriangulation, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            If breaklines IsNot Nothing Then AJEBaddBreaklines(breaklines, surfaceNo, myPoints)
            pointsFromLayers(dtmLab, surfaceNo, False, myPoints.Count, pointCount)
        Else
            mergeSurface.BELVETEC_Use3DFACES_FromPoints(myPoints, triangles, useCSDTriangulation, myTriangles, triVerts, xs, ys, zs, codes, matchList)
            AJEBaddPointsForMerge(triangles.Count, surfName, triVerts, xs, ys, zs, codes, matchList)
        End If
    End Sub

    Public Sub AJEBwriteDTMDefinition(surfaceName As String, dtmDefinition As clsDTMLabelling)
        Dim dtmFolder As String = zdat.filePaths.datafolder1(True)
        If Not My.Computer.FileSystem.DirectoryExists(dtmFolder) Then
        Else
            dtmFolder = pbFixed(zdat.filePaths.datafolder) & "dtm"
            On Error Resume Next
            MkDir(dtmFolder)
            On Error GoTo 0
            Dim surfNo As Integer = findSurface(surfaceName)
            Dim fileName As String
            Dim originalName As String = surfaceName
            fileName = dtmFolder & "\mod-" & surfaceName & ".SDF"
            Dim isImported As Boolean = False
            If surfNo > 0 Then
                If SurfaceList(surfNo).isImported Then
                    isImported = True
                End If
            End If
            If isImported Then
                Dim importPath As String = importedSurfaceData()
                importPath = importPath & surfaceName & ".SDF"
                writeDTMDefinition(importPath, dtmDefinition, 0)
            Else
                writeDTMDefinition(fileName, dtmDefinition, 0)
            End If
        End If
    End Sub

    Public Function AJEBsaveDTMSettingsDefinition(surfaceName As String, dtmdefinition As clsDTMLabelling) As Boolean
        Dim surfNo As Integer = findSurface(surfaceName)
        If surfNo = 0 Then
            AJEBsaveDTMSettingsDefinition = False
            writeDTMDefinition(surfaceName, dtmdefinition)
        Else
            SurfaceList(surfNo).dtmLabels = dtmdefinition
            AJEBwriteDTMDefinition(surfaceName, dtmdefinition)
        End If
    End Function

    Public Sub BELVETEC_BuildDTM(surfaceName As String, myPoints As List(Of BELVETECGeom.point), Update As Boolean, firstSurface As Boolean, Optional useCSDTriangulation As Boolean = False, Optional breaklines As List(Of BELVETECGeom.breakline) = Nothing, Optional myTriangles As List(Of BELVETECGeom.triangle) = Nothing)
        Dim surfNo As Integer
        Dim bdy As New clsDTMBOundary1
        surfNo = findSurface(surfaceName)
        If Not Update And Not firstSurface Then surfNo = add(surfaceName)
        Dim dtmLab As clsDTMLabelling = SurfaceList(surfNo).dtmLabels
        Dim mergeMessage As String
        If Not mergeProperlySpecified(dtmLab, mergeMessage) Then
            If Trim(mergeMessage) <> "" Then
            End If
        End If
        SurfaceList(surfNo).surface = New clsDelaunay
        Dim built As Boolean
        With SurfaceList(surfNo).surface
            .initialise(3278103, 7843023, 3628905)
        End With
        Try
            dtmLab.builtFrom = "BELVETEC"
        Catch ex As Exception

        End Try
        BELVETEC_GatherPoints(myPoints, dtmLab, surfNo, breaklines, useCSDTriangulation, myTriangles)
        built = AJEBbuildSurface(surfNo, dtmLab, useCSDTriangulation)
        If SurfaceList(surfNo).surface.setBELVETECSurface(surfaceName) Then SurfaceList(surfNo).surface.BELVETECBuildStrTree()
        If Not built Then Exit Sub
        If useCSDTriangulation Then
            Dim removedList As New List(Of Integer)
            testBoundary(SurfaceList(surfNo).surface, dtmLab, False, False, removedList, False, False)
        End If
        drawAndApplyExtraLines(surfNo, dtmLab)
        adjustHeights(surfNo, dtmLab.txtDHeightAdjustment)
        displayFastContours(surfNo)
        SurfaceList(surfNo).surface.overRuleDrawTriangles = True
        importFastTriangles(surfaceName)
        saveSUrface(surfNo)
        Try
            revisedContourLabelDrawing(surfaceName, False, False)
        Catch ex As Exception

        End Try
        Try
            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
        Catch ex As Exception

        End Try
    End Sub

    Public Sub AJEBreturnContoursOverRule(surfaceName As String, ByRef pointListMajor As List(Of BELVETECGeom.point), ByRef pointListMinor As List(Of BELVETECGeom.point), ByRef pointListUser As List(Of BELVETECGeom.point))
        Dim surfNo As Integer = findSurface(surfaceName)
        If invalidSurfaceNo(surfNo) Then Exit Sub
        If surfNo > 0 Then
            If SurfaceList(surfNo).isC3d Then Exit Sub
            setupsurface(surfNo)
            Try
                SurfaceList(surfNo).surface.AJEBreturnFastContours(surfaceName, SurfaceList(surfNo).dtmLabels, pointListMajor, pointListMinor, pointListUser)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Public Function AJEBreturnDTMLabelling(surfaceName As String) As clsDTMLabelling
        Dim surfNo As Integer = findSurface(surfaceName)
        Dim dtmLab As clsDTMLabelling = SurfaceList(surfNo).dtmLabels
        Return dtmLab
    End Function

    Public Sub AJEBdisassociateSurfaceRefBDYs(surfaceName As String)
        Dim surfNo As Integer = findSurface(surfaceName)
        Dim dtmLab As clsDTMLabelling = SurfaceList(surfNo).dtmLabels
        Dim toRemove As New List(Of clsDTMBDYPoly0)
        For Each bdyPoly As clsDTMBDYPoly0 In dtmLab.INPUTbdyPoly.bdyList
            Try
                If bdyPoly.bdyDescription.Length > 6 Then
                    If Mid(bdyPoly.bdyDescription, 1, 11) = "Added from " Then
                        Dim refSurface As String = Mid(bdyPoly.bdyDescription, 12, bdyPoly.bdyDescription.Length - 1)
                        bdyPoly.bdyDescription = ""
                    End If
                End If
            Catch ex As Exception

            End Try
        Next
    End Sub

    Public Sub AJEBremoveSurfaceRefBDY(surfaceName As String, surfaceToRemove As String, ByRef handleDelete As List(Of String))
        Dim surfNo As Integer = findSurface(surfaceName)
        Dim dtmLab As clsDTMLabelling = SurfaceList(surfNo).dtmLabels
        Dim toRemove As New List(Of clsDTMBDYPoly0)
        Dim bdyPoly As clsDTMBDYPoly0
        Dim refSurface As String
        For Each bdyPoly In dtmLab.INPUTbdyPoly.bdyList
            Try
                If bdyPoly.bdyDescription.Length > 6 Then
                    If Mid(bdyPoly.bdyDescription, 1, 11) = "Added from " Then
                        refSurface = Mid(bdyPoly.bdyDescription, 12, bdyPoly.bdyDescription.Length - 1)
                        If refSurface = surfaceToRemove Then
                            handleDelete.Add(bdyPoly.elementID)
                            toRemove.Add(bdyPoly)
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try
        Next
        Dim removeItem As clsDTMBDYPoly0
        For Each removeItem In toRemove
            dtmLab.INPUTbdyPoly.bdyList.Remove(removeItem)
        Next
    End Sub

    Public Function AJEBsurfaceIsRefBdy(surfaceName As String, referenceBDYSurface As String) As Boolean
        Dim found As Boolean = False
        Dim surfNo As Integer = findSurface(surfaceName)
        Dim dtmLab As clsDTMLabelling = SurfaceList(surfNo).dtmLabels
        For Each bdyPoly As clsDTMBDYPoly0 In dtmLab.INPUTbdyPoly.bdyList
            Try
                If bdyPoly.bdyDescription.Length > 6 Then
                    If Mid(bdyPoly.bdyDescription, 1, 11) = "Added from " Then
                        Dim refSurface As String = Mid(bdyPoly.bdyDescription, 12, bdyPoly.bdyDescription.Length - 1)
                        If refSurface = referenceBDYSurface Then found = True
                    End If
                End If
            Catch ex As Exception

            End Try
        Next
        Return found
    End Function

    Public Sub AJEBreturnBDYRefSurfaces(surfaceName As String, ByRef surfacesList As List(Of String))
        Dim surfNo As Integer = findSurface(surfaceName)
        Dim dtmLab As clsDTMLabelling = SurfaceList(surfNo).dtmLabels
        For Each bdyPoly As clsDTMBDYPoly0 In dtmLab.INPUTbdyPoly.bdyList
            Try
                If bdyPoly.bdyDescription.Length > 6 Then
                    If Mid(bdyPoly.bdyDescription, 1, 11) = "Added from " Then
                        Dim refSurface As String = Mid(bdyPoly.bdyDescription, 12, bdyPoly.bdyDescription.Length - 1)
                        If Not surfacesList.Contains(refSurface) Then surfacesList.Add(refSurface)
                    End If
                End If
            Catch ex As Exception

            End Try
        Next
    End Sub

    Public Sub AJEBaddBoundary(surfaceName As String, bdyType As String, bdySetting As String, polyHandle As String, description As String)
        Dim surfNo As Integer = findSurface(surfaceName)
        Dim dtmLab As clsDTMLabelling = SurfaceList(surfNo).dtmLabels
        Dim bdyPoly As New clsDTMBDYPoly0
        bdyPoly.bdyType = bdyType
        bdyPoly.bdySetting = bdySetting
        bdyPoly.elementID = polyHandle
        bdyPoly.bdyDescription = description
        dtmLab.INPUTbdyPoly.bdyList.Add(bdyPoly)
    End Sub

    Public Sub BELVETEC_surfaceStyleLayers(surfaceName As String, ByRef majorLayer As String, ByRef minorLayer As String, ByRef userLayer As String)
        Dim dtmLab As clsDTMLabelling
        Dim surf As clsDelaunay
        Dim surfNo As Integer = findSurface(surfaceName)
        surf = getSurfaceByNo(surfNo)
        dtmLab = SurfaceList(surfNo).dtmLabels
        Dim contourValue As Double
        Dim majorLines As New List(Of clsAutocadPolyLine)
        Dim minorLines As New List(Of clsAutocadPolyLine)
        Dim userLines As New List(Of clsAutocadPolyLine)
        surf.computeTriangleMaxMin(True)
        Dim highLevel As Double
        If Not valueSet(dtmLab.txtHighContLevel, highLevel) Then highLevel = 1.0E+30
        Dim lowLevel As Double
        If Not valueSet(dtmLab.txtLowContLevel, lowLevel) Then lowLevel = -1.0E+30
        surf.makeTriangleListsForContours(lowLevel, highLevel, dtmLab)
        Dim contourList As List(Of clscontourValueAndSetting)
        makeContourList(contourList, dtmLab, surf)
        Dim layerNames() As String
        Dim addName As Boolean
        Dim lastSpec As Integer
        Dim contour As clscontourValueAndSetting
        For Each contour In contourList
            contourValue = contour.value
            Select Case contour.setting
                Case modEnums.contourType.major
                    surf.computeContoursREVISED(contourValue, majorLines)
                Case modEnums.contourType.minor
                    surf.computeContoursREVISED(contourValue, minorLines)
                Case modEnums.contourType.user
                    surf.computeContoursREVISED(contourValue, userLines)
            End Select
        Next
        ReDim layerNames(2)
        layerNames(0) = "0"
        layerNames(1) = "0"
        layerNames(2) = "0"
        lastSpec = dtmLab.contourSpecification.Count - 1
        If lastSpec > 2 Then lastSpec = 2
        Dim specIndex As Integer
        For specIndex = 0 To lastSpec
            Try
                If dtmLab.contourSpecification(specIndex).chkAddName = "1" Then
                    addName = True
                Else
                    addName = False
                End If
                layerNames(specIndex) = DTMLayerNameMaker(surfaceName, dtmLab.contourSpecification(specIndex).layerPrefix, dtmLab.contourSpecification(specIndex).layerSuffix, addName)
                zdat.myLayers.createLayer(layerNames(specIndex), dtmLab.contourSpecification(specIndex).colour, "Continuous", 0, Nothing, True)
            Catch ex As Exception

            End Try
        Next
        Dim majorLine As clsAutocadPolyLine
        For Each majorLine In majorLines
            majorLayer = layerNames(0)
        Next
        Dim minorLine As clsAutocadPolyLine
        For Each minorLine In minorLines
            minorLayer = layerNames(1)
        Next
        For Each userLine As clsAutocadPolyLine In userLines
            userLayer = layerNames(2)
        Next
    End Sub

    Private Sub Class_Initialize_Renamed()
        ReDim SurfaceList(0)
        ReDim ents(0)
        breaklineCounter = -1

        ardList = New List(Of clsSurfaceType)

        makeSUrfaceList()

    End Sub
    Public Function iscivil3d(surfNum As Integer) As Boolean
        If invalidSurfaceNo(surfNum) Then Return False
        Return SurfaceList(surfNum).isC3d
    End Function
    Public Function iscivil3d(name As String) As Boolean
        Dim surfNo As Integer
        surfNo = findSurface(name)
        If surfNo = 0 Then Return False
        Return SurfaceList(surfNo).isC3d
    End Function
    Public Function returnstringersetting(surfName As String) As Boolean
        Dim surfNum As Integer
        surfNum = findSurface(surfName)
        If surfNum = 0 Then Return False
        Return SurfaceList(surfNum).dtmLabels.useStringer
    End Function

    Public Function returnSource(surfName As String) As String
        'Get the surface number

        Dim surfNum As Integer
        Dim OK As String

        surfNum = findSurface(surfName)
        If surfNum = 0 Then Return "DTMFORM"

        Try
            OK = SurfaceList(surfNum).dtmLabels.builtFrom
            Return OK
        Catch ex As Exception

        End Try

        Return ""
    End Function
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub
    Public Sub reloadSharedSurfaces()

    End Sub
    Public Function importedCount() As Integer
        Dim i As Integer
        importedCount = 0
        For i = 1 To UBound(SurfaceList)
            If SurfaceList(i).isImported Then importedCount += 1
        Next i
    End Function
    Public Function findsurfacesInFolder(ByVal currentfolder As String) As List(Of String)
        'Search the results folder for surfaces
        'make them into surface names

        Dim surflist As List(Of String)
        Dim Scommand As String
        Dim tfiles() As String
        ReDim tfiles(0)
        Dim fileOnly As String
        Dim extensionOnly As String
        Dim pathOnly As String
        Dim ii As Integer


        '****************************************************************************
        '   Load directories
        Scommand = checkdtm(currentfolder) + "*.sdf"
        loadDirectory(Scommand, tfiles)

        For ii = 1 To UBound(tfiles)
            breakFileName(tfiles(ii), pathOnly, extensionOnly, fileOnly)
            Select Case UCase(Mid(extensionOnly, 1, 4))
                Case "MOD-"
                    tfiles(ii) = Mid(extensionOnly, 5)
            End Select
        Next
        surflist = New List(Of String)
        surflist.AddRange(tfiles)
        surflist.RemoveAt(0)
        Return surflist

    End Function

    Public Sub makeSUrfaceList(resetList As Boolean)
        '*****************************************************************
        ' This sub copies the contents of the list of platform independent surfaces into the list of surfaces in the UI


        Dim i As Integer

        ardList = New List(Of clsSurfaceType)

        For i = 1 To UBound(SurfaceList)  'top  entry always an INvalid or blank entry
            If SurfaceList(i).isDummy = False Then
                If SurfaceList(i).isC3d = False Then
                    ardList.Add(SurfaceList(i))
                    If SurfaceList(i).isImported Then
                        SurfaceList(i).dataRead = False
                    End If
                End If
            End If
        Next
        ReDim SurfaceList(0)
        makeSUrfaceList()
    End Sub
    Public Sub passInMaxSideLength(ByRef surfaceNo As Integer,
                                      ByRef maxSideLen As Double)

        If invalidSurfaceNo(surfaceNo) Then Exit Sub

        If SurfaceList(surfaceNo).isC3d Then Exit Sub

        setupsurface(surfaceNo)
        SurfaceList(surfaceNo).surface.setMaxSideLength(maxSideLen)
    End Sub
    Private Function invalidSurfaceNo(ByVal surfaceNo As Integer) As Boolean

        If surfaceNo <= 0 Then Return True
        If surfaceNo > UBound(SurfaceList) Then Return True

        Return False
    End Function

End Class

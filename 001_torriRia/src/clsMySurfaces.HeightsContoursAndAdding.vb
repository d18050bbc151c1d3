' Answers spatial queries on the shared SurfaceList array and manages its entries: heights and
' slopes at an XY point, nearest points and triangles, profile sections, contour layers and
' levels, contour polylines, and the built-from source and road trimmings stored in each surface's
' dtmLabels. A positive surface number indexes SurfaceList directly; a negative one selects a list
' of surface names from zdat.MegaSurface, which clsSuperSurfaceMerge1 then combines. Heights that
' cannot be found come back as the -1.0E+30 sentinel, and slopes as Nothing. Contour generation
' works through the class-level minLev, maxLev, minorContour and majorCOntour fields, so the range
' must be read from the surface, then clamped, then turned into level lists, in that order. The
' add overloads all build on the one-argument add, which grows SurfaceList, reads the GUID and
' definition, creates the data folder and sets the surface up.
Option Compare Text

Imports System.IO

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System
Imports ardAssemblyOne
Imports torriria.ardDrawingReturnTypeFromACADDOCUMENT
Imports torriria.ardDataCaptureGeneral
Imports System.Xml.Serialization


Imports GeoAPI.Geometries
Imports TG = Teigha.Geometry
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports System.Collections.Generic
Imports RoadsDrainsCommunicator
Imports torriRia.modGeneralAssemblyFunctions
Imports BricscadDb
Imports BricscadApp


Partial Public Class clsMySurfaces

#Region "Properties"

#End Region
#Region "New code"
    ''' <summary>
    ''' Resolves a height in one of three ways. Zero returns the sentinel at once. A negative number
    ''' is turned into a zero-based MegaSurface list index, so -3 reads list entry 2, and the height
    ''' is computed across that merged list. A positive number is validated and then looked up on
    ''' its own triangulation. Any point that falls outside the surface is reported as -1.0E+30.
    ''' </summary>
    Public Function getHeight(ByRef surfaceNo As Integer, x As Double, y As Double) As Double
        If surfaceNo = 0 Then
            ' -1.0E+30 is the "no height" sentinel; callers, and the list overload below, treat
            ' anything at or below -1.0E+29 as missing.
            getHeight = -1.0E+30#
            Exit Function
        ElseIf surfaceNo < 0 Then
            Dim listOFSurfaces As New List(Of String)
            'find the IF list of surfaces (with pipes actually) and then return 
            zdat.MegaSurface.returnTheList(Math.Abs(surfaceNo) - 1, listOFSurfaces)
            ' The merge object is created fresh on each call and is given only the names that
            ' returnTheList collected.
            Dim ardSUperSurface As New clsSuperSurfaceMerge1
            getHeight = ardSUperSurface.computeHeight(listOFSurfaces, x, y)
        Else
            If invalidSurfaceNo(surfaceNo) Then
                getHeight = -1.0E+30

            Else
                ' A surface slot can exist before its triangulation is loaded, so a missing
                ' surface object yields the sentinel instead of throwing.
                If SurfaceList(surfaceNo).surface Is Nothing Then
                    getHeight = -1.0E+30
                Else
                    Dim outSide2 As Boolean
                    getHeight = SurfaceList(surfaceNo).surface.FindElevationAtXY(x, y, outSide2)
                    If outSide2 Then getHeight = -1.0E+30
                End If
            End If
        End If

    End Function
    ''' <summary>
    ''' Same lookup as the numbered overload, but run against a triangulation object supplied by the
    ''' caller instead of one taken from SurfaceList.
    ''' </summary>
    Public Function getHeight(ardSurface As clsDelaunay, ByRef x As Double, ByRef y As Double) As Double
        If ardSurface Is Nothing Then
            getHeight = -1.0E+30
            Exit Function
        End If

        Dim outSide2 As Boolean
        getHeight = ardSurface.FindElevationAtXY(x, y, outSide2)
        If outSide2 Then getHeight = -1.0E+30

    End Function

    ''' <summary>
    ''' Tries the named surfaces in list order, and the first one that gives a real height inside
    ''' its bounds wins, so the order of names sets priority. For the list {"A","B"}, a point
    ''' outside A but inside B returns B's height. Names that findSurface cannot resolve are
    ''' skipped. If no surface gives a height, the result is the sentinel.
    ''' </summary>
    Public Function getHeight(ByRef superSurface As List(Of String), ByRef x As Double, ByRef y As Double) As Double
        Dim outsidee As Boolean
        For Each tri In superSurface
            Dim surfNo = findSurface(tri)
            If surfNo > 0 Then
                getHeight = SurfaceList(surfNo).surface.FindElevationAtXY(x, y, outsidee)
                ' The value and the outside flag are both checked, because a surface can return a
                ' finite height while still flagging the point as outside.
                If getHeight > -1.0E+29 And Not outsidee Then Exit Function
            End If
        Next
        getHeight = -1.0E+30

    End Function

    ''' <summary>
    ''' Mirrors getHeight for slopes. Negative numbers go to the merged-list slope, while an invalid
    ''' number, an exception from the surface, or a point outside the surface all give Nothing.
    ''' Callers must therefore test for Nothing before using the result.
    ''' </summary>
    Public Function getSlope(ByRef surfaceNo As Integer, x As Double, y As Double) As clsSurfaceSlope
        If surfaceNo < 0 Then
            Dim listOFSurfaces As New List(Of String)
            'find the IF list of surfaces (with pipes actually) and then return 
            zdat.MegaSurface.returnTheList(Math.Abs(surfaceNo) - 1, listOFSurfaces)
            Dim ardSUperSurface As New clsSuperSurfaceMerge1
            getSlope = ardSUperSurface.computeSlope(listOFSurfaces, x, y)
            Exit Function
        Else
            If invalidSurfaceNo(surfaceNo) Then

                getSlope = Nothing
                Exit Function

            Else
                Dim outside As Boolean
                Dim tempslope As clsSurfaceSlope
                ' An exception thrown by the surface's slope routine is turned into Nothing, so it
                ' never reaches the caller.
                Try
                    tempslope = SurfaceList(surfaceNo).surface.getslope(x, y, outside)
                Catch ex As System.Exception
                    getSlope = Nothing
                    Exit Function
                End Try
                If outside Then

                    getSlope = Nothing
                    Exit Function

                Else

                    getSlope = tempslope
                    Exit Function

                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Delegates straight to the surface; the returned integer comes from the surface's own
    ''' findNearestPoint, and nearDist receives the distance through ByRef.
    ''' </summary>
    Public Function findNearestPoint(surfaceNo As Integer, x1 As Double, y1 As Double, ByRef nearDist As Double) As Integer

        findNearestPoint = SurfaceList(surfaceNo).surface.findNearestPoint(x1, y1, nearDist)

    End Function
    ''' <summary>
    ''' Returns 0, the default Integer value left by Exit Function, when the number is invalid or
    ''' the surface is flagged isC3d. Otherwise it returns the starting triangle found for the
    ''' point.
    ''' </summary>
    Public Function findTriangle(surfaceNo As Integer, x1 As Double, y1 As Double) As Integer

        If invalidSurfaceNo(surfaceNo) Then Exit Function
        If SurfaceList(surfaceNo).isC3d Then Exit Function

        Dim outtri As Integer
        outtri = SurfaceList(surfaceNo).surface.findStartingTriangle(x1, y1)

        findTriangle = outtri

    End Function

    ''' <summary>
    ''' Passes the two segment end points straight to the surface's own intersectAllTriangles.
    ''' </summary>
    Public Sub intersectAllTriangles(SURFNO As Integer, P1X As Double, P1Y As Double, P2X As Double, P2Y As Double)

        SurfaceList(SURFNO).surface.intersectAllTriangles(P1X, P1Y, P2X, P2Y)

    End Sub

    ''' <summary>
    ''' Builds the cut points where the line p1-p2 crosses the surface. The surface is first set up
    ''' and its break lines are read from the recorded built-from source. Each intersection's
    ''' distance is then measured from (clx, cly), and only visible intersections are kept that move
    ''' forward along the section. The special id "PRINT%%%%" also dumps every raw intersection to
    ''' print.txt in the data folder and opens it.
    ''' </summary>
    Public Function getSection(ByRef surfaceNo As Integer, ByRef p1() As Double, ByRef p2() As Double, clx As Double, cly As Double, id As String) As clsSectionPoint1

        If invalidSurfaceNo(surfaceNo) Then
            getSection = New clsSectionPoint1
            Exit Function
        End If

        setupsurface(surfaceNo)

        ' If dtmLabels is Nothing, reading builtFrom throws and the exception is swallowed, so
        ' builtFrom stays Nothing when it is passed to readBreakLines.
        Dim builtFrom As String
        Try
            builtFrom = SurfaceList(surfaceNo).dtmLabels.builtFrom
        Catch ex As System.Exception

        End Try
        SurfaceList(surfaceNo).surface.readBreakLines(builtFrom)

        Dim rList As List(Of clsTriLineInter1)
        rList = SurfaceList(surfaceNo).surface.ProfileSection(p1(0), p1(1), p2(0), p2(1), id)

        Dim sectionPts As New clsSectionPoint1
        ' Starting far below any real distance lets the first visible intersection pass both the
        ' duplicate check and the backward check.
        Dim PreviousDistance As Double = -1.0E+10

        ' This dump uses triangleIsVisible, whereas the main loop uses triangleVisibleNotDeleted.
        ' It also writes distance and isVisible onto the same intersection objects that the loop
        ' below recomputes.
        If id = "PRINT%%%%" Then
            Dim lines As New List(Of String)
            Dim fName As String = pbFixed(zdat.filePaths.datafolder) + "print.txt"

            Dim l1 As New List(Of clsTriLineInter0)
            For Each line In rList

                For Each int1 In line.interPoints
                    int1.distance = myUtility.distance(clx, cly, int1.x, int1.y)
                    int1.isVisible = SurfaceList(surfaceNo).surface.triangleIsVisible(int1.triNum)
                    l1.Add(int1)
                Next
            Next

            For Each xint In l1
                lines.Add(xint.makestring)
            Next
            File.WriteAllLines(fName, lines.ToArray)
            displayFile(fName)
        End If

        For Each line In rList
            ' forceFirst reads the isVisible flag left on the second intersection before the loop
            ' below overwrites it. When that flag is set, the first intersection of the line is
            ' kept even if its own triangle is not visible.
            Dim forceFirst As Boolean = False
            If line.interPoints.Count < 2 Then
                Debug.Print("what is the count")
            Else
                If line.interPoints(1).isVisible Then forceFirst = True
            End If

            For Each int1 In line.interPoints
                int1.distance = myUtility.distance(clx, cly, int1.x, int1.y)
                ' A point is visible when its triangle is both visible and not deleted, or when it
                ' is the forced first point of its line.
                int1.isVisible = SurfaceList(surfaceNo).surface.triangleVisibleNotDeleted(int1.triNum) OrElse (forceFirst AndAlso int1 Is line.interPoints(0))
                If int1.isVisible Then
                    ' Points within 0.0005 of the previously kept distance count as duplicates; a
                    ' run of 10.0, 10.0003, 10.2 keeps 10.0 and 10.2.
                    If Math.Abs(PreviousDistance - int1.distance) > 0.0005 Then
                        ' Points more than 0.0001 behind the last kept distance are dropped, so
                        ' after keeping 10.2 a point at 9.5 is ignored and the section stays
                        ' ordered.
                        If int1.distance >= PreviousDistance - 0.0001 Then
                            PreviousDistance = int1.distance
                            Dim c1 As New clsSectionPoint0
                            c1.x = int1.x
                            c1.y = int1.y
                            c1.z = int1.z
                            c1.triangleNo = int1.triNum
                            ' Both code fields of the section point take the intersection's
                            ' cutCode.
                            c1.code1 = int1.cutCode
                            c1.code2 = int1.cutCode
                            sectionPts.cutPts.Add(c1)
                        Else
                        End If
                    End If

                Else

                End If
            Next
        Next

        getSection = sectionPts

    End Function

    ''' <summary>
    ''' Uses the same duplicate and backward filters as getSection, but relies on the distance and
    ''' isVisible values that ProfileSection set on the supplied surface. Nothing is recomputed from
    ''' clx and cly, break lines are not read, and the cut codes are not copied.
    ''' </summary>
    Public Function getSectionWithSUrface(ardSUrface As clsDelaunay, ByRef p1() As Double, ByRef p2() As Double, clx As Double, cly As Double, id As String) As clsSectionPoint1

        If ardSUrface Is Nothing Then
            getSectionWithSUrface = New clsSectionPoint1
            Exit Function
        End If


        Dim rList As List(Of clsTriLineInter1)
        rList = ardSUrface.ProfileSection(p1(0), p1(1), p2(0), p2(1), id)

        Dim sectionPts As New clsSectionPoint1
        ' Starting at -100, any first visible point with a distance of at least -100.0001 that is
        ' not within 0.0005 of -100 is accepted.
        Dim PreviousDistance As Double = -100

        For Each line In rList
            For Each int1 In line.interPoints
                If int1.isVisible Then

                    If Math.Abs(PreviousDistance - int1.distance) > 0.0005 Then
                        If int1.distance >= PreviousDistance - 0.0001 Then
                            PreviousDistance = int1.distance
                            Dim c1 As New clsSectionPoint0
                            c1.x = int1.x
                            c1.y = int1.y
                            c1.z = int1.z
                            c1.triangleNo = int1.triNum
                            sectionPts.cutPts.Add(c1)
                        Else
                        End If
                    End If
                Else

                End If
            Next
        Next

        getSectionWithSUrface = sectionPts

    End Function

#End Region
#Region "Contours"
    ''' <summary>
    ''' Validates the surface number, then forwards to the five-argument overload with the same
    ''' boundary data.
    ''' </summary>
    Public Sub addBoundary(ByRef surfaceNo As Integer, ByRef xyz() As Double, ByRef bdyTYPE As Integer, ByRef flag As Boolean, ByRef desc As String, dum1 As String, dum2 As String, dum3 As String)

        If invalidSurfaceNo(surfaceNo) Then Exit Sub
        addBoundary(surfaceNo, xyz, bdyTYPE, flag, desc)

    End Sub
    ''' <summary>
    ''' Collects the names of surfaces whose extent contains (x, y), skipping deleted surfaces, C3d
    ''' surfaces and one reserved name. Names start at index 1, and index 0 is left unset.
    ''' GUID-named surfaces are reported by the grading name that roadBridge gives for that GUID.
    ''' For example, if two surfaces contain the point, triNames ends as 0..2 with the names at 1
    ''' and 2.
    ''' </summary>
    Public Sub findsurfacesFromXY(x As Double, y As Double, ByRef triNames() As String)
        Dim counter As Integer = 0
        ' The array is first sized to the largest possible count and then trimmed to the number
        ' actually found.
        ReDim triNames(UBound(SurfaceList))

        For n = 1 To UBound(SurfaceList)
            If SurfaceList(n).deleted Then Continue For
            If SurfaceList(n).name = "aza_qzazq" Then Continue For
            If SurfaceList(n).isC3d Then Continue For
            If SurfaceList(n).surface.isXYinSurface(x, y) Then
                counter += 1
                Dim triName As String
                If isGUID(SurfaceList(n).name) Then
                    triName = roadBridge.nameForGradingGUID(SurfaceList(n).name)
                    triNames(counter) = triName
                Else
                    triNames(counter) = SurfaceList(n).name
                End If

            End If
        Next

        ' When no surface contains the point, this leaves a single element at index 0.
        ReDim Preserve triNames(counter)

    End Sub
    ''' <summary>
    ''' Passes a flat coordinate array to the surface as a boundary. The surface number is not
    ''' validated here; only the array itself is checked before the call.
    ''' </summary>
    Public Sub addBoundary(ByRef surfaceNo As Integer, ByRef xyz() As Double, ByRef bdyTYPE As Integer, ByRef flag As Boolean, ByRef desc As String)

        ' UBound throws on an array that was never allocated, and this error trap turns that case
        ' into a silent exit.
        On Error Resume Next
        Dim tempN As Integer = UBound(xyz)
        If Err.Number Then Exit Sub
        Err.Clear()
        On Error GoTo 0

        ' An upper bound of 0 means a single value, which is too little to describe a boundary, so
        ' nothing is passed in.
        If tempN = 0 Then Exit Sub
        SurfaceList(surfaceNo).surface.passInBoundary(xyz)

    End Sub
    ''' <summary>
    ''' Builds contour layer names for the surface and creates those layers. Contour specification
    ''' entry 0 is the major layer and entry 1 the minor layer. Labelling entry 0 is the major label
    ''' layer and entry 1 the minor one, and an optional entry 2 becomes the "use" label layer,
    ''' which falls back to the minor label layer when absent. Both lists therefore need at least
    ''' two entries.
    ''' </summary>
    Public Sub setUpLayersForContours(surfaceName As String, dtmLab As clsDTMLabelling, ByRef minOrLayer As String, ByRef majorLayer As String, ByRef majorContLabelLayer As String, ByRef minorContLabelLayer As String, ByRef useContLabelLayer As String)
        Dim var = dtmLab.numberOfContourGridEntries
        Dim usingSurfacePrefix As Boolean
        Dim layer As String

        Dim layerList As New List(Of String)

        ' The upper bound is inclusive, so numberOfContourGridEntries = 1 produces two layer
        ' names.
        For n = 0 To var
            ' A chkAddName value of "1" tells DTMLayerNameMaker to prefix the layer with the
            ' surface name.
            If dtmLab.contourSpecification(n).chkAddName = "1" Then
                usingSurfacePrefix = True
            Else
                usingSurfacePrefix = False
            End If
            layer = DTMLayerNameMaker(surfaceName, dtmLab.contourSpecification(n).layerPrefix, dtmLab.contourSpecification(n).layerSuffix, usingSurfacePrefix)

            layerList.Add(layer)
        Next

        minOrLayer = layerList(1)
        majorLayer = layerList(0)


        layerList = New List(Of String)
        For n = 0 To dtmLab.contourLabelling.Count - 1
            If dtmLab.contourLabelling(n).chkAddName = "1" Then
                usingSurfacePrefix = True
            Else
                usingSurfacePrefix = False
            End If
            layer = DTMLayerNameMaker(surfaceName, dtmLab.contourLabelling(n).layerPrefix, dtmLab.contourLabelling(n).layerSuffix, usingSurfacePrefix)

            layerList.Add(layer)
        Next

        majorContLabelLayer = layerList(0)
        minorContLabelLayer = layerList(1)
        If layerList.Count > 2 Then
            useContLabelLayer = layerList(2)
        Else
            useContLabelLayer = layerList(1)
        End If

        ' Each layer is created with its own entry's colour and the Continuous linetype. The third
        ' label layer is only created when a third labelling entry exists.
        zdat.myLayers.createLayer(minOrLayer, dtmLab.contourSpecification(1).colour, "Continuous", 0, Nothing, True)
        zdat.myLayers.createLayer(majorLayer, dtmLab.contourSpecification(0).colour, "Continuous", 0, Nothing, True)
        zdat.myLayers.createLayer(majorContLabelLayer, dtmLab.contourLabelling(0).colour, "Continuous", 0, Nothing, True)
        zdat.myLayers.createLayer(minorContLabelLayer, dtmLab.contourLabelling(1).colour, "Continuous", 0, Nothing, True)

        If dtmLab.contourLabelling.Count > 2 Then
            zdat.myLayers.createLayer(useContLabelLayer, dtmLab.contourLabelling(2).colour, "Continuous", 0, Nothing, True)
        End If

    End Sub

    ''' <summary>
    ''' Turns the labelling settings into usable contour parameters. Any interval at or below zero
    ''' becomes 0.5. A low level of exactly 0 is treated as unset and becomes -1.0E+30, and a high
    ''' level that valueSet rejects becomes 1.0E+30. Real limits then narrow the shared
    ''' minLev/maxLev: for a surface range of 95..130, a low level of 100 and a high level of 120
    ''' give minLev 100 and maxLev 120.
    ''' </summary>
    Public Sub checkSpecifiedContourValues(dtmLab As clsDTMLabelling, ByRef minorContour As Double, ByRef majorCOntour As Double, ByRef startLevel As Double, ByRef endLevel As Double)

        If dtmLab.txtMajorInt <= 0 Then
            majorCOntour = 0.5
        Else
            majorCOntour = dtmLab.txtMajorInt
        End If
        If majorCOntour <= 0 Then
            majorCOntour = 0.5
        End If

        If dtmLab.txtMinorInt <= 0 Then
            minorContour = 0.5
        Else
            minorContour = dtmLab.txtMinorInt
        End If
        If minorContour <= 0 Then

            minorContour = 0.5
        End If

        If CDbl(dtmLab.txtLowContLevel) <> 0 Then
            startLevel = CDbl(dtmLab.txtLowContLevel)
        Else
            startLevel = -1.0E+30
        End If

        If valueSet(dtmLab.txtHighContLevel, endLevel) Then

        Else
            endLevel = 1.0E+30
        End If
        ' The thresholds separate real limits from the ±1.0E+30 sentinels, so the sentinels never
        ' widen or shift the surface range.
        If startLevel > -1000000 Then
            If startLevel > minLev Then minLev = startLevel
        End If
        If endLevel < 10000000000000.0# Then
            If endLevel < maxLev Then maxLev = endLevel
        End If


    End Sub
    ''' <summary>
    ''' Generates contour geometry for a named surface into three fresh collections. Levels go to
    ''' minorObj on the minor layer, to majorObj on the major layer, and labels go to textObj. Each
    ''' contour is stored either as a 2D polyline with its elevation or as a 3D polyline whose
    ''' vertices take the level as z. The steps are ordered so that level range, clamping, triangle
    ''' lists and flag resets all happen before any computeContours call.
    ''' </summary>
    Public Sub makeContoursNOTUSED(ByRef name As String, storeMinor As Boolean, storeMajor As Boolean, storeSpecified As Boolean, storeLabels As Boolean, storeas3D As Boolean, ByRef textObj As clsMyObjectCollection, ByRef majorObj As clsMyObjectCollection, ByRef minorObj As clsMyObjectCollection, storePolylines As Boolean)

        Dim surfaceNo As Integer = findSurface(name)
        If invalidSurfaceNo(surfaceNo) Then Exit Sub
        setupsurface(surfaceNo)

        Dim minorOrLayer As String
        Dim majorLayer As String

        With SurfaceList(surfaceNo)
            Dim dtmLab As clsDTMLabelling = SurfaceList(surfaceNo).dtmLabels
            Dim majorContourLabelLayer As String
            Dim minorContourLabelLayer As String
            Dim useContourLabelLayer As String
            setUpLayersForContours(name, dtmLab, minorOrLayer, majorLayer, majorContourLabelLayer, minorContourLabelLayer, useContourLabelLayer)

            .surface.computeTriangleMaxMin(False)
            ' Fills the shared minLev/maxLev from the surface, and checkSpecifiedContourValues
            ' then narrows them.
            .surface.returnLevelRange(minLev, maxLev)

            Dim startLevel As Double
            Dim EndLevel As Double

            checkSpecifiedContourValues(dtmLab, minorContour, majorCOntour, startLevel, EndLevel)

            ' Drawing state is stored before generation and restored at the end of the With block,
            ' so the two calls must stay paired.
            zdat.acadState.store()

            ' Triangle lists are built only for levels between the start and end limits, and the
            ' finished and visited flags are cleared so that earlier runs do not affect the
            ' tracing.
            .surface.makeTriangleListsForContours(startLevel, EndLevel, dtmLab)
            .surface.resetFinished()
            .surface.resetVisited()

            textObj = New clsMyObjectCollection
            majorObj = New clsMyObjectCollection
            minorObj = New clsMyObjectCollection

            Dim lw As LineWeight = -1

            ' The update flags on each collection are set to match the storage chosen: MText for
            ' labels, and 3D or 2D polylines for contours.
            If storeLabels Then textObj.updateMtext = True
            If storeas3D Then
                majorObj.update3DPoly = True
                minorObj.update3DPoly = True
            Else
                majorObj.updatePolyLines = True
                minorObj.updatePolyLines = True
            End If

            Dim levitemsSpecified As List(Of Double)
            Dim levitemsMinor As List(Of Double)
            Dim levitemsMajor As List(Of Double)
            ' The three level lists are derived from the clamped minLev/maxLev, so changing the
            ' order of the earlier steps would change which levels are produced.
            dtmLab.returnContourLists(minLev, maxLev, levitemsMinor, levitemsMajor, levitemsSpecified)

            Dim contSettings As New clsContourSettings
            contSettings.cboLabelFont = dtmLab.cboLabelFont
            contSettings.txtLabelHeight = dtmLab.txtLabelHeight
            contSettings.txtLabelScale = dtmLab.txtLabelScale
            contSettings.txtLabelSpacing = dtmLab.txtLabelSpacing
            contSettings.txtMajorInt = dtmLab.txtMajorInt

            If storeMinor And storePolylines Then
                For Each lev In levitemsMinor
                    Dim thisContour As New List(Of clsAutocadPolyLine)
                    Dim cont As Double = lev
                    .surface.computeContours(contSettings, cont, thisContour, False, Nothing, "")
                    For Each poly As clsAutocadPolyLine In thisContour
                        poly.polyLineLayer = minorOrLayer
                        poly.elevation = lev
                        If storeas3D Then
                            Dim tempp3d As New clsAutocad3dPolyLine
                            tempp3d.polyLineLayer = poly.polyLineLayer
                            For Each xxx In poly.coords
                                tempp3d.coords.Add(New Point3d(xxx.X, xxx.Y, poly.elevation))
                            Next
                            minorObj.polyLine3D.Add(tempp3d)
                        Else
                            minorObj.polylines.Add(poly)
                        End If
                    Next

                Next
            End If

            ' Major levels are traced whenever either major lines or labels are wanted, because
            ' labels are produced during the same computeContours call.
            Dim storeLabelsAndMajor As Boolean = storeMajor Or storeLabels
            If storeLabelsAndMajor Then
                For Each lev In levitemsMajor
                    Dim thisContour As New List(Of clsAutocadPolyLine)
                    Dim cont As Double = lev
                    ' Once 5000 MText labels exist, computeContours is no longer called for later
                    ' major levels. Their thisContour stays empty, so those levels also get no
                    ' major polylines.
                    If textObj.mText.Count < 5000 Then
                        .surface.computeContours(contSettings, cont, thisContour, storeLabels, textObj, majorContourLabelLayer)
                    End If
                    If storeMajor And storePolylines Then
                        For Each poly As clsAutocadPolyLine In thisContour
                            poly.polyLineLayer = majorLayer
                            poly.elevation = lev
                            If storeas3D Then
                                Dim tempp3d As New clsAutocad3dPolyLine
                                tempp3d.polyLineLayer = poly.polyLineLayer
                                For Each xxx In poly.coords
                                    tempp3d.coords.Add(New Point3d(xxx.X, xxx.Y, poly.elevation))
                                Next
                                majorObj.polyLine3D.Add(tempp3d)
                            Else
                                majorObj.polylines.Add(poly)
                            End If
                        Next
                    End If
                Next
            End If


            ' Specified levels are stored on the minor layer and in minorObj, with no labels.
            If storeSpecified And storePolylines Then
                For Each lev In levitemsSpecified
                    Dim thisContour As New List(Of clsAutocadPolyLine)
                    Dim cont As Double = lev
                    .surface.computeContours(contSettings, cont, thisContour, False, Nothing, "")
                    For Each poly As clsAutocadPolyLine In thisContour
                        poly.polyLineLayer = minorOrLayer
                        poly.elevation = lev
                        If storeas3D Then
                            Dim tempp3d As New clsAutocad3dPolyLine
                            tempp3d.polyLineLayer = poly.polyLineLayer
                            For Each xxx In poly.coords
                                tempp3d.coords.Add(New Point3d(xxx.X, xxx.Y, poly.elevation))
                            Next
                            minorObj.polyLine3D.Add(tempp3d)
                        Else
                            minorObj.polylines.Add(poly)
                        End If
                    Next

                Next
            End If

            zdat.acadState.restore(True)
        End With
    End Sub

#End Region
#Region "Information about surface"
    ''' <summary>
    ''' Returns an empty string for surface 0 or a surface without labelling settings; otherwise it
    ''' returns the recorded built-from source.
    ''' </summary>
    Public Function returnBuiltFrom(surfaceNo As Integer) As String
        If surfaceNo = 0 Then
            returnBuiltFrom = ""
        Else
            If SurfaceList(surfaceNo).dtmLabels Is Nothing Then
                returnBuiltFrom = ""
            Else
                returnBuiltFrom = SurfaceList(surfaceNo).dtmLabels.builtFrom
            End If
        End If
    End Function
    ''' <summary>
    ''' Records the built-from source on the named surface's labelling settings, and does nothing if
    ''' that surface has none.
    ''' </summary>
    Public Sub setBuiltFrom(surfaceName As String, source As String)

        Dim surfNo = findSurface(surfaceName)
        If SurfaceList(surfNo).dtmLabels Is Nothing Then Exit Sub
        SurfaceList(surfNo).dtmLabels.builtFrom = source

    End Sub
    Public Sub setBuiltFrom(surfNo As Integer, source As String)

        If SurfaceList(surfNo).dtmLabels Is Nothing Then Exit Sub
        SurfaceList(surfNo).dtmLabels.builtFrom = source

    End Sub
#End Region

    Public Sub makesureSomethingDisplayed(surfaceName As String)
        Dim flag As Boolean = False

    End Sub


    ''' <summary>
    ''' Finds or creates the surface, replaces its labelling settings with the given object and
    ''' writes them to its definition file. For a new surface, this overrides whatever definition
    ''' the basic add read.
    ''' </summary>
    Public Function add(ByRef surfaceName As String, ByVal settings As clsDTMLabelling) As Integer

        add = findSurface(surfaceName)
        If add > 0 Then
            SurfaceList(add).dtmLabels = settings
            writeDTMDefinition(surfaceName, settings)
        Else
            add = Me.add(surfaceName)
            SurfaceList(add).dtmLabels = settings
            writeDTMDefinition(surfaceName, settings)
        End If

    End Function

    ''' <summary>
    ''' Looks up the surface by name and falls back to the default AutoCAD style when no style name
    ''' is given. An existing surface keeps its labels if it has any, otherwise the style is loaded,
    ''' and its definition is not rewritten. A new surface gets the loaded style written out. In
    ''' both cases a non-blank road name replaces the trimming list.
    ''' </summary>
    Public Function add(ByRef surfaceName As String, ByVal settings As String, roadName As String) As Integer

        Dim surfn As Integer = findSurface(surfaceName)
        If Trim(settings) = "" Then settings = zdat.myDefaults.mSurfaceStyleAutoCAD
        If surfn > 0 Then
            If SurfaceList(surfn).dtmLabels Is Nothing Then
                Dim newDTMLAB As clsDTMLabelling = loadDtmDefinitionFile(settings)
                SurfaceList(surfn).dtmLabels = newDTMLAB
            End If
            addRoadName(surfn, roadName)
        Else
            surfn = Me.add(surfaceName)
            Dim newDTMLAB As clsDTMLabelling = loadDtmDefinitionFile(settings)
            SurfaceList(surfn).dtmLabels = newDTMLAB
            writeDTMDefinition(surfaceName, newDTMLAB)
            addRoadName(surfn, roadName)
        End If
        add = surfn

    End Function

    ''' <summary>
    ''' Finds or creates the surface and ensures it has labelling settings. It then replaces the
    ''' trimming list with the given items and always writes the definition file.
    ''' </summary>
    Public Function add(ByRef surfaceName As String, ByVal settings As String, roadNames As List(Of ITrimming)) As Integer

        Dim surfn As Integer = findSurface(surfaceName)
        If Trim(settings) = "" Then settings = zdat.myDefaults.mSurfaceStyleAutoCAD
        Dim newDTMLAB As clsDTMLabelling

        If surfn = 0 Then
            surfn = Me.add(surfaceName)
            newDTMLAB = loadDtmDefinitionFile(settings)

            ' InStr without a compare argument follows Option Compare Text, so both name checks
            ' ignore case. Only newly created surfaces matching both get triangle import and
            ' contour drawing switched off.
            If InStr(surfaceName, "-BaseModel", CompareMethod.Text) > 0 And InStr(surfaceName, "RND-") > 0 Then
                newDTMLAB.chkImportTriangles = False
                newDTMLAB.chkDrawContours = False
            End If

            SurfaceList(surfn).dtmLabels = newDTMLAB
        Else
            If SurfaceList(surfn).dtmLabels Is Nothing Then
                newDTMLAB = loadDtmDefinitionFile(settings)
                SurfaceList(surfn).dtmLabels = newDTMLAB
            End If

        End If

        ' The whole trimming list is replaced, so any earlier entries are discarded rather than
        ' merged.
        SurfaceList(surfn).dtmLabels.INPUTacFlexModelManager1 = New List(Of ITrimming)
        For Each rn In roadNames
            SurfaceList(surfn).dtmLabels.INPUTacFlexModelManager1.Add(rn)

        Next
        writeDTMDefinition(surfaceName, SurfaceList(surfn).dtmLabels)

        add = surfn

    End Function

    ''' <summary>
    ''' Replaces the surface's trimming list with the given items without writing the definition
    ''' file. The surface's dtmLabels must already exist.
    ''' </summary>
    Public Sub addRoadNames(ByVal surfaceNo As Integer, roadnames As List(Of RoadsDrainsCommunicator.ITrimming))
        SurfaceList(surfaceNo).dtmLabels.INPUTacFlexModelManager1 = New List(Of RoadsDrainsCommunicator.ITrimming)
        For Each rname In roadnames
            SurfaceList(surfaceNo).dtmLabels.INPUTacFlexModelManager1.Add(rname)
        Next
    End Sub

    ''' <summary>
    ''' Replaces the trimming list with two entries: an active default-includes item with
    ''' optSelection 3, and an active include for the named road that covers every chainage from
    ''' -1.0E+30 to 1.0E+30. A blank name leaves the list untouched.
    ''' </summary>
    Private Sub addRoadName(surfaceNum As Integer, roadname As String)
        If Trim(roadname) = "" Then Exit Sub

        SurfaceList(surfaceNum).dtmLabels.INPUTacFlexModelManager1 = New List(Of ITrimming)
        Dim useAll As New clsModelManUseDefaultIncludes
        useAll.chkActive = "1"
        useAll.optSelection = 3
        SurfaceList(surfaceNum).dtmLabels.INPUTacFlexModelManager1.Add(useAll)
        Dim modelMan As New clsModelManIncludeRoadSection

        modelMan.cboRoadName = roadname
        modelMan.txtStartChainage = -1.0E+30
        modelMan.txtEndChainage = 1.0E+30
        modelMan.chkActive = "1"
        SurfaceList(surfaceNum).dtmLabels.INPUTacFlexModelManager1.Add(modelMan)

    End Sub

    ''' <summary>
    ''' Forwards to the one-argument add and returns its index.
    ''' </summary>
    Public Function add(surfaceName As String, isC3d As Boolean) As Integer


        Dim surfn = Me.add(surfaceName)
        add = surfn

    End Function

    ''' <summary>
    ''' Returns the index of an existing surface. Otherwise it appends a new slot at UBound + 1 and
    ''' fills in the name, flags, base path and GUID. It then reads the stored definition into
    ''' dtmLabels, creates the data folder, finds the surface again and sets it up.
    ''' </summary>
    Public Function add(ByRef surfacename As String) As Integer
        Dim ff As String
        Dim newNumber As Integer

        add = findSurface(surfacename)
        ' The Integer is converted to Boolean here, so any non-zero result from findSurface,
        ' including a negative one, counts as found.
        If add Then Exit Function

        'it needs to be added
        newNumber = UBound(SurfaceList) + 1
        ' Growing the array with ReDim Preserve copies the existing entries, so any index found
        ' earlier still points to the same surface.
        ReDim Preserve SurfaceList(newNumber)
        SurfaceList(newNumber) = New clsSurfaceType
        SurfaceList(newNumber).name = surfacename
        SurfaceList(newNumber).dataRead = False
        SurfaceList(newNumber).deleted = False
        SurfaceList(newNumber).baseFilePath = setUpBaseFilePath(zdat.filePaths.datafolder)
        SurfaceList(newNumber).GUID = readGUID(SurfaceList(newNumber).baseFilePath, surfacename)

        readDTMDefinitionSurface(surfacename, SurfaceList(newNumber).dtmLabels, False)

        ff = dataLocation & surfacename
        ' Errors from MkDir are ignored, for example when the folder already exists.
        On Error Resume Next
        MkDir(ff)
        On Error GoTo 0

        'note that this gives an error if the data "just exists" in the directory
        add = findSurface(surfacename)
        setupsurface(add)

    End Function

    ''' <summary>
    ''' Copies the source surface's data into the target surface's dtm folder with heightAdjust
    ''' applied. The target is then pointed at that folder and its data is reread. Both surface
    ''' names must already resolve through findSurface.
    ''' </summary>
    Public Sub copySUrface(fromSurface As String, toSurface As String, heightAdjust As Double)
        Dim dataFolder As String
        Dim adjust As Double = Val(heightAdjust)
        Dim surf1 As Integer = findSurface(fromSurface)
        Dim surf2 As Integer = findSurface(toSurface)

        dataFolder = zdat.filePaths.datafolder & "dtm\" & toSurface & "\"

        SurfaceList(surf1).surface.copySUrface(dataFolder, heightAdjust)
        SurfaceList(surf2).surface.setDataPath(dataFolder)
        SurfaceList(surf2).surface.readData()

    End Sub


End Class

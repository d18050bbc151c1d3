Option Compare Text
Option Strict Off
Option Explicit On

Imports brivarix
Imports TD.SandDock
Imports PB
Imports System.Data.SqlClient
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports System.Text
Imports devDept.Data
Imports System.Drawing
Imports System.IO
Partial Public Class clsMySurfaces
    Inherits Object

    ''' <summary>
    ''' Finds which other area encloses the area at position and stores that area's number in
    ''' isInsideAreaNumber. The areas array is used from index 1, so slot 0 is never tested. If no
    ''' other area contains the test point, isInsideAreaNumber keeps whatever value it already had.
    ''' </summary>
    Public Sub inside(ByVal position As Integer, ByVal areas() As clsDTMBoundary0)
        Dim nbr As Integer
        Dim i As Integer

        Dim x As Double
        Dim y As Double

        ' Only the first vertex of the area is used as the test point, so the whole area is judged
        ' by where that single vertex falls.
        x = CType(areas(position).points(1), brivaRix.clsPointXY).X
        y = CType(areas(position).points(1), brivaRix.clsPointXY).Y
        nbr = UBound(areas)

        ' The first enclosing area in array order wins because of the Exit For below. With nested
        ' areas, the result is therefore whichever container comes first in the array, not
        ' necessarily the innermost one.
        For i = 1 To nbr
            If i <> position Then

                If areas(i).InPoly(x, y) Then
                    areas(position).isInsideAreaNumber = areas(i).number
                    Exit For
                End If

            End If
        Next i

        Exit Sub

    End Sub

    ''' <summary>
    ''' Returns False as soon as either intersection check reports crossing points. The first check
    ''' runs on each boundary's lines on their own. The second runs on all lines of the element
    ''' pooled together, which also catches a hole crossing the outer boundary or another hole.
    ''' </summary>
    Private Function checkBoundaries(ByVal myBdy As clsDTMBOundary1) As Boolean
        'myBdy contains all the boundaries of 1 element
        'so we only have to check the external boundary for this element
        'then all the holes for the element

        checkBoundaries = True

        Dim mybdy2 As clsDTMBoundary0
        Dim tmparray() As brivaRix.IGeometricObject
        Dim mycnt As Integer
        Dim x() As Double
        Dim y() As Double
        Dim ipArray() As brivaRix.clsIntersection
        Dim nextLine As Integer
        Dim nbrLines As Integer = 0
        Dim answer As Integer
        Dim noInterPoints As Integer
        Dim jcnt As Integer

        Dim linesArray() As brivaRix.clsLine
        Dim index As Integer

        Dim inter As Boolean

        'check each boundary on its own first
        'then check the union of all the boudaries

        noInterPoints = 0
        For Each mybdy2 In myBdy.boundaryCollection
            ' The lines arrays are 1-based, so UBound equals the line count. For example,
            ' boundaries with 4 and 3 lines give nbrLines 7.
            nbrLines = nbrLines + UBound(mybdy2.lines)

            ardSubs100.ardsubs101(mybdy2.lines, ipArray, True, True, noInterPoints, inter, False)


            If noInterPoints > 0 Then
                checkBoundaries = False

            End If

        Next
        ' Slot 0 is left empty. index is incremented before each store, so the pooled lines occupy
        ' slots 1 to nbrLines, matching the 1-based layout of the per-boundary arrays passed to
        ' the same routine.
        ReDim linesArray(nbrLines)

        index = 0
        For Each mybdy2 In myBdy.boundaryCollection
            For nextLine = 1 To UBound(mybdy2.lines)
                index = index + 1
                linesArray(index) = mybdy2.lines(nextLine)

            Next
        Next

        ' The same intersection routine is run on the pooled array. In the 4 plus 3 example, it
        ' sees all 7 lines at once, so crossings between different boundaries are found here and
        ' not in the per-boundary loop.
        ardSubs100.ardsubs101(linesArray, ipArray, True, True, noInterPoints, inter, False)
        If noInterPoints > 0 Then
            checkBoundaries = False

        End If

    End Function

    ''' <summary>
    ''' Draws triangles and contours for every surface in SurfaceList. Nothing is drawn when
    ''' okToReadData refuses. Deleted surfaces and the surface with the reserved name are passed
    ''' over.
    ''' </summary>
    Public Sub drawOverRules()
        Dim surfno As Integer
        Dim startTime As Integer

        If zdat.logStartUpActions Then logStartUpStuff("Import Triangles")
        If Not okToReadData() Then
            Exit Sub
        End If

        'loop to add triangles and labelling of contours for each surface
        For surfno = 1 To UBound(Me.SurfaceList)
            If Me.SurfaceList(surfno).deleted = False Then
                ' Under Option Compare Text this name match ignores case, so any casing of the
                ' reserved name is skipped.
                If Me.SurfaceList(surfno).name = "aza_qzazq" Then
                    'skip this bit
                Else
                    ' Each surface is set up here before drawOneOverRule. drawOneOverRule sets it
                    ' up again before drawing contours.
                    setupsurface(surfno)
                    Call Me.drawOneOverRule(surfno)
                End If
            End If
        Next surfno
        If zdat.logStartUpActions Then logStartUpStuff("Triangle Import Completed")

    End Sub

    ''' <summary>
    ''' Draws one surface according to its dtmLabels flags: triangles when chkImportTriangles is
    ''' set, contours when needToDrawContours is set. A surface with no dtmLabels draws nothing.
    ''' GetTickCount differences, in milliseconds, time each step for the log.
    ''' </summary>
    Public Sub drawOneOverRule(ByVal surfno As Integer)
        Dim surfaceNo As Integer
        Dim startTime As Integer
        Dim stepTime As Integer
        surfaceNo = surfno
        startTime = GetTickCount()

        If Me.SurfaceList(surfaceNo).dtmLabels Is Nothing Then
            'do not draw the triangles
        Else

            If logIsOn Then logmessage("drawoneoverrule START", Me.SurfaceList(surfaceNo).name)

            If zdat.logStartUpActions Then logStartUpStuff("Draw Triangle setting " + Me.SurfaceList(surfaceNo).name + "  " + CStr(Me.SurfaceList(surfaceNo).dtmLabels.chkImportTriangles))

            If Me.SurfaceList(surfaceNo).dtmLabels.chkImportTriangles Then
                stepTime = GetTickCount()

                ' An exception raised while drawing triangles is not caught here and leaves this
                ' method. Only the contour step below is wrapped.
                Call displayTrianglesInDrawing(surfaceNo)
                If logIsOn Then
                    stepTime = GetTickCount() - stepTime
                    logmessage("drawoneoverrule TRIANGLES", Me.SurfaceList(surfaceNo).name + "  " + CStr(stepTime))
                End If
            End If

            If Me.SurfaceList(surfaceNo).dtmLabels.needToDrawContours Then
                setupsurface(surfaceNo)
                ' overRuleDrawContours is switched on before displayFastContours runs and is not
                ' switched back afterwards, even when the contour call throws.
                Me.SurfaceList(surfaceNo).surface.overRuleDrawContours = True
                Try
                    stepTime = GetTickCount()
                    Call displayFastContours(surfaceNo)
                    If logIsOn Then
                        stepTime = GetTickCount() - stepTime
                        logmessage("drawoneoverrule CONTOURS", Me.SurfaceList(surfaceNo).name + "    " + CStr(stepTime))
                    End If
                Catch ex As Exception
                    'just ignore this error
                End Try
            End If
        End If

        If logIsOn Then
            startTime = GetTickCount() - startTime
            logmessage("drawoneoverrule EXIT", "EXIT  " + CStr(startTime))
        End If

    End Sub

    ''' <summary>
    ''' Gives the surface a starting triangle containing the point (x1, y1). An invalid surface
    ''' number, or a surface flagged isC3d, makes this do nothing.
    ''' </summary>
    Public Sub findStartingTriangle(ByVal surfaceNo As Integer, ByVal x1 As Double, ByVal y1 As Double)

        'finds a triangle containing x1, y1 to start from
        If invalidSurfaceNo(surfaceNo) Then
            Exit Sub
        End If

        If Me.SurfaceList(surfaceNo).isC3d Then
            'do nothing
        Else
            Me.SurfaceList(surfaceNo).surface.findStartingTriangle(x1, y1)
        End If


    End Sub

    Public Sub addSections(ByVal roadData As clsSection3, ByVal existingSUrfaceName As String, ByVal leftWidth As Double, ByVal rightWIdth As Double)

        ' Forwards the section list held in roadData.SL to the overload that works on a list of
        ' clsSection2.
        addSections(roadData.SL, existingSUrfaceName, leftWidth, rightWIdth)

    End Sub

    ''' <summary>
    ''' Cuts a cross section at each section in the list against a named surface, or against a set
    ''' of level strings when no surface has that name. The result is written into each section's
    ''' existing object. The element at index 0 is never cut, because the BLNcided flag skips the
    ''' first pass of the loop. The element at index 1 also seeds the starting triangle.
    ''' </summary>
    Public Sub addSections(ByVal newDataList As List(Of clsSection2), ByVal existingSUrfaceName As String, ByVal leftWidth As Double, ByVal rightWIdth As Double)
        'existingSUrfaceName can be a surface no - either a magalevel completion or a triangulated surface (in the future we will work out the number first)
        'roaddata can have a left and right width for each section
        'if so, we can make several calls to this                                                                            
        Dim leftSection As clsSectionPoint1
        Dim rightSection As clsSectionPoint1
        Dim surfaceNo As Integer
        Dim gch As Integer
        Dim BLNcided As Boolean
        Dim sectionString As String

        Dim leftIntersectPoint As Double
        Dim rightIntersectPoint As Double
        Dim intersectPoint As Double
        Dim intersectPoint2 As Double

        Dim leftProfileEndPoint(2) As Double
        Dim rightProfileEndPoint(2) As Double
        Dim sectionCL(2) As Double

        Dim fullSection As clsSectionPoint1

        Dim noIntersectionPtsLeft As Integer
        Dim noIntersectionPtsRight As Integer
        Dim ptCount As Integer

        Dim lineIndex As Integer

        Dim lineA As brivaRix.clsLine

        Dim tmp As Double

        Dim myCount As Integer
        Dim mySurface As clsSurfaceType

        Dim triangleNo As Integer

        Dim magaLevels As Boolean
        Dim alsoDoFullSection As Boolean

        Dim lowLeft As Boolean
        Dim lowRight As Boolean

        If newDataList.Count <= 1 Then
            'not enough data to form a line
            Exit Sub
        End If

        ' A result of 0 or less counts as not found, which triggers the lookup of the name as a
        ' level-string list.
        surfaceNo = findSurface(existingSUrfaceName)
        magaLevels = False

        Dim listOfTopsInString As List(Of String)
        Dim sectionAnswer As clsSectionPoint1
        Dim multiSectionCase As clsSuperSurfaceMerge1

        If surfaceNo <= 0 Then
            'see if this is a mag string
            listOfTopsInString = New List(Of String)
            roadBridge.getmagalist(existingSUrfaceName, listOfTopsInString)
            If listOfTopsInString.Count > 0 Then
                magaLevels = True
                multiSectionCase = New clsSuperSurfaceMerge1
            Else
                ' Forcing -1 makes invalidSurfaceNo reject the name below, so a name that is
                ' neither a surface nor a level-string list ends in the missing-surface message.
                surfaceNo = -1
            End If
        End If

        If magaLevels = False Then
            If invalidSurfaceNo(surfaceNo) Then
                MsgBox("Error. The surface " + existingSUrfaceName + " is missing", , "Civil Site Design")
                Exit Sub
            End If
        End If


        lowLeft = False
        'low ground like streams retain their levels so assume that the cross section now
        'should just take any bottom levels already in existence
        If magaLevels = True Then
            setupsurface(listOfTopsInString)

        Else
            setupsurface(surfaceNo)
            Try
                ' Sections then take existing bottom levels for surfaces built from road or
                ' auto-model data. If dtmLabels is Nothing, the exception is swallowed and lowLeft
                ' stays False.
                If SurfaceList(surfaceNo).dtmLabels.builtFrom = "DTMROAD" Or SurfaceList(surfaceNo).dtmLabels.builtFrom = "DTMAutoModel" Then
                    lowLeft = True
                End If
            Catch ex As Exception

            End Try
        End If

        ' Widths are made positive because the side is set by the sign used in the end-point
        ' formulas below. A width of -20 on the left still reaches 20 units to the left.
        leftWidth = Math.Abs(leftWidth)
        rightWIdth = Math.Abs(rightWIdth)
        BLNcided = True

        ' newDataList(1) is the second element of the 0-based list, which is the first section the
        ' loop actually cuts. Its centre X and Y go into these two variables to seed the triangle
        ' search.
        leftIntersectPoint = newDataList(1).gch.x
        rightIntersectPoint = newDataList(1).gch.y


        If Not magaLevels Then


            If SurfaceList(surfaceNo).isC3d Then
                'do nothing

            Else
                SurfaceList(surfaceNo).surface.findStartingTriangle(leftIntersectPoint, rightIntersectPoint)
            End If

        End If

        For Each item As clsSection2 In newDataList
            If BLNcided = True Then
                BLNcided = False
            Else
                If logIsOn Then logmessage("addSections " + existingSUrfaceName, "Chainage " + item.gch.chainage.ToString)
                sectionString = item.gch.chainage.ToString

                If Math.Abs(item.gch.chainage - 1.6) < 0.01 Then
                    Debug.Print("here")
                End If

                sectionCL(0) = item.gch.x
                sectionCL(1) = item.gch.y

                ' Each end point is the centreline point moved by width times (sinSq, cosSq),
                ' minus for the left and plus for the right. For example, CL (100, 50), sinSq 1,
                ' cosSq 0, leftWidth 20 and rightWIdth 30 give a left end of (80, 50) and a right
                ' end of (130, 50).
                leftProfileEndPoint(0) = item.gch.x - item.gch.sinSq * leftWidth
                leftProfileEndPoint(1) = item.gch.y - item.gch.cosSq * leftWidth

                rightProfileEndPoint(0) = item.gch.x + item.gch.sinSq * rightWIdth
                rightProfileEndPoint(1) = item.gch.y + item.gch.cosSq * rightWIdth


                If magaLevels Then

                    ' In level-string mode, each half is profiled from the centreline out to its
                    ' end point across all strings in listOfTopsInString, instead of across one
                    ' triangulated surface.
                    leftSection = multiSectionCase.computeProfile(listOfTopsInString, sectionCL(0), sectionCL(1), leftProfileEndPoint(0), leftProfileEndPoint(1))

                Else
                    ' Both halves are cut from the centreline outwards, with the chainage text
                    ' passed along.
                    leftSection = getSection(surfaceNo, sectionCL, leftProfileEndPoint, item.gch.x, item.gch.y, sectionString)
                End If


                If magaLevels Then

                    rightSection = multiSectionCase.computeProfile(listOfTopsInString, sectionCL(0), sectionCL(1), rightProfileEndPoint(0), rightProfileEndPoint(1))

                Else

                    rightSection = getSection(surfaceNo, sectionCL, rightProfileEndPoint, item.gch.x, item.gch.y, sectionString)
                End If

                triangleNo = -1
                'section point for the whole section
                fullSection = New clsSectionPoint1

                ' The left half runs from the centreline outwards, so reversing it makes
                ' fullSection run from the left end through the centre to the right end. Note that
                ' Reverse changes leftSection's own list in place.
                If leftSection.cutPts.Count > 0 Then
                    'do not want the centre point twice
                    leftSection.cutPts.Reverse()
                    For ipoint = 0 To leftSection.cutPts.Count - 1

                        fullSection.cutPts.Add(leftSection.cutPts(ipoint))
                    Next
                End If

                If rightSection.cutPts.Count > 0 Then
                    For ipoint = 0 To rightSection.cutPts.Count - 1
                        fullSection.cutPts.Add(rightSection.cutPts(ipoint))
                    Next
                End If

                ' Reset to -1.0E+30 before every section, so no value from an earlier run is
                ' present when it is handed to workOffsetLevelFromXYZ.
                item.existingLevelAtCL = -1.0E+30

                If magaLevels Then
                    ' leftProfileEndPoint and leftWidth are passed so offsets can be measured
                    ' across the joined left-to-right point list. In level-string mode, no surface
                    ' object is passed.
                    item.existing.workOffsetLevelFromXYZ(Nothing, fullSection, leftProfileEndPoint, item.gch.x, item.gch.y, leftWidth, item.existingLevelAtCL, lowLeft, Nothing, False)

                Else
                    item.existing.workOffsetLevelFromXYZ(SurfaceList(surfaceNo).surface, fullSection, leftProfileEndPoint, item.gch.x, item.gch.y, leftWidth, item.existingLevelAtCL, lowLeft, Nothing, False)
                End If

                If logIsOn Then
                    If sectionPlotting Then
                        logmessage("Chain ", CStr(item.gch.chainage))

                        ptCount = item.existing.ptCount
                        ' xsectCLS is read from index 1 to ptCount. Each log line shows offset and
                        ' level in 10-wide, 3-decimal fields, then the plot code and design label.
                        For lineIndex = 1 To ptCount
                            Dim logline As New StringBuilder
                            logline.Append(myutilities.fPbFormat(item.existing.xsectCLS(lineIndex).offsetQZ, 10, 3))
                            logline.Append(myutilities.fPbFormat(item.existing.xsectCLS(lineIndex).levelQZ, 10, 3))
                            logline.Append("  " + item.existing.xsectCLS(lineIndex).Plot)

                            logline.Append("  " + item.existing.xsectCLS(lineIndex).desLabelQZ)
                            logmessage(logline.ToString, "")

                        Next
                    End If
                End If

            End If
        Next item


        If logIsOn Then
            logmessage("addSections", "EXIT")
        End If

    End Sub

    ''' <summary>
    ''' Same flow as the clsSection2 overload, but each section line comes directly from its two end
    ''' points, (x1, y1) and (x2, y2). Each result goes into a fresh clsSection1 on item.xsect. As
    ''' before, the element at index 0 is skipped and the element at index 1 seeds the starting
    ''' triangle.
    ''' </summary>
    Public Sub addSections(ByVal newDataList As List(Of clsAutocadLineSection), ByVal existingSUrfaceName As String, ByVal leftWidth As Double, ByVal rightWIdth As Double)
        'existingSUrfaceName can be a surface no - either a magalevel completion or a triangulated surface (in the future we will work out the number first)
        'roaddata can have a left and right width for each section
        'if so, we can make several calls to this                                                                            
        Dim leftSection As clsSectionPoint1
        Dim rightSection As clsSectionPoint1
        Dim surfaceNo As Integer
        Dim gch As Integer
        Dim BLNcided As Boolean

        Dim leftIntersectPoint As Double
        Dim rightIntersectPoint As Double
        Dim intersectPoint As Double
        Dim intersectPoint2 As Double

        Dim leftProfileEndPoint(2) As Double
        Dim rightProfileEndPoint(2) As Double
        Dim sectionCL(2) As Double

        Dim fullSection As clsSectionPoint1

        Dim noIntersectionPtsLeft As Integer
        Dim noIntersectionPtsRight As Integer
        Dim ptCount As Integer

        Dim lineIndex As Integer

        Dim lineA As brivaRix.clsLine

        Dim tmp As Double

        Dim myCount As Integer
        Dim mySurface As clsSurfaceType

        Dim triangleNo As Integer

        Dim magaLevels As Boolean
        Dim alsoDoFullSection As Boolean

        Dim lowLeft As Boolean
        Dim lowRight As Boolean

        If newDataList.Count <= 1 Then
            'not enough data to form a line
            Exit Sub
        End If

        surfaceNo = findSurface(existingSUrfaceName)
        magaLevels = False

        Dim listOfTopsInString As List(Of String)
        Dim sectionAnswer As clsSectionPoint1
        Dim multiSectionCase As clsSuperSurfaceMerge1

        If surfaceNo <= 0 Then
            'see if this is a mag string
            listOfTopsInString = New List(Of String)
            roadBridge.getmagalist(existingSUrfaceName, listOfTopsInString)
            If listOfTopsInString.Count > 0 Then
                magaLevels = True
                multiSectionCase = New clsSuperSurfaceMerge1
            Else
                surfaceNo = -1
            End If
        End If

        If magaLevels = False Then
            If invalidSurfaceNo(surfaceNo) Then
                MsgBox("Error. The surface " + existingSUrfaceName + " is missing", , "Civil Site Design")
                Exit Sub
            End If
        End If


        lowLeft = False
        'low ground like streams retain their levels so assume that the cross section now
        'should just take any bottom levels already in existence
        If magaLevels = True Then
            setupsurface(listOfTopsInString)

        Else
            setupsurface(surfaceNo)
            Try
                If SurfaceList(surfaceNo).dtmLabels.builtFrom = "DTMROAD" Or SurfaceList(surfaceNo).dtmLabels.builtFrom = "DTMAutoModel" Then
                    lowLeft = True
                End If
            Catch ex As Exception

            End Try
        End If

        leftWidth = Math.Abs(leftWidth)
        rightWIdth = Math.Abs(rightWIdth)
        BLNcided = True

        ' These are the start point X and Y of the second list element, used only to seed the
        ' triangle search below.
        leftIntersectPoint = newDataList(1).x1
        rightIntersectPoint = newDataList(1).y1


        If Not magaLevels Then


            If SurfaceList(surfaceNo).isC3d Then
                'do nothing

            Else
                SurfaceList(surfaceNo).surface.findStartingTriangle(leftIntersectPoint, rightIntersectPoint)
            End If

        End If

        For Each item As clsAutocadLineSection In newDataList
            If BLNcided = True Then
                BLNcided = False
            Else

                sectionCL(0) = item.x1
                sectionCL(1) = item.y1

                ' The left end equals the centreline point, so the left half is zero length and
                ' the right half, from (x1, y1) to (x2, y2), carries the whole section line.
                leftProfileEndPoint(0) = item.x1
                leftProfileEndPoint(1) = item.y1

                rightProfileEndPoint(0) = item.x2
                rightProfileEndPoint(1) = item.y2


                If magaLevels Then

                    leftSection = multiSectionCase.computeProfile(listOfTopsInString, sectionCL(0), sectionCL(1), leftProfileEndPoint(0), leftProfileEndPoint(1))

                Else
                    ' With no chainage on these lines, CStr(0.0#) is passed as the section text
                    ' for every line.
                    leftSection = getSection(surfaceNo, sectionCL, leftProfileEndPoint, item.x1, item.y1, CStr(0.0#))
                End If


                If magaLevels Then

                    rightSection = multiSectionCase.computeProfile(listOfTopsInString, sectionCL(0), sectionCL(1), rightProfileEndPoint(0), rightProfileEndPoint(1))

                Else

                    rightSection = getSection(surfaceNo, sectionCL, rightProfileEndPoint, item.x1, item.y1, CStr(0.0#))
                End If

                triangleNo = -1
                'section point for the whole section
                fullSection = New clsSectionPoint1

                If leftSection.cutPts.Count > 0 Then
                    'do not want the centre point twice
                    leftSection.cutPts.Reverse()
                    For ipoint = 0 To leftSection.cutPts.Count - 1
                        fullSection.cutPts.Add(leftSection.cutPts(ipoint))
                    Next
                End If

                If rightSection.cutPts.Count > 0 Then
                    For ipoint = 0 To rightSection.cutPts.Count - 1
                        fullSection.cutPts.Add(rightSection.cutPts(ipoint))
                    Next
                End If


                If magaLevels Then
                    ' A new clsSection1 replaces any earlier section on the item. The centreline
                    ' level goes into tmp and is not kept.
                    item.xsect = New clsSection1
                    item.xsect.workOffsetLevelFromXYZ(Nothing, fullSection, leftProfileEndPoint, item.x1, item.y1, leftWidth, tmp, lowLeft, Nothing, False)

                Else
                    item.xsect = New clsSection1
                    item.xsect.workOffsetLevelFromXYZ(SurfaceList(surfaceNo).surface, fullSection, leftProfileEndPoint, item.x1, item.y1, leftWidth, tmp, lowLeft, Nothing, False)
                End If

            End If
        Next item

    End Sub

    ''' <summary>
    ''' Sets up and performs a surface merge in two calls. With justCount True, it copies the two
    ''' surfaces named in dtmLab into the fields surfaceMergeToAdd and initialMergeSUrface, and sets
    ''' ptCounter to their combined point count. With justCount False, it copies the visible
    ''' triangles of both copies into the surface named currentSUrfaceName. The second call depends
    ''' on the fields filled by the first.
    ''' </summary>
    Public Sub pointsFromMerge(ByVal currentSUrfaceName As String, ByVal dtmLab As clsDTMLabelling, ByVal surfaceNo As Integer, ByVal justCount As Boolean, ByRef ptCounter As Integer, ByRef lineCounter As Integer, ByVal testMerge As Boolean)
        Dim surfaceToAddNo As Integer
        Dim initialSurfaceNo As Integer
        Dim suraceCur As clsDelaunay

        Dim breakLines As Dictionary(Of String, String)

        Dim justTriangleList As Boolean
        Dim dtmLabelling As clsDTMLabelling

        If justCount Then
            surfaceToAddNo = findSurface(dtmLab.INPUTcboSurfaceToAdd)
            suraceCur = getSurfaceByNo(surfaceToAddNo)
            surfaceMergeToAdd = New clsDelaunay
            ' Working on deep clones means the boundary test below changes the copies, not the
            ' surfaces listed in SurfaceList.
            suraceCur.deepClone(surfaceMergeToAdd)

            initialSurfaceNo = findSurface(dtmLab.INPUTcboInitialSUrface)
            suraceCur = getSurfaceByNo(initialSurfaceNo)
            initialMergeSUrface = New clsDelaunay
            suraceCur.deepClone(initialMergeSUrface)

            'this particular breakline on (or very near the boudnary) needs deleting
            'convert this breakline into a flipped boundary breakline

            dtmLabelling = New clsDTMLabelling

            ' A Hide rule is built on the outer boundary of the surface being added and applied to
            ' the copy of the initial surface, so that copy is limited by the added surface's
            ' outline before the two are combined.
            Dim bdyRule As New clsDTMBDYPoly0
            bdyRule.bdyType = "Hide"
            bdyRule.elementID = surfaceMergeToAdd.makeOuterBoundary(False)
            dtmLabelling.INPUTbdyPoly.bdyList.Add(bdyRule)

            justTriangleList = False

            Dim currentList As List(Of Integer)
            currentList = New List(Of Integer)

            testBoundary(initialMergeSUrface, dtmLabelling, False, justTriangleList, currentList, False, testMerge)

            ' ptCounter is overwritten, not added to, so any total already held by the caller is
            ' replaced. lineCounter is left as it was.
            ptCounter = initialMergeSUrface.returnPointCount()
            ptCounter = ptCounter + surfaceMergeToAdd.returnPointCount

        Else

            ' One dictionary is shared by both copies, so their triangle edges are collected
            ' together and handed over as breaklines in a single call.
            breakLines = New Dictionary(Of String, String)

            'add the merge triangle points to the surface

            addPointsForMerge(breakLines, currentSUrfaceName, initialMergeSUrface)

            addPointsForMerge(breakLines, currentSUrfaceName, surfaceMergeToAdd)

            addInBreaklines(breakLines, currentSUrfaceName)

        End If
    End Sub

    ''' <summary>
    ''' Resolves the surface by name and passes the collected edge keys to that surface's own
    ''' addInBreaklines.
    ''' </summary>
    Public Sub addInBreaklines(ByVal breakLines As Dictionary(Of String, String), ByVal currentSUrfaceName As String)
        Dim parentNo As Integer
        Dim tmpSurface As clsDelaunay

        parentNo = findSurface(currentSUrfaceName)
        tmpSurface = Me.SurfaceList(parentNo).surface
        tmpSurface.addInBreaklines(breakLines)

    End Sub


    ''' <summary>
    ''' Appends the points of every visible, non-deleted triangle of initialSUrface to the surface
    ''' named currentSUrfaceName. It then records each triangle edge in breakLines as a key built
    ''' from the new point numbers.
    ''' </summary>
    Public Sub addPointsForMerge(ByVal breakLines As Dictionary(Of String, String), ByVal currentSUrfaceName As String, ByVal initialSUrface As clsDelaunay)
        Dim parentNo As Integer
        Dim tmpSurface As clsDelaunay
        Dim mColliner() As clsTrianglePoint
        Dim tmp As String
        Dim formatText As String = "0000000"
        Dim nextp As Integer
        Dim nextP2 As Integer
        Dim nbrPoints As Integer
        Dim pointOn As Integer
        Dim listPt() As Integer
        Dim nbrTriangles As Integer
        Dim tindex As Integer

        parentNo = findSurface(currentSUrfaceName)
        tmpSurface = Me.SurfaceList(parentNo).surface

        nbrPoints = initialSUrface.returnPointCount()
        ' listPt maps a source point number to its new number in the target surface. A value of 0
        ' means the point has not been added yet in this call.
        ReDim listPt(nbrPoints)

        nbrTriangles = initialSUrface.returnTriangleCount()

        For tindex = 1 To nbrTriangles
            If initialSUrface.triangleVisibleNotDeleted(tindex) Then
                'get the points
                Call initialSUrface.returnPoints(tindex, mColliner)

                For pointOn = 1 To 3
                    'if the point is already in the surface it points to the existing point
                    If listPt(mColliner(pointOn).pointNum) = 0 Then
                        'need to put the point in the surface
                        tmpSurface.addOnePoint(mColliner(pointOn).x, mColliner(pointOn).y, mColliner(pointOn).z, "A")
                        ' The point's new number is taken as the target's point count right after
                        ' the add. A point shared by several triangles is added once and reused.
                        ' The map is local to this call, so identical points from another source
                        ' surface are added again.
                        listPt(mColliner(pointOn).pointNum) = tmpSurface.returnPointCount()
                    End If
                Next

                For pointOn = 1 To 3
                    ' The three edges are 1-2, 2-3 and 3-1, all expressed in the target's
                    ' numbering.
                    nextp = listPt(mColliner(pointOn).pointNum)
                    If pointOn = 3 Then
                        nextP2 = listPt(mColliner(1).pointNum)
                    Else
                        nextP2 = listPt(mColliner(pointOn + 1).pointNum)
                    End If
                    ' Putting the smaller number first makes both directions of an edge produce
                    ' the same key.
                    If nextp > nextP2 Then
                        swapInteger(nextp, nextP2)
                    End If
                    ' Both numbers are zero-padded to seven digits and joined. For example, points
                    ' 12 and 5 give "0000005" followed by "0000012", so an edge shared by two
                    ' triangles is stored only once.
                    tmp = Format(nextp, formatText) + Format(nextP2, formatText)

                    If breakLines.ContainsKey(tmp) = False Then
                        breakLines.Add(tmp, "A")
                    End If

                Next

            End If
        Next

    End Sub

    ''' <summary>
    ''' Fills the surface at surfaceNo from every source configured in dtmLab. A counting pass over
    ''' merge, 3D faces, stringer, layers, roads and files is followed by initDim with a margin,
    ''' then an adding pass over the same sources in the same order.
    ''' </summary>
    Public Sub gatherPoints(ByVal dtmLab As clsDTMLabelling, ByVal surfaceNo As Integer)


        Dim surfaceName As String
        Dim t91 As Integer
        Dim t92 As Integer
        Dim roadtime As Integer

        Dim nbrPoints As Integer
        Dim nbrLines As Integer

        Dim si As Integer
        Dim so2 As Integer

        t91 = GetTickCount()


        Dim mergeStatusFirst As Boolean
        Dim mergeStatusSecond As Boolean
        Dim faceSurface As clsDelaunay
        Dim mergeName As String

        mergeStatusFirst = True
        mergeStatusSecond = False

        nbrPoints = 0
        nbrLines = 0
        surfaceName = SurfaceList(surfaceNo).name

        ' pointsFromMerge overwrites its point counter, so it must run first, while nbrPoints is
        ' still 0, or the totals from other sources would be lost.
        If mergeProperlySpecified(dtmLab, mergeName) Then
            'work out only the number of points required
            'we are just obtaining the number of points
            'so that we can add points from the other surface into the merged one
            pointsFromMerge(surfaceName, dtmLab, surfaceNo, mergeStatusFirst, nbrPoints, nbrLines, False)
        End If

        Dim values As Dictionary(Of String, clsCHangedLayerSTate)
        values = New Dictionary(Of String, clsCHangedLayerSTate)

        ' Layer states are changed here, and the Finally block restores them even when a source
        ' throws during either pass.
        clsACW.fixLayerStates(values)
        Try

        If dtmLab.INPUTfacesLayer.Count > 0 Then

            ' The 3D-face surface is built only in the counting pass. The adding pass reuses the
            ' same object, under the same INPUTfacesLayer.Count check.
            faceSurface = New clsDelaunay

            faceSurface.use3DFaces(dtmLab.INPUTfacesLayer)
            nbrPoints = nbrPoints + faceSurface.returnPointCount

        End If
        pointsFromStringer(dtmLab, surfaceNo, mergeStatusFirst, nbrPoints, nbrLines)
        pointsFromLayers(dtmLab, surfaceNo, mergeStatusFirst, nbrPoints, nbrLines)

        t91 = GetTickCount() - t91
        t92 = GetTickCount()
        pointsfromroads(dtmLab, surfaceNo, mergeStatusFirst, nbrPoints, nbrLines)
        t92 = GetTickCount() - t92

        Call getPointsFromFiles(dtmLab, surfaceNo, mergeStatusFirst, nbrPoints, nbrLines)

        ' A margin of 1000 covers counts that fall short of the points actually added. For
        ' example, merge 500, faces 200, stringer 300 and files 1000 give 2000, so initDim
        ' receives 3000.
        nbrPoints = nbrPoints + 1000


        ' The surface is sized before any point is added. Every add call below depends on this.
        SurfaceList(surfaceNo).surface.initDim(nbrPoints)

        If mergeProperlySpecified(dtmLab, mergeName) Then
            'now add the points
            'actually add points
            pointsFromMerge(surfaceName, dtmLab, surfaceNo, mergeStatusSecond, nbrPoints, nbrLines, False)
        End If

        If dtmLab.INPUTfacesLayer.Count > 0 Then
            Dim tmpSet As Dictionary(Of String, String)

            tmpSet = New Dictionary(Of String, String)
            ' Face triangles enter the surface the same way merged triangles do: as points, plus
            ' their edges as breaklines, using a dictionary separate from the merge's.
            addPointsForMerge(tmpSet, surfaceName, faceSurface)
            addInBreaklines(tmpSet, surfaceName)

        End If


        pointsFromStringer(dtmLab, surfaceNo, mergeStatusSecond, nbrPoints, nbrLines)
        pointsFromLayers(dtmLab, surfaceNo, mergeStatusSecond, nbrPoints, nbrLines)

        t91 = GetTickCount() - t91
        t92 = GetTickCount()
        pointsfromroads(dtmLab, surfaceNo, mergeStatusSecond, nbrPoints, nbrLines)
        t92 = GetTickCount() - t92

        Call getPointsFromFiles(dtmLab, surfaceNo, mergeStatusSecond, nbrPoints, nbrLines)

        Finally
            clsACW.lockedStatusRestore(values)
        End Try

    End Sub

    ''' <summary>
    ''' Reads points and breaklines from the stringer folder for this surface when useStringer is
    ''' set. The counting pass loads the folder into the readStringer field and adds its count, and
    ''' the adding pass reads from that same field.
    ''' </summary>
    Public Sub pointsFromStringer(ByVal dtmLab As clsDTMLabelling, ByVal surfaceNo As Integer, ByVal justCount As Boolean, ByRef ptCount As Integer, ByRef lineCount As Integer)

        Dim stringDir As String

        If dtmLab.useStringer = False Then
            Exit Sub
        End If


        If justCount Then

            ' The folder is the data folder, then "dtm", then the surface name, each followed by a
            ' backslash.
            stringDir = pbFixed(zdat.filePaths.datafolder) + "dtm\" + SurfaceList(surfaceNo).name + "\"

            Me.readStringer = New stringerCollection(stringDir)

            ptCount = ptCount + readStringer.count

        Else
            ' Breaklines are added before the loose points. The breakline label is passed for all
            ' four label arguments, and loose points are labelled "PT".
            For Each breaks As clsStringerBreaklines In readStringer.breaklines
                Call addBreakLine(surfaceNo, breaks.points, breaks.label, breaks.label, breaks.label, breaks.label)
            Next
            For Each xyzpt As clsXyzPoint In readStringer.points
                Call addPoint(surfaceNo, xyzpt, "PT")
            Next
        End If

    End Sub

    ''' <summary>
    ''' Loads points from the delimited text files listed in dtmLab. The counting pass adds a line
    ''' count per existing file. The adding pass parses each file using the column positions and
    ''' separator stored in the file's description.
    ''' </summary>
    Private Sub getPointsFromFiles(ByVal dtmLab As clsDTMLabelling, ByVal surfaceNo As Integer, ByVal justCount As Boolean, ByRef ptCount As Integer, ByRef lineCount As Integer)

        'for each file here

        Dim ptFile As clsDTMPointFiles

        Dim file() As String

        Dim nbrlines As Integer
        Dim i As Integer

        Dim triangle As clsDelaunay
        Dim so As Integer
        Dim sep As String
        Dim answer() As String
        Dim x As Double
        Dim y As Double
        Dim z As Double
        Dim nbr As Integer
        Dim intxt As String

        If justCount Then


            For Each fileString In dtmLab.INPUTPointFileList
                ptFile = New clsDTMPointFiles
                ptFile.breakString(fileString)

                If PBFileExists(ptFile.fileName) Then
                    file = IO.File.ReadAllLines(ptFile.fileName)
                    ' UBound of the lines array is the line count minus one, which is exact for a
                    ' file with a heading and one short otherwise. An empty file gives -1. Files
                    ' that cannot be found add nothing here and are reported only in the adding
                    ' pass.
                    ptCount = ptCount + UBound(file)
                End If

            Next

        Else

            ' The range limits are set up here, before pointInRange is used on every parsed point
            ' below.
            dtmLab.setupmaxmin()
            For Each fileString In dtmLab.INPUTPointFileList

                ptFile = New clsDTMPointFiles
                ptFile.breakString(fileString)
                If Not PBFileExists(ptFile.fileName) Then

                    intxt = "Error.  Cannot open the file"
                    intxt = intxt + " " + ptFile.fileName
                    okMessage(intxt)
                Else

                    Dim xVal As Integer
                    Dim yVal As Integer
                    Dim zVal As Integer
                    Dim prefix As Integer
                    Dim descVal As Integer

                    ptFile.searchFor(xVal, yVal, zVal, prefix, descVal)

                    ' Column positions are zero-based field indexes. A file where either the X or
                    ' the Y position is negative is rejected.
                    If xVal < 0 Or yVal < 0 Then
                        MsgBox("Unable to add " + ptFile.fileName + " X and Y positions are not specified", , "Civil Site Design")
                    Else


                        ' A file with no separator is refused here, so the separator passed on
                        ' below is always non-empty.
                        If ptFile.separator = "" Then
                            MsgBox("Unable to add " + ptFile.fileName + " No separator specified ", , "Civil Site Design")
                        Else
                            Try
                                file = IO.File.ReadAllLines(ptFile.fileName)

                                triangle = SurfaceList(surfaceNo).surface

                                Dim startLine As Integer
                                Dim endLine As Integer

                                ' With a heading, parsing starts at the second line.
                                If stringIsYes(ptFile.hasHeading) Then
                                    startLine = 1
                                    endLine = UBound(file)
                                Else
                                    startLine = 0
                                    endLine = UBound(file)
                                End If

                                sep = ptFile.separator

                                ' The words "Space" and "Tab", matched in any case, stand for the
                                ' actual characters. Any other text is used literally as the
                                ' separator.
                                If sep = "Space" Then
                                    sep = " "
                                End If
                                If sep = "Tab" Then
                                    sep = vbTab
                                End If
                                If sep = "" Then
                                    sep = ","
                                End If

                                For so = startLine To endLine

                                    ' Blank lines, and lines whose fields are all blank, are
                                    ' skipped, so a trailing empty line or a line such as ",,,"
                                    ' adds no point at the origin.
                                    If Trim(file(so)) = "" Then
                                        Continue For
                                    End If
                                    answer = Split(file(so), sep)
                                    Dim loopCheck As Boolean
                                    loopCheck = True
                                    For nbr = 0 To UBound(answer)
                                        If Trim(answer(nbr)) <> "" Then
                                            loopCheck = False
                                            Exit For
                                        End If
                                    Next
                                    If loopCheck Then
                                        Continue For
                                    End If

                                    Try
                                        ' A column position beyond the end of the row gives 0 for
                                        ' X, Y or Z and empty text for the description. Val reads
                                        ' the leading number of a field and returns 0 when there
                                        ' is none. For example, "101, 2050.5, 3010.2, 45.7, TREE"
                                        ' with X, Y, Z and description at positions 1, 2, 3 and 4
                                        ' gives the point (2050.5, 3010.2, 45.7) labelled " TREE",
                                        ' leading space kept.
                                        If xVal <= UBound(answer) Then

                                            x = Val(answer(xVal))
                                        Else
                                            'x is blank
                                            x = 0.0#
                                        End If

                                        If yVal <= UBound(answer) Then
                                            y = Val(answer(yVal))
                                        Else
                                            'y is blank         
                                            y = 0.0#
                                        End If

                                        ' Z and description also accept a negative position, which
                                        ' means that column is absent.
                                        If zVal >= 0 And zVal <= UBound(answer) Then
                                            z = Val(answer(zVal))
                                        Else
                                            'z is blank    
                                            z = 0.0#
                                        End If
                                        If descVal >= 0 And descVal <= UBound(answer) Then
                                            intxt = answer(descVal)
                                        Else
                                            intxt = ""
                                        End If

                                        ' Only points accepted by pointInRange are added. They go
                                        ' straight into the surface with the description as their
                                        ' label.
                                        If dtmLab.pointInRange(x, y, z) Then
                                            triangle.addOnePoint(x, y, z, intxt)
                                        End If

                                    Catch ex As Exception

                                    End Try

                                Next


                            Catch ex As Exception

                            End Try


                        End If
                    End If
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Adds road strings from the model manager commands in dtmLab. With no commands, it returns
    ''' before either pass.
    ''' </summary>
    Private Sub pointsfromroads(ByVal dtmLab As clsDTMLabelling, ByVal surfaceno As Integer, ByVal justcount As Boolean, ByRef ptCount As Integer, ByRef lineCount As Integer)
        Dim nbrpoints As Integer
        Dim nbrLines As Integer
        Dim ipoint As Integer
        Dim testpt As Boolean
        Dim justTriangleList As Boolean

        Dim s1 As String

        Dim sectionNo As Integer
        Dim stringNoIndex As Integer
        Dim startNo As Integer
        Dim endNo As Integer
        Dim i As Integer

        Dim tmp As clsMMAddRoad
        Dim tmp2 As clsMMAddExtendedRoad
        Dim tmp3 As clsMMSAddStrings
        Dim tmpArray() As String

        Dim noSections As Integer = 0

        If dtmLab.INPUTacFlexModelManager1.Count = 0 Then
            Exit Sub
        End If


        If justcount Then


            ' Road trimming runs only in the counting pass, so the adding pass relies on it having
            ' been done on the same commands.
            Call roadBridge.roadTrimmingFromCommandList(dtmLab.INPUTacFlexModelManager1)

            noSections = roadBridge.countPoints(-1)

            ptCount = ptCount + noSections

            ' The same count goes into both the point total and the line total.
            lineCount = lineCount + noSections
        Else

            Dim ptcounter As Integer = 0
            ' Strings are added straight into the surface. The local counter the call fills is not
            ' passed back to the caller.
            Call roadBridge.addRoadStringsToSurface(-1, surfaceno, ptcounter)

        End If

        Exit Sub

    End Sub

End Class

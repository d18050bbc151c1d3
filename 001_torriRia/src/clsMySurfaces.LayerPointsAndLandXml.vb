' Builds and exchanges terrain surfaces held in SurfaceList. Lines, polylines and points on chosen
' drawing layers become breaklines and points of a surface, or are only counted, limited to a box
' read from the labelling settings. Stored edit lines are applied as triangle deletions, then as
' edge flips. Chosen surfaces are written to one LandXML file, with a header from a template file.
' Surfaces in a LandXML file are read into new triangulation objects: points are counted and sized
' first, then loaded, then faces are linked to them. Option Compare Text makes the string
' comparisons here case-insensitive, including the Select Case on entity names and the XML element
' names.
Option Compare Text
Imports ardAssemblyOne.clsUSFootConversion
Imports System.Runtime.InteropServices
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports BricscadGeometry = Teigha.Geometry
Imports System.IO
Imports System.Xml
Imports ardAssemblyOne

Partial Public Class clsMySurfaces

    ''' <summary>
    ''' With justCount True nothing is added; ptCounter and lineCounter are only increased, so a
    ''' caller can size storage before a second, building call. Break layers are read first, then
    ''' point layers.
    ''' </summary>
    Private Sub pointsFromLayers(ByVal dtmlab As clsDTMLabelling, _
                                 ByVal surfaceNo As Integer, _
                                 ByVal justCount As Boolean, _
                                 ByRef ptCounter As Integer, _
                                 ByRef lineCounter As Integer)

        ' Returns at once when no break layer and no point layer is listed, so no selection set is
        ' created.
        If dtmlab.INPUTbreakLayer.Count = 0 And dtmlab.INPUTpointLayer.Count = 0 Then Return


        Dim SSet As BricscadApp.AcadSelectionSet
        Dim FilterType(0) As Short
        Dim FilterData(0) As Object

        Dim entity As Object

        Dim a3d As BricscadDb.Acad3DPolyline
        Dim aline As BricscadDb.AcadLine
        Dim aLwPoly As BricscadDb.AcadLWPolyline
        Dim coords() As Double
        Dim linePoint() As Double
        Dim ii, jj As Integer

        Dim mainX1, mainY1, mainZ1, mainX2, mainY2, mainZ2 As Double

        Dim breakOK As Boolean

        Dim IPs As List(Of clsPolyGeometryIP)
        Dim ip As clsPolyGeometryIP
        Dim p3drsFromPoly As BricscadGeometry.Point3dCollection
        Dim p3d As BricscadGeometry.Point3d
        Dim apt As BricscadDb.AcadPoint
        Dim cc As Integer


        ' The ±1.0E+30 defaults leave an axis unbounded when its text box is blank. Val reads the
        ' leading number of the text, so "12.5m" gives 12.5 and text with no number gives 0.
        Dim minX As Double = -1.0E+30
        Dim minY As Double = -1.0E+30
        Dim minZ As Double = -1.0E+30
        Dim maxX As Double = 1.0E+30
        Dim maxY As Double = 1.0E+30
        Dim maxZ As Double = 1.0E+30

        If Trim(dtmlab.txtMinX) <> "" Then
            minX = Val(dtmlab.txtMinX)
        End If
        If Trim(dtmlab.txtMaxX) <> "" Then
            maxX = Val(dtmlab.txtMaxX)
        End If
        If Trim(dtmlab.txtMinY) <> "" Then
            minY = Val(dtmlab.txtMinY)
        End If
        If Trim(dtmlab.txtMaxY) <> "" Then
            maxY = Val(dtmlab.txtMaxY)
        End If
        If Trim(dtmlab.txtMinZ) <> "" Then
            minZ = Val(dtmlab.txtMinZ)
        End If
        If Trim(dtmlab.txtMaxZ) <> "" Then
            maxZ = Val(dtmlab.txtMaxZ)
        End If

        cc = 0

        If dtmlab.INPUTbreakLayer.Count > 0 Then

            ' Joins all break-layer names into one comma-separated filter value, trimming each.
            ' For example, "EDGE" and " KERB " give "EDGE,KERB", so one selection pass covers
            ' every layer.
            jj = -1
            For Each iem In dtmlab.INPUTbreakLayer
                jj += 1
                cc += 1

                FilterType(0) = DxfCode.LayerName
                If jj = 0 Then
                    FilterData(0) = Trim(iem)
                Else
                    FilterData(0) = FilterData(0) & "," & Trim(iem)
                End If
            Next

            ii = GetTickCount

            ' getSelSet gets the combined layer filter and returns the set in SSet, which is
            ' walked below. Entity types not named in the Select Case are ignored.
            Call getSelSet("DTM", FilterType, FilterData, SSet)

            ii = GetTickCount - ii
            jj = -1
            ii = GetTickCount
            cc = 0
            For Each entity In SSet

                Select Case entity.EntityName
                    Case "AcDbLine"
                        aline = entity
                        If aline.Visible Then
                            ' Packs the two ends as x1,y1,z1,x2,y2,z2, the layout threeDExtents
                            ' and addBreakLine are given for a line.
                            ReDim coords(5)

                            linePoint = aline.StartPoint
                            coords(0) = linePoint(0)
                            coords(1) = linePoint(1)
                            coords(2) = linePoint(2)
                            linePoint = aline.EndPoint
                            coords(3) = linePoint(0)
                            coords(4) = linePoint(1)
                            coords(5) = linePoint(2)
                            Call threeDExtents(coords, mainX1, mainX2, mainY1, mainY2, mainZ1, mainZ2)

                            ' inRange gets the extents of the entity along with the user limits,
                            ' and it alone decides whether the entity is used.
                            If inRange(minX, maxX, minY, maxY, minZ, maxZ, mainX1, mainX2, mainY1, mainY2, mainZ1, mainZ2) Then

                                If justCount Then
                                    ' A line counts as two points and two toward lineCounter in
                                    ' counting mode.
                                    ptCounter += 2
                                    lineCounter += 2
                                Else
                                    ' When building, a line is added only if both ends have |z|
                                    ' above 0.0001. For example, ends at z 0 and 12.3 are skipped.
                                    ' Counting mode has no such test.
                                    If Math.Abs(coords(2)) > 0.0001 And Math.Abs(coords(5)) > 0.0001 Then
                                        cc += 2
                                        Call addBreakLine(surfaceNo, coords, aline.Layer, "Build", "Build", "makeContours")
                                    End If
                                End If
                            End If

                        End If

                    Case "AcDbPolyline"

                        aLwPoly = entity
                        If aLwPoly.Visible Then
                            ' A lightweight polyline is flat, so its one Elevation stands for the
                            ' z of every vertex. Zero elevation, within 0.0001, is skipped, and
                            ' the elevation must lie within minZ..maxZ with that tolerance.
                            Dim elev As Double = aLwPoly.Elevation
                            If Math.Abs(elev) > 0.0001 Then
                                Dim tolerance As Double = 0.0001
                                breakOK = inBetweenWithTolerance(elev, minZ, maxZ, tolerance)
                                If breakOK Then
                                    ' Coordinates holds x,y pairs only. So the z extents passed to
                                    ' inRange are set to the elevation by hand after twoDExtents.
                                    coords = aLwPoly.Coordinates
                                    Call twoDExtents(coords, mainX1, mainX2, mainY1, mainY2, mainZ1, mainZ2)
                                    mainZ1 = elev
                                    mainZ2 = elev
                                    If inRange(minX, maxX, minY, maxY, minZ, maxZ, mainX1, mainX2, mainY1, mainY2, mainZ1, mainZ2) Then

                                        ' When the arc chord setting exceeds 0.001,
                                        ' clsACW.polyToCoordsCheckArcs fills IPs from the polyline
                                        ' using that chord value. Each resulting x,y gets the
                                        ' polyline elevation as z.
                                        If zdat.myDefaults.txtArcChord > 0.001 Then
                                            IPs = New List(Of clsPolyGeometryIP)
                                            Call clsACW.polyToCoordsCheckArcs(aLwPoly, IPs, zdat.myDefaults.txtArcChord)

                                            p3drsFromPoly = New BricscadGeometry.Point3dCollection
                                            For Each ip In IPs
                                                p3d = New BricscadGeometry.Point3d(ip.x, ip.y, elev)
                                                p3drsFromPoly.Add(p3d)
                                            Next

                                            If justCount Then
                                                ' In counting mode this polyline adds its vertex
                                                ' count plus 2 points, and its vertex count plus 1
                                                ' toward lineCounter.
                                                ptCounter += 2 + p3drsFromPoly.Count
                                                lineCounter += p3drsFromPoly.Count + 1
                                            Else
                                                cc += p3drsFromPoly.Count
                                                Call addBreakLine(surfaceNo, p3drsFromPoly, aLwPoly.Layer, "Build", "Build", "makeContours")
                                            End If
                                        Else
                                            Dim p3drs As New Point3dCollection

                                            ' For a closed polyline the first x,y pair is appended
                                            ' so the chain returns to its start. Four vertices in
                                            ' coords(0..7) become coords(0..9), with coords(8),
                                            ' coords(9) equal to coords(0), coords(1), giving five
                                            ' points.
                                            If aLwPoly.Closed Then
                                                ii = UBound(coords)
                                                ReDim Preserve coords(ii + 2)
                                                coords(ii + 1) = coords(0)
                                                coords(ii + 2) = coords(1)
                                            End If

                                            ' Steps through x,y pairs and gives each the polyline
                                            ' elevation as z.
                                            For jj = 0 To UBound(coords) - 1 Step 2
                                                p3d = New Point3d(coords(jj), coords(jj + 1), elev)
                                                If p3d.X < 500 Or p3d.Y < 500 Then
                                                End If
                                                p3drs.Add(p3d)
                                            Next
                                            If justCount Then
                                                ' UBound of an x,y array is odd, so the division
                                                ' gives a half. For example, 9/2 = 4.5. The sum is
                                                ' rounded back to Integer by VB's implicit
                                                ' conversion.
                                                ptCounter += 2 + (UBound(coords)) / 2
                                                lineCounter += (UBound(coords)) / 2
                                            Else
                                                cc += p3drs.Count
                                                Call addBreakLine(surfaceNo, p3drs, aLwPoly.Layer, "Build", "Build", "makeContours")
                                            End If
                                        End If

                                    End If

                                End If

                            End If

                        End If


                    Case "AcDb3dPolyline"

                        a3d = entity
                        If a3d.Visible Then
                            ' Coordinates for a 3D polyline are x,y,z triples, so the counts below
                            ' divide UBound by 3.
                            coords = a3d.Coordinates
                            jj = jj + 1

                            Call threeDExtents(coords, mainX1, mainX2, mainY1, mainY2, mainZ1, mainZ2)

                            If inRange(minX, maxX, minY, maxY, minZ, maxZ, mainX1, mainX2, mainY1, mainY2, mainZ1, mainZ2) Then

                                If justCount Then
                                    ptCounter += 1 + (UBound(coords)) / 3
                                    lineCounter += (UBound(coords)) / 3
                                Else
                                    cc += 1 + (UBound(coords)) / 3
                                    Call addBreakLine(surfaceNo, coords, a3d.Layer, "Build", "Build", "makeContours")
                                End If
                            End If

                        End If


                End Select

            Next

            ' The set is cleared and deleted before the point-layer pass asks for a set under the
            ' same "DTM" name.
            SSet.Clear()
            SSet.Delete()


        End If

        ii = GetTickCount - ii
        If dtmlab.INPUTpointLayer.Count > 0 Then

            ' Fresh filter arrays, so the point-layer filter is built only from INPUTpointLayer.
            ReDim FilterType(0)
            ReDim FilterData(0)


            jj = -1
            For Each iem In dtmlab.INPUTpointLayer
                jj += 1
                FilterType(0) = DxfCode.LayerName
                If jj = 0 Then
                    FilterData(0) = Trim(iem)
                Else
                    FilterData(0) = FilterData(0) & "," & Trim(iem)
                End If
            Next
            ii = GetTickCount
            Call getSelSet("DTM", FilterType, FilterData, SSet)
            ii = GetTickCount - ii
            ii = GetTickCount

            For Each entity In SSet
                Select Case entity.EntityName
                    ' Only point entities are taken from the point layers. Each point is tested as
                    ' extents whose minimum equals its maximum on every axis.
                    Case "AcDbPoint"
                        apt = entity

                        If apt.Visible Then
                            coords = apt.Coordinates
                            If inRange(minX, maxX, minY, maxY, minZ, maxZ, coords(0), coords(0), coords(1), coords(1), coords(2), coords(2)) Then

                                If justCount Then
                                    ptCounter += 1
                                Else
                                    Call addPoint(surfaceNo, coords, apt.Layer)
                                End If

                            End If

                        End If


                End Select

            Next
            SSet.Clear()
            SSet.Delete()
            ii = GetTickCount - ii

        End If



    End Sub
    ''' <summary>
    ''' Style save and load only delegate to the DTM definition writer and reader; the labelling
    ''' object carries the whole style.
    ''' </summary>
    Public Sub saveSurfaceStyle(ByVal dtmLab As clsDTMLabelling, ByVal fileName As String)
        Call writeDTMDefinition(fileName, dtmLab, 1)
    End Sub

    Public Sub readSurfaceStyle(ByVal fileName As String, ByRef dtmLabelling As clsDTMLabelling, skipinputs As Boolean)
        Call readDTMXMLFile(fileName, dtmLabelling, skipinputs)
    End Sub
    ''' <summary>
    ''' Edit lines are applied in two passes over INPUTacFlexEditLines1. Entries without
    ''' "MMEDITFLIP" are parsed into lines that delete triangles. Flip entries are handled
    ''' afterwards, so they are located on the triangulation as it stands after the deletions.
    ''' </summary>
    Public Sub drawAndApplyExtraLines(ByVal surfNo As Integer, ByVal dtmLab As clsDTMLabelling)


        Dim acFlexOneline As List(Of clsAutocadLine)
        Dim LineOne As clsAutocadLine
        Dim Flip As clsMMFlipSide
        Dim xx1 As Double
        Dim yy1 As Double
        Dim xx2 As Double
        Dim yy2 As Double

        Dim midx As Double
        Dim midy As Double
        Dim triOne As Integer
        Dim SideOne As Integer


        acFlexOneline = New List(Of clsAutocadLine)
        For Each item In dtmLab.INPUTacFlexEditLines1
            If InStr(item.ToUpper, "MMEDITFLIP") = 0 Then
                LineOne = New clsAutocadLine
                Call LineOne.breakString(item)
                acFlexOneline.Add(LineOne)
            End If
        Next


        ' resetLinesToDeleteTri runs before deleteTrianglesOneLine, so only this call's lines
        ' drive the deletion.
        Call resetLinesToDeleteTri(surfNo)
        Call deleteTrianglesOneLine(surfNo, acFlexOneline)

        For Each item In dtmLab.INPUTacFlexEditLines1
            If InStr(item.ToUpper, "MMEDITFLIP") > 0 Then
                Flip = New clsMMFlipSide

                Call Flip.breakString(item)

                ' The midpoint of the stored flip edge finds the triangle and side. For example,
                ' (0,0)-(10,4) gives (5,2).
                midx = (Flip.x1 + Flip.x2) / 2
                midy = (Flip.y1 + Flip.y2) / 2

                If findTriAndSideFromXYPt(surfNo, midx, midy, triOne, SideOne, xx1, yy1, xx2, yy2) Then
                    ' The side found must match the stored endpoints before flipSide runs. This
                    ' keeps a midpoint lying on another edge from flipping the wrong side.
                    If sameLine(Flip, xx1, yy1, xx2, yy2) Then

                        If flipSide(surfNo, triOne, SideOne) = True Then
                        End If
                    End If


                End If

            End If

        Next

    End Sub
    ''' <summary>
    ''' Matches an edge in either direction: stored ends 1,2 against found ends 1,2 or 2,1.
    ''' </summary>
    Private Function sameLine(ByVal flip As clsMMFlipSide, ByVal xx1 As Double, ByVal yy1 As Double, ByVal xx2 As Double, ByVal yy2 As Double) As Boolean


        If pointIsSame(flip.x1, flip.y1, xx1, yy1) Then
            If pointIsSame(flip.x2, flip.y2, xx2, yy2) Then
                Return True
            End If
        End If
        If pointIsSame(flip.x1, flip.y1, xx2, yy2) Then
            If pointIsSame(flip.x2, flip.y2, xx1, yy1) Then
                Return True
            End If
        End If
        Return False

    End Function
    ''' <summary>
    ''' Each axis is compared separately within 0.001, a square rather than a circle. For example,
    ''' (100.0004, 50) matches (100, 50.0009), but (100.002, 50) does not.
    ''' </summary>
    Private Function pointIsSame(ByVal x1 As Double, ByVal y1 As Double, ByVal nextX As Double, ByVal nextY As Double) As Boolean

        If Math.Abs(x1 - nextX) < 0.001 Then
            If Math.Abs(y1 - nextY) < 0.001 Then Return True

        End If
        Return False

    End Function

    ''' <summary>
    ''' Builds the whole LandXML text in memory and writes it in one call. Each name in xmlList is
    ''' looked up and set up, then that surface's own writeXML appends its element.
    ''' </summary>
    Public Sub writeXML(ByVal xmlList As List(Of String), ByVal fileName As String, USFUUT As clsUSFootConversion, Optional showOpenFolderMessage As Boolean = True)

        Dim surfNo As Integer

        Dim qq As String = Chr(34)
        Dim acader As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim docName As String = acader.Name

        ' Nothing is written when the list is empty or xmlHeaderExists is False.
        If xmlList.Count = 0 Then Exit Sub
        If xmlHeaderExists = False Then Exit Sub
        Try
            Dim outData As List(Of String) = New List(Of String)


            ' The header lines come from xmlHeader.txt in the common folder. fixupheaderWRITE
            ' receives the array and can change its lines before they are copied into the output.
            Dim headerLines() As String = IO.File.ReadAllLines(pbFixed(zdat.filePaths.commonFolder) & "xmlHeader.txt")
            Call USFUUT.fixupheaderWRITE(headerLines)
            outData.AddRange(headerLines)

            ' The Project element takes the name of the active drawing, quoted with Chr(34).
            outData.Add("<Project name=" & qq & docName & qq & "></Project>")
            outData.Add("<Surfaces>")

            ' setupsurface runs before each surface's writeXML, so the surface object is in place
            ' when it is asked to write.
            For jj = 0 To xmlList.Count - 1
                surfNo = findSurface(xmlList(jj))
                Call setupsurface(surfNo)
                Call SurfaceList(surfNo).surface.writeXML(outData, xmlList(jj), USFUUT)
            Next

            outData.Add("</Surfaces>")

            outData.Add("</LandXML>")
            ' The file goes to the XML folder under the given file name, replacing any file of
            ' that name.
            IO.File.WriteAllLines(pbFixed(zdat.filePaths.xmlFolder) & fileName, outData.ToArray)

        Catch ex As Exception
            ' A failure is logged and reported, and the open-folder prompt below is skipped.
            debugPrintException(ex)
            MsgBox("Error writing XML file " & fileName, MsgBoxStyle.OkOnly, "Civil Site Design")
            Exit Sub

        End Try

        ' The folder is quoted for explorer.exe so paths with spaces open correctly.
        If showOpenFolderMessage Then
            Dim ans As MsgBoxResult = MsgBox("Open XML folder to view?", MsgBoxStyle.YesNo, "Civil Site Design")

            If ans = MsgBoxResult.Yes Then

                Dim str1 As String = pbFixed(zdat.filePaths.xmlFolder)
                Dim startInfo As New ProcessStartInfo("explorer.exe", qq & str1 & qq)
                startInfo.WindowStyle = ProcessWindowStyle.Maximized
                Process.Start(startInfo)

            End If


        End If




    End Sub
    ''' <summary>
    ''' Loads the file, sets the unit scale from the Units element, and lists every Surface name in
    ''' a dialog. The ticked names and the duplicate-name choice then go to the overload that reads
    ''' the surfaces.
    ''' </summary>
    Public Sub readInXml(ByVal fName As String, ByRef newNames As List(Of String), USFUUT As clsUSFootConversion)
        Dim xmlDoc As XmlDocument = New XmlDocument
        Dim XMLFile() As String

        Dim altDTM As New clsDTMLabelling

        Try

            xmlDoc.Load(fName)

        Catch ex As Exception

            MsgBox("Error reading XML file.  Please check it is valid (by viewing in a browser) " & fName, MsgBoxStyle.OkOnly, "Civil Site Design")
            Exit Sub
        End Try

        Dim nodeList As XmlNodeList

        ' The Units element's inner XML goes to fixupImport, and computeScaleIN then sets
        ' USFUUT.scaleFactor, which the overload applies to every coordinate.
        nodeList = xmlDoc.GetElementsByTagName("Units")
        ReDim XMLFile(0)

        XMLFile(0) = nodeList.Item(0).InnerXml
        Call USFUUT.fixupImport(XMLFile)
        USFUUT.computeScaleIN(USFUUT.inputUnit)

        nodeList = xmlDoc.GetElementsByTagName("Surface")
        Dim surfaceNames As New List(Of String)
        Dim attrs As XmlAttributeCollection
        Dim attr As XmlAttribute

        ' Every Surface element is expected to carry a name attribute; these names fill the
        ' dialog.
        For Each node As XmlNode In nodeList

            attrs = node.Attributes
            attr = attrs("name")
            surfaceNames.Add(attr.Value)

        Next
        Dim method As Integer

        If surfaceNames.Count = 0 Then
            MsgBox("No surfaces in this XML file", MsgBoxStyle.OkOnly, "Civil Site Design")
            Exit Sub
        End If

        Dim ff As New frmXMLNames
        ff.data = surfaceNames
        If Bricscad.ApplicationServices.Application.ShowModalDialog(ff) = System.Windows.Forms.DialogResult.OK Then

            surfaceNames = New List(Of String)
            For ii = 0 To ff.acFlexSUrfaces.Rows.Count - 1

                ' Column 1 is the tick box and column 0 the surface name; only ticked rows are
                ' read.
                If CBool(ff.acFlexSUrfaces.Rows(ii).Cells(1).Value()) = True Then
                    surfaceNames.Add(CStr(ff.acFlexSUrfaces.Rows(ii).Cells(0).Value()))
                End If

            Next

            ' Method 1 asks, 2 overwrites and 3 renames. If no option is checked, method stays 0
            ' and a duplicate name matches no case below, so its data goes into the existing
            ' surface.
            If ff.optAskIfDuplicate.Checked Then
                method = 1
            End If
            If ff.optOverwrite.Checked Then
                method = 2
            End If
            If ff.optRename.Checked Then
                method = 3
            End If
            Call readInXml(nodeList, surfaceNames, method, newNames, USFUUT)


        End If


    End Sub
    ''' <summary>
    ''' For each Surface node whose name was chosen, the target surface number is resolved by the
    ''' duplicate rule. The Definition is then read twice: once to count points for initDim, then to
    ''' add points and faces.
    ''' </summary>
    Public Sub readInXml(ByVal headers As XmlNodeList, ByVal surfaceNames As List(Of String), ByVal duplicatenameoption As Integer, ByVal newNames As List(Of String), USFUUT As clsUSFootConversion)


        Dim attrs As XmlAttributeCollection
        Dim attr As XmlAttribute

        Dim attr1 As XmlAttribute
        Dim attr34 As XmlAttribute

        Dim Direction As String
        Dim InOutInt As Boolean
        Dim pts() As String
        Dim tempInt As Integer
        Dim xx As Double
        Dim yy As Double
        Dim zz As Double
        Dim surfNo As Integer
        Dim delTri As clsDelaunay
        Dim datFolder As String
        Dim needToFigureAdjacency As Boolean = False

        For Each node As XmlNode In headers


            attrs = node.Attributes
            attr = attrs("name")
            If surfaceNames.Contains(attr.Value) Then
                surfNo = findSurface(attr.Value)
                ' findSurface returning 0 means the name is unused. A new surface is set up and
                ' its name recorded in newNames.
                If surfNo = 0 Then
                    'the name is not present.  just create the surface.

                    Call setUpNewName(attr.Value)
                    surfNo = findSurface(attr.Value)
                    newNames.Add(attr.Value)
                Else

                    Select Case duplicatenameoption


                        Case 1  'ask
                            Dim theLastAnswer As String

                            Do

                                ' Repeats until an unused name is entered. A blank answer skips
                                ' this whole surface through Continue For on the outer loop.
                                theLastAnswer = InputBox("Enter new name for surface:  " & attr.Value, "Civil Site Design", attr.Value)
                                If Trim(theLastAnswer) = "" Then
                                    Continue For
                                End If
                                surfNo = findSurface(theLastAnswer)
                                If surfNo > 0 Then
                                    MsgBox("Surface name exists  " & theLastAnswer & "   Try again", MsgBoxStyle.OkOnly, "Civil Site Design")

                                Else
                                    Exit Do

                                End If
                            Loop
                            Call setUpNewName(theLastAnswer)
                            surfNo = findSurface(theLastAnswer)
                            newNames.Add(theLastAnswer)
                        Case 2 'OVERWRITE

                            ' The data folder is the DTM data location plus the surface name. The
                            ' surface is skipped when the name would resolve outside that
                            ' location, for example a name containing "..\".
                            datFolder = checkdtm(dataLocation) & attr.Value & "\"
                            If Not pathIsWithinFolder(checkdtm(dataLocation), datFolder) Then
                                Continue For
                            End If

                            ' Overwrite swaps in a new clsDelaunay, cleared and pointed at the
                            ' folder, in place of the existing surface.
                            delTri = New clsDelaunay
                            SurfaceList(surfNo).surface = delTri
                            With delTri
                                .initialise(3278103, 7843023, 3628905)
                                .clearAllPoints()
                                .setDataPath(datFolder)

                            End With

                            SurfaceList(surfNo).dataRead = True

                        Case 3 'rename automatically

                            Dim defTemp As clsDTMLabelling
                            Dim tempNo As Integer = surfNo
                            ' Tries "name(1)", "name(2)" and so on, and takes the first unused
                            ' one. For example, "Ground" with "Ground(1)" present becomes
                            ' "Ground(2)". The original surface's definition is read into defTemp
                            ' and saved under the new name.
                            For ii = 1 To 1000000
                                Dim newName As String = attr.Value & "(" & ii.ToString() & ")"
                                surfNo = findSurface(newName)
                                If surfNo = 0 Then
                                    Call setUpNewName(newName)
                                    surfNo = findSurface(newName)
                                    Call readDTMDefinitionSurface(attr.Value, defTemp, False)
                                    Call saveDTMSettingsDefinition(newName, defTemp)
                                    newNames.Add(newName)
                                    Exit For

                                End If
                            Next


                    End Select

                End If

                ' Whichever branch ran, the triangulation now attached to surfNo is the one filled
                ' below.
                delTri = SurfaceList(surfNo).surface
                Call setBuiltFrom(surfNo, "DTMXML")
                Dim pointCounter As Integer = 0
                Dim triCounter As Integer = 0

                ' The first pass only counts Pnts children, so initDim can size point storage
                ' before any point is added.
                For Each child As XmlNode In node.ChildNodes

                    If child.Name = "Definition" Then

                        For Each def As XmlNode In child
                            If def.Name = "Pnts" Then
                                For Each point As XmlNode In def
                                    pointCounter += 1
                                Next
                            End If
                            If def.Name = "Faces" Then
                                For Each face As XmlNode In def
                                    triCounter += 1
                                Next
                            End If

                        Next
                    End If
                Next

                delTri.initDim(pointCounter)
                tempInt = 0

                ' Maps each trimmed LandXML point id to a running 1-based index. Faces name their
                ' corners by id, and addXMLTriangle resolves them through this map. A repeated id
                ' makes Dictionary.Add throw.
                Dim idies As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)

                For Each child As XmlNode In node.ChildNodes

                    If child.Name = "Definition" Then

                        For Each def As XmlNode In child
                            If def.Name = "Pnts" Then
                                'add the points first
                                For Each point As XmlNode In def

                                    attrs = point.Attributes
                                    attr = attrs("id")
                                    tempInt += 1
                                    idies.Add(Trim(attr.Value), tempInt)
                                    ' LandXML gives a point as northing easting elevation. The
                                    ' first value is passed second to addOnePoint and the second
                                    ' first, each scaled by scaleFactor; with factor 0.5, 100
                                    ' becomes 50. A doubled space leaves an empty token, which Val
                                    ' reads as 0.
                                    pts = Split(point.InnerText, " ")

                                    xx = Val(pts(0))
                                    yy = Val(pts(1))
                                    zz = Val(pts(2))

                                    xx = xx * USFUUT.scaleFactor
                                    yy = yy * USFUUT.scaleFactor
                                    zz = zz * USFUUT.scaleFactor

                                    Call delTri.addOnePoint(tempInt, yy, xx, zz, "")

                                Next
                            End If

                            If def.Name = "Faces" Then

                                For Each point As XmlNode In def
                                    attrs = point.Attributes
                                    ' The n attribute holds the face's neighbours. Without it a "0
                                    ' 0 0" placeholder is passed and adjacency is marked to be
                                    ' worked out once all faces are in.
                                    attr1 = attrs("n")
                                    Dim text As String = point.InnerXml
                                    If attr1 IsNot Nothing Then
                                        Direction = attr1.Value
                                    Else
                                        Direction = "0 0 0"
                                        needToFigureAdjacency = True
                                    End If
                                    InOutInt = True
                                    attr34 = attrs("i")
                                    If attr34 IsNot Nothing Then
                                        ' A face with i="1" is passed as not inside the surface;
                                        ' any other or missing value means inside.
                                        If attr34.Value = "1" Then
                                            InOutInt = False
                                        End If
                                    End If

                                    delTri.addXMLTriangle(text, Direction, InOutInt, idies)
                                Next
                            End If
                        Next

                        ' needToFigureAdjacency is never reset. Once one face lacks neighbours,
                        ' figureEdgeList also runs for every later Definition in this call.
                        If needToFigureAdjacency Then

                            delTri.figureEdgeList()

                        End If

                        ' Each Definition's triangulation is saved with writeData under the
                        ' "DTMXML" tag once its faces are in.
                        delTri.writeData("DTMXML")

                    End If

                Next
            End If

        Next


    End Sub

    ''' <summary>
    ''' Both paths are made absolute first, which resolves ".." parts. A separator is added to the
    ''' base so "C:\dtm" does not match "C:\dtm2\x". The candidate must be strictly longer, so the
    ''' base itself is rejected. Any exception, such as invalid characters, returns False.
    ''' </summary>
    Private Function pathIsWithinFolder(ByVal baseFolder As String, ByVal candidate As String) As Boolean
        Try
            Dim basePath As String = Path.GetFullPath(If(String.IsNullOrEmpty(baseFolder), ".", baseFolder))
            If Not basePath.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                basePath &= Path.DirectorySeparatorChar
            End If
            Dim fullPath As String = Path.GetFullPath(If(String.IsNullOrEmpty(candidate), ".", candidate))
            Return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase) AndAlso fullPath.Length > basePath.Length
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub addKerbcl(ByVal surfNo As Integer, ByVal kerbCl As clsKerbCL)
        ' Surfaces flagged isC3d get no kerb centreline; all others forward it to their
        ' triangulation.
        If SurfaceList(surfNo).isC3d = True Then
        Else
            Call SurfaceList(surfNo).surface.addKerbCL(kerbCl)
        End If

    End Sub
    Public Sub addStartEndVisible(ByVal surfNo As Integer, ByVal startEndVisible As clsKerbCL)
        ' Same rule as addKerbcl: skipped for isC3d surfaces, otherwise forwarded to the surface.
        If SurfaceList(surfNo).isC3d = True Then
        Else
            Call SurfaceList(surfNo).surface.addStartEndVisible(startEndVisible)
        End If

    End Sub
    Public Sub setStringer(ByVal surfaceno As Integer)
        ' Only sets the useStringer flag on the surface's labelling settings.
        SurfaceList(surfaceno).dtmLabels.useStringer = True
    End Sub

End Class

' Manages the stored definition of each surface and builds surfaces from it. Definitions are saved
' as indented UTF-8 XML ".SDF" files in a "dtm" folder under the data folder, one section per
' input list, each item written as a "Layer" or spec-item child. The loadContourSpec,
' loadContourLabelling and loadCOntents readers return those child texts or parse them back into
' objects. buildDTMmakeContours runs the whole build from a surface's dtmLabels: gather points,
' triangulate, trim, adjust, save, then draw contours, triangles and labels before raising
' surfaceBuilt. move shifts the geometry and stored edit lines and then rewrites the definition
' file.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Xml
Imports RoadsDrainsCommunicator

Partial Public Class clsMySurfaces


    ''' <summary>
    ''' Returns True only when both zdat and zdat.myDefaults exist; resetMaxVals reads
    ''' zdat.myDefaults without its own check, so this is the guard to call first.
    ''' </summary>
    Public Function zdatDefaultsOK() As Boolean
        If zdat Is Nothing Then
            zdatDefaultsOK = False
            Exit Function
        End If
        If zdat.myDefaults Is Nothing Then
            zdatDefaultsOK = False
            Exit Function
        End If
        zdatDefaultsOK = True
    End Function
    ''' <summary>
    ''' Copies the default txtmaxCuts and txtmaxHeightDiff into every surface that is not isC3d and
    ''' has dtmLabels, and rewrites that surface's definition file so the new values persist.
    ''' </summary>
    Public Sub resetMaxVals()
        Dim i As Integer
        ' Starts at 1 because slot 0 of SurfaceList is not used; findSurface returns 0 for "not
        ' found".
        For i = 1 To UBound(SurfaceList)
            If Not SurfaceList(i).isC3d Then
                If SurfaceList(i).dtmLabels IsNot Nothing Then
                    SurfaceList(i).dtmLabels.txtmaxCuts = zdat.myDefaults.txtmaxCuts
                    SurfaceList(i).dtmLabels.txtmaxHeightDiff = zdat.myDefaults.txtmaxHeightDiff
                    ' Uses the one-argument overload, so the file is named from the surface name
                    ' rather than the GUID used by the two-argument overload.
                    writeDTMDefinition(SurfaceList(i).name)
                End If
            End If
        Next i
    End Sub


    ''' <summary>
    ''' ByRef because contours is replaced with a new list, so the caller's variable ends up
    ''' pointing at it.
    ''' </summary>
    Public Sub loadContourSpec(doc As XmlDocument, ByRef contours As List(Of clsContourSpecification))
        contours = New List(Of clsContourSpecification)
        ' GetElementsByTagName searches the whole document, so the children of every ContourSpec
        ' element are added in document order, each parsed by breakString from its InnerText.
        Dim nodes As XmlNodeList = doc.GetElementsByTagName("ContourSpec")
        For Each node As XmlNode In nodes
            For Each childNode As XmlNode In node.ChildNodes()
                Dim aContour As New clsContourSpecification
                aContour.breakString(childNode.InnerText)
                contours.Add(aContour)
            Next

        Next
        ' When the file has no contour items, two defaults are supplied: value 5 in yellow on the
        ' "ARD-Major-" prefix and value 1 in cyan on "ARD-Minor-".
        If contours.Count = 0 Then
            Dim newContour As New clsContourSpecification
            newContour.value = 5
            makeYellow(newContour.colour)
            newContour.layerPrefix = "ARD-Major-"
            contours.Add(newContour)

            newContour = New clsContourSpecification
            newContour.value = 1
            makecyan(newContour.colour)
            newContour.layerPrefix = "ARD-Minor-"
            contours.Add(newContour)

        End If

    End Sub


    ''' <summary>
    ''' Same pattern as loadContourSpec, for the ContourLabelling section written by
    ''' writeDTMDefinition.
    ''' </summary>
    Public Sub loadContourLabelling(doc As XmlDocument, ByRef labels As List(Of clsContourLabellingSpecification))
        labels = New List(Of clsContourLabellingSpecification)
        Dim nodes As XmlNodeList = doc.GetElementsByTagName("ContourLabelling")
        For Each node As XmlNode In nodes
            For Each childNode As XmlNode In node.ChildNodes()
                Dim aNewLabelling As New clsContourLabellingSpecification
                aNewLabelling.breakString(childNode.InnerText)
                labels.Add(aNewLabelling)
            Next

        Next
        ' Three default labellings are supplied when none are stored: major in yellow, then minor
        ' in cyan and user in green, the last two with chkDraw set to "0".
        If labels.Count = 0 Then
            Dim newLabelling As New clsContourLabellingSpecification
            newLabelling.layerPrefix = "ARD-Major-Label-"
            makeYellow(newLabelling.colour)
            labels.Add(newLabelling)
            newLabelling = New clsContourLabellingSpecification
            newLabelling.layerPrefix = "ARD-Minor-Label-"
            newLabelling.chkDraw = "0"
            makecyan(newLabelling.colour)
            labels.Add(newLabelling)
            newLabelling = New clsContourLabellingSpecification
            newLabelling.layerPrefix = "ARD-User-Label-"
            newLabelling.chkDraw = "0"
            makeGreen(newLabelling.colour)
            labels.Add(newLabelling)


        End If

    End Sub


    ''' <summary>
    ''' Appends the InnerText of every child of every element named tagName; the list is neither
    ''' created nor cleared here, so the caller must pass an existing list, and calling twice
    ''' duplicates the items.
    ''' </summary>
    Public Sub loadCOntents(doc As XmlDocument, tagName As String, itemName As List(Of String))
        Dim nodes As XmlNodeList = doc.GetElementsByTagName(tagName)
        For Each node As XmlNode In nodes
            For Each childNode As XmlNode In node.ChildNodes()
                itemName.Add(childNode.InnerText)
            Next

        Next


    End Sub
    ''' <summary>
    ''' The factory turns each child text into an ITrimming object; when it leaves the item as
    ''' Nothing, that text is skipped without an error.
    ''' </summary>
    Public Sub loadCOntents(doc As XmlDocument, tagName As String, itemName As List(Of ITrimming))
        Dim nodes As XmlNodeList = doc.GetElementsByTagName(tagName)
        For Each node As XmlNode In nodes
            For Each childNode As XmlNode In node.ChildNodes()
                Dim mmItem As ITrimming = Nothing
                modMMClassFactory.modelManClassFactory(childNode.InnerText, mmItem)
                If mmItem IsNot Nothing Then itemName.Add(mmItem)
            Next

        Next


    End Sub


    ''' <summary>
    ''' Writes the definition of a surface found by name to "dtm\mod-&lt;name&gt;.SDF"; an unknown
    ''' name (findSurface returns 0) writes nothing.
    ''' </summary>
    Public Sub writeDTMDefinition(surfaceName As String)

        Dim surfVarNo1 As Integer
        surfVarNo1 = findSurface(surfaceName)
        If surfVarNo1 = 0 Then Exit Sub
        Dim destFolder As String
        destFolder = pbFixed(zdat.filePaths.datafolder) & "dtm"

        ' MkDir raises an error when the folder already exists, so errors are ignored only around
        ' this call and error handling is restored straight after.
        On Error Resume Next
        MkDir(destFolder)
        On Error GoTo 0
        Dim fileName As String
        fileName = destFolder & "\mod-" & Trim(surfaceName) & ".SDF"
        writeDTMDefinition(fileName, SurfaceList(surfVarNo1).dtmLabels, 0)
    End Sub
    ''' <summary>
    ''' Saves dtmDefinition, which need not be the object held in SurfaceList, for the named
    ''' surface; nothing is written when the base data folder does not exist.
    ''' </summary>
    Public Sub writeDTMDefinition(surfaceName As String, dtmDefinition As clsDTMLabelling)

        Dim fileName As String
        Dim baseFolder As String
        Dim destFolder As String
        baseFolder = zdat.filePaths.datafolder1(True)
        If Not My.Computer.FileSystem.DirectoryExists(baseFolder) Then Exit Sub

        destFolder = pbFixed(zdat.filePaths.datafolder) & "dtm"

        On Error Resume Next
        MkDir(destFolder)
        On Error GoTo 0
        Dim surfVarNo As Integer
        surfVarNo = findSurface(surfaceName)
        Dim GUID As String

        ' Normal surfaces are stored under their GUID from roadBridge, so a renamed surface keeps
        ' the same file.
        GUID = roadBridge.GUIDForGradingName(surfaceName)
        fileName = destFolder & "\mod-" & Trim(GUID) & ".SDF"

        Dim importedD As Boolean = False
        If surfVarNo > 0 Then
            If SurfaceList(surfVarNo).isImported Then importedD = True
        End If
        ' Imported surfaces go to the imported-surface-data folder under their plain name, e.g.
        ' "Existing" becomes importedSurfaceData() & "Existing.SDF"; an unknown name (surfVarNo 0)
        ' counts as not imported and takes the GUID path.
        If importedD Then
            Dim fileName1 As String
            fileName1 = importedSurfaceData()
            fileName1 = fileName1 & surfaceName & ".SDF"
            writeDTMDefinition(fileName1, dtmDefinition, 0)
        Else
            writeDTMDefinition(fileName, dtmDefinition, 0)
        End If
    End Sub
    ''' <summary>
    ''' The third parameter is not read; it only selects this overload, which writes to an exact
    ''' file path.
    ''' </summary>
    Public Sub writeDTMDefinition(_fileName As String, dtmDefinition As clsDTMLabelling, a As Integer)
        'Writes contents of dtmDefinition labelling into the definition file _fileName
        Do
            ' A new lock helper is created on each pass and disposed by Using, so a failed attempt
            ' releases its resources before the loop tries again.
            Using lockFile As New clsLockFileHelper(lookupLockFile(_fileName, ""))
                ' When the lock is not acquired, Continue Do starts another attempt, so the loop
                ' only ends once a write has been done.
                If lockFile.LockAcquire(16) Then
                    Dim writer As XmlTextWriter

                    ' XmlTextWriter creates or overwrites the file; nothing is written until the
                    ' lock is held.
                    writer = New XmlTextWriter(_fileName, System.Text.Encoding.UTF8) With {
                        .Formatting = Formatting.Indented,
                        .Indentation = 4
                        }
                    ' Writes the XML declaration with standalone set to yes.
                    writer.WriteStartDocument(True)

                    ' The root element is closed by WriteEndDocument, which closes any elements
                    ' still open; Headers is closed by the explicit call after the last header
                    ' tag.
                    writer.WriteStartElement("DTMDefinition")
                    writer.WriteStartElement("Headers")
                    With dtmDefinition
                        ' The Stringer tag is written only when useStringer is True, so readers
                        ' must treat a missing tag as off.
                        If .useStringer Then addTag(writer, "Stringer", "ON")
                        addTag(writer, "txtMinX", .txtMinX)
                        addTag(writer, "txtMaxX", .txtMaxX)
                        addTag(writer, "txtMinY", .txtMinY)
                        addTag(writer, "txtMaxY", .txtMaxY)
                        addTag(writer, "txtMinZ", .txtMinZ)
                        addTag(writer, "txtMaxZ", .txtMaxZ)
                        addTag(writer, "cboInitialSUrface", .INPUTcboInitialSUrface)
                        addTag(writer, "cboSurfaceToAdd", .INPUTcboSurfaceToAdd)
                        addTag(writer, "txtDHeightAdjustment", .txtDHeightAdjustment)
                        addTag(writer, "txtmaxCuts", .txtmaxCuts)
                        addTag(writer, "txtmaxHeightDiff", .txtmaxHeightDiff)
                        addTag(writer, "txtMinorContourLabelPrefix", .txtMinorContourLabelPrefix1)
                        addTag(writer, "txtMinorContourLabelSuffix", .txtMinorContourLabelSuffix)
                        addTag(writer, "minorContourLabelColour", .minorContourLabelColour)

                        addTag(writer, "txtMinor", .txtMinorLayerSuffix)
                        addTag(writer, "txtMajor", .txtMajorLayerSuffix)
                        addTag(writer, "txtTextlayername", .txtTextLayerNameSuffix5)

                        addTag(writer, "cboLabelFont", .cboLabelFont)
                        addTag(writer, "txtMajorLayerPrefix", .txtMajorLayerPrefix2)
                        addTag(writer, "txtTextLayerNamePrefix", .txtTextLayerNamePrefix4)

                        addTag(writer, "txtMinorLayerPrefix", .txtMinorLayerPrefix3)

                        addTag(writer, "chkAddSurfaceNameCont", .chkAddSurfaceNameCont)
                        addTag(writer, "chkDeleteLayerContents", .chkDeleteLayerContentsContours)

                        addTag(writer, "txtMinorInt", .txtMinorInt)
                        addTag(writer, "txtMajorInt", .txtMajorInt)
                        addTag(writer, "txtLabelHeight", .txtLabelHeight)
                        addTag(writer, "txtLabelSpacing", .txtLabelSpacing)
                        addTag(writer, "txtLabelScale", .txtLabelScale)

                        addTag(writer, "minorColour", .minorColour)
                        addTag(writer, "majorColour", .majorColour)
                        addTag(writer, "textColour", .textColour)

                        addTag(writer, "chkbdy", .chkApplybdy)
                        addTag(writer, "chkContours", .chkDrawContoursOLD)

                        addTag(writer, "chkImport", .chkImportTriangles)
                        addTag(writer, "txtName", .txtMeshLayerPrefix6)
                        addTag(writer, "txtNameSuffix", .txtMeshLayerSuffix)
                        addTag(writer, "chkAddName", .chkAddNameMesh)
                        addTag(writer, "chkDelete", .chkDeleteMeshLayer)
                        addTag(writer, "importCOlour", .importCOlour)


                        addTag(writer, "txtMaxSideLength", .txtMaxSideLength)
                        addTag(writer, "baseStyle", .BaseStyle)
                        addTag(writer, "copiedFromSurface", .copiedFromSurface)
                        ' The tag names here and in the sections below are the file format: the
                        ' readers look them up by these exact strings, so renaming one stops
                        ' existing files from loading that value.
                        addTag(writer, "copyHeightAdjustment", .copyHeightAdjustment.ToString())

                        addTag(writer, "startVisible", .startVisible)
                        addTag(writer, "txtLowContLevel", .txtLowContLevel)
                        addTag(writer, "txtHighContLevel", .txtHighContLevel)

                        addTag(writer, "txtDMaximumArrowLength", .txtDMaximumArrowLength)
                        addTag(writer, "txtDMinimumArrowLength", .txtDMinimumArrowLength)
                        addTag(writer, "txtDArrowPercentage", .txtDArrowPercentage)
                        addTag(writer, "txtDTipAngle", .txtDTipAngle)
                        addTag(writer, "txtDTipAsPercentOfLength", .txtDTipAsPercentOfLength)


                        addTag(writer, "extent2dPrefix", .extent2dPrefix)
                        addTag(writer, "extent2dSuffix", .extent2dSuffix)
                        addTag(writer, "extent3DPrefix", .extent3DPrefix)
                        addTag(writer, "extent3dSuffix", .extent3dSuffix)
                        addTag(writer, "extents2dColour", .extents2dColour)
                        addTag(writer, "extents3dColour", .extents3dColour)
                        addTag(writer, "chkShowExtents", .chkShowExtents)
                        addTag(writer, "chkShowSpecifiedContours", .chkShowSpecifiedContours)
                        addTag(writer, "chkLinesForContours", .chkLinesForContours)
                        addTag(writer, "chkSlopeShading", .chkSlopeShading)
                        addTag(writer, "chkHeightShading", .chkHeightShading)
                        addTag(writer, "chkDirectionShading", .chkDirectionShading)
                        addTag(writer, "chkSlopeArrows", .chkSlopeArrows)
                        addTag(writer, "builtFrom", .builtFrom)

                        ' Ends Headers; each following section is a separate element directly
                        ' under the root holding repeated "Layer" children.
                        writer.WriteEndElement()

                        writer.WriteStartElement("BreakLineLayers")
                        For Each lName As String In .INPUTbreakLayer
                            addTag(writer, "Layer", lName)
                        Next
                        writer.WriteEndElement()

                        writer.WriteStartElement("PointLayers")
                        For Each lName As String In .INPUTpointLayer
                            addTag(writer, "Layer", lName)
                        Next
                        writer.WriteEndElement()

                        writer.WriteStartElement("BoundaryLayers")
                        ' Boundary and contour-line entries are serialised with their own
                        ' makeString, unlike the plain string lists.
                        For Each lName As clsDTMBDYPoly0 In .INPUTbdyPoly.bdyList
                            addTag(writer, "Layer", lName.makeString())
                        Next
                        writer.WriteEndElement()

                        writer.WriteStartElement("Face3DLayers")
                        For Each lName As String In .INPUTfacesLayer
                            addTag(writer, "Layer", lName)
                        Next
                        writer.WriteEndElement()


                        writer.WriteStartElement("ModelManager")
                        ' Model manager items are written with makeStr1, and the ITrimming
                        ' overload of loadCOntents rebuilds them from that text through the class
                        ' factory.
                        For Each lName As ITrimming In .INPUTacFlexModelManager1
                            addTag(writer, "Layer", lName.makeStr1())
                        Next

                        writer.WriteEndElement()


                        writer.WriteStartElement("PointFiles")
                        For Each lName As String In .INPUTPointFileList

                            addTag(writer, "Layer", lName)
                        Next
                        writer.WriteEndElement()
                        writer.WriteStartElement("specifiedContours")
                        For Each lName As String In .INPUTspecifiedContours
                            addTag(writer, "Layer", lName)
                        Next
                        writer.WriteEndElement()

                        writer.WriteStartElement("ContourLinesX")
                        For Each lName As clsDTMContLines0 In .INPUTcontLines.contByLine
                            addTag(writer, "Layer", lName.makeString())

                        Next
                        writer.WriteEndElement()


                        writer.WriteStartElement("slopeShading")
                        For Each lName As String In .slopeShading
                            addTag(writer, "Layer", lName)
                        Next
                        writer.WriteEndElement()

                        writer.WriteStartElement("heightShading")
                        For Each lName As String In .INPUTheightShading
                            addTag(writer, "Layer", lName)
                        Next
                        writer.WriteEndElement()
                        writer.WriteStartElement("diectionShading")
                        For Each lName As String In .directionShading
                            addTag(writer, "Layer", lName)
                        Next
                        writer.WriteEndElement()

                        writer.WriteStartElement("slopeArrow")
                        For Each lName As String In .slopeArrow
                            addTag(writer, "Layer", lName)
                        Next
                        writer.WriteEndElement()

                        writer.WriteStartElement("editing")
                        For Each lName As String In .INPUTacFlexEditLines1

                            addTag(writer, "Layer", lName)
                        Next
                        writer.WriteEndElement()
                        writer.WriteStartElement("linedeletetriangles")
                        For Each lName As String In .INPUTlineTriangleDeletes

                            addTag(writer, "Layer", lName)
                        Next
                        writer.WriteEndElement()


                        ' Items here use the tags ContourSpecItem and ContourLabellingItem, but
                        ' the loaders read all children of these sections whatever their names.
                        writer.WriteStartElement("ContourSpec")
                        For Each cInterval As clsContourSpecification In .contourSpecification

                            addTag(writer, "ContourSpecItem", cInterval.makeSTring())
                        Next
                        writer.WriteEndElement()

                        writer.WriteStartElement("ContourLabelling")
                        For Each cInterval As clsContourLabellingSpecification In .contourLabelling

                            addTag(writer, "ContourLabellingItem", cInterval.makeString())
                        Next
                        writer.WriteEndElement()


                        writer.WriteStartElement("TableStyles")
                        For Each aTab As clsDTMTablesSettings In .analTables
                            Dim str1 As String = aTab.makeSTring

                            addTag(writer, "AnalTable", str1)
                        Next
                        writer.WriteEndElement()

                    End With

                    ' Closes the root, then flushes and closes the file while the lock is still
                    ' held.
                    writer.WriteEndDocument()
                    writer.Flush()
                    writer.Close()
                Else
                    Continue Do
                End If
            End Using
            ' Reached only after a successful write, since a failed lock attempt jumps back to Do
            ' before this line.
            Exit Do
        Loop
    End Sub
    ''' <summary>
    ''' Creates the mesh layer for a surface and then draws its triangles through
    ''' displayTrianglesInDrawing; whether triangles are actually drawn depends on the surface's
    ''' overRuleDrawTriangles flag, which callers set first.
    ''' </summary>
    Public Sub importFastTriangles(surfaceName As String)
        'Creates a layer based on the surface name
        'draws each triangle as a face3d object
        Dim layerName As String
        Dim layerToSelect As BricscadDb.AcadLayer
        Dim surf As Integer
        Dim cols As myColourRec
        With clsACW.acadDWG

            ' With Option Compare Text a blank or space-only name returns here before any lookup.
            If Trim(surfaceName) = "" Then Exit Sub

            surf = findSurface(surfaceName)

            If invalidSurfaceNo(surf) Then
                MsgBox("Unable to find surface  " & surfaceName)
                Exit Sub
            End If
            With SurfaceList(surf).dtmLabels
                ' The layer name is built from the stored mesh prefix and suffix, with the surface
                ' name added according to chkAddNameMesh.
                layerName = DTMLayerNameMaker(surfaceName, .txtMeshLayerPrefix6, _
                              .txtMeshLayerSuffix, .chkAddNameMesh)
                ' store and restore bracket the layer creation and drawing, returning the drawing
                ' state saved in zdat.acadState once the triangles are done.
                zdat.acadState.store()
                cols = .importCOlour
                zdat.myLayers.createLayer(layerName, cols, "Continuous", 0, Nothing, False)

                displayTrianglesInDrawing(surf)
                'end of facility to draw all the triangles in a drawing
                zdat.acadState.restore(True)
            End With
        End With
    End Sub

    ''' <summary>
    ''' Returns True only when the surface's builtFrom is "DTMXML", in which case source is set to
    ''' "XML file"; any other value, or an unknown surface, gives False and leaves source unchanged.
    ''' </summary>
    Public Function cannotBuildFromForm(surfaceName As String, ByRef source As String) As Boolean
        Dim surf As Integer
        surf = findSurface(surfaceName)
        If surf = 0 Then
            Exit Function
        End If
        Dim txt As String

        ' A missing dtmLabels is created here, so this check has the side effect of giving the
        ' surface an empty labelling object.
        If SurfaceList(surf).dtmLabels Is Nothing Then SurfaceList(surf).dtmLabels = New clsDTMLabelling
        txt = SurfaceList(surf).dtmLabels.builtFrom
        ' Option Compare Text makes these comparisons case-insensitive, so "dtmxml" also matches.
        If txt = "DTMFORM" Then
            cannotBuildFromForm = False
        ElseIf txt = "DTMXML" Then
            source = "XML file"
            cannotBuildFromForm = True
        Else
            cannotBuildFromForm = False
        End If
    End Function
    Public Function mergeProperlySpecified(dtmlab As clsDTMLabelling, ByRef errormessage As String) As Boolean
        Dim surf As String
        Dim surfaces As Integer
        Dim answer As Boolean = False
        errormessage = ""
        Return False
    End Function

    ''' <summary>
    ''' surfNo must be a valid SurfaceList index whose dtmLabels is set; it is not checked here.
    ''' </summary>
    Public Sub move(surfNo As Integer, delx As Double, dely As Double)
        Dim surfVarNo As Integer
        surfVarNo = surfNo
        Dim surfaceName As String
        surfaceName = SurfaceList(surfVarNo).name
        Dim sfsFile As String
        ' builtFrom is passed to the surface's own move along with the offsets.
        sfsFile = SurfaceList(surfVarNo).dtmLabels.builtFrom
        SurfaceList(surfVarNo).surface.move(delx, dely, sfsFile)
        With SurfaceList(surfNo).dtmLabels
            .INPUTbdyPoly.move(delx, dely)

            .INPUTcontLines.move(delx, dely)

            Dim iEdit As Integer
            Dim edit1 As clsAutocadLine
            ' The first pass shifts ordinary edit lines, and the second pass shifts only lines
            ' containing MMEDITFLIP; the two conditions are opposites, so each line is shifted
            ' once.
            For iEdit = 0 To .INPUTacFlexEditLines1.Count - 1
                ' Lines are upper-cased before parsing, and the rewritten entry is rebuilt from
                ' makeString, e.g. with delx 10 and dely -5 a line from (100,50) to (200,60) is
                ' stored as (110,45) to (210,55).
                Dim line1 As String = .INPUTacFlexEditLines1(iEdit).ToUpper()
                If InStr(line1, "MMEDITFLIP", CompareMethod.Text) = 0 Then
                    edit1 = New clsAutocadLine
                    edit1.breakString(line1)
                    edit1.x1 += delx
                    edit1.x2 += delx
                    edit1.y1 += dely
                    edit1.y2 += dely
                    .INPUTacFlexEditLines1(iEdit) = edit1.makeString()
                End If
            Next
            Dim flipEdit As clsMMFlipSide
            Dim iEdit1 As Integer
            For iEdit1 = 0 To .INPUTacFlexEditLines1.Count - 1
                Dim line1 As String = .INPUTacFlexEditLines1(iEdit1).ToUpper()
                If InStr(line1, "MMEDITFLIP", CompareMethod.Text) > 0 Then
                    flipEdit = New clsMMFlipSide
                    flipEdit.breakString(line1)
                    flipEdit.x1 += delx
                    flipEdit.x2 += delx
                    flipEdit.y1 += dely
                    flipEdit.y2 += dely
                    .INPUTacFlexEditLines1(iEdit1) = flipEdit.makeString
                End If
            Next
        End With
        ' Saves the moved inputs through the two-argument overload, so the file path follows the
        ' GUID or imported-surface rule.
        writeDTMDefinition(surfaceName, SurfaceList(surfVarNo).dtmLabels)

    End Sub
    ''' <summary>
    ''' Rebuilds a surface from its dtmLabels inputs and redraws everything derived from it; the
    ''' order of the steps below matters because each one works on the triangulation the previous
    ''' step left.
    ''' </summary>
    Public Sub buildDTMmakeContours(surfaceName As String)

        Dim ss3 As Object
        Dim pline As BricscadDb.Acad3DPolyline
        Dim ptArray() As Double
        Dim ip, newS1 As Integer
        Dim ds1, ds2, ds3, ds4, ds5 As Double
        Dim bbool As Boolean
        Dim news() As Double
        Dim boundaryPline As BricscadDb.AcadLWPolyline
        Dim surf As Integer
        Dim delaunayBoundary As New clsDTMBOundary1
        Dim ourLabelling As clsDTMLabelling
        surf = findSurface(surfaceName)
        If invalidSurfaceNo(surf) Then Exit Sub
        ourLabelling = SurfaceList(surf).dtmLabels

        ' The surface's chainage section and profile data are dropped first, so they are not kept
        ' for a surface that is about to change.
        zdat.chainageData_Sections.removeSurface(surfaceName)
        zdat.chainageData_Profiles.removeSurface(surfaceName)

        Dim startT As Integer = GetTickCount()

        Dim startInner As Integer = GetTickCount()

        Dim errorMessage As String

        If Not mergeProperlySpecified(ourLabelling, errorMessage) Then
            If Trim(errorMessage) <> "" Then MsgBox(errorMessage, , "Civil Site Design")
        End If
        If ourLabelling.INPUTPointFileList.Count > 0 Then
            If Not checkPointFiles(ourLabelling) Then Exit Sub
        End If

        ' A fresh triangulation object replaces the old one before points are gathered; if
        ' buildSurface then fails, the method returns with this new object in place and the old
        ' surface gone.
        SurfaceList(surf).surface = New clsDelaunay
        Dim blnOK As Boolean
        Dim tri As List(Of Integer)
        SurfaceList(surf).surface.initialise(3278103, 7843023, 3628905)
        ' gatherPoints fills the new surface from the input layers, point files and other lists in
        ' ourLabelling before triangulation.
        gatherPoints(ourLabelling, surf)
        ' The tree is built only when setBELVETECSurface returns True.
        If SurfaceList(surf).surface.setBELVETECSurface(surfaceName) Then
            SurfaceList(surf).surface.BELVETECBuildStrTree()
        End If
        startInner = GetTickCount() - startInner

        delaunayBoundary = New clsDTMBOundary1
        If ourLabelling.chkApplybdy Then
        End If
        startInner = GetTickCount()
        ' buildSurface does the triangulation; nothing is saved or drawn when it reports failure.
        blnOK = buildSurface(surf, ourLabelling)
        If Not blnOK Then
            Exit Sub
        End If
        startInner = GetTickCount() - startInner

        tri = New List(Of Integer)
        ' Applies the boundary trimming to the built surface, with tri as a scratch list of
        ' triangle numbers.
        testBoundary(SurfaceList(surf).surface, ourLabelling, False, False, tri, False, False)

        drawAndApplyExtraLines(surf, ourLabelling)

        startInner = GetTickCount() - startInner
        ' The height adjustment is applied after trimming and extra lines but before saving, so
        ' the saved surface includes it.
        adjustHeights(surf, ourLabelling.txtDHeightAdjustment)
        saveSUrface(surf)

        displayFastContours(surf)

        ' Both branches call importFastTriangles, so the mesh layer is always created; only
        ' overRuleDrawTriangles, taken from chkImportTriangles, differs.
        If ourLabelling.chkImportTriangles Then
            SurfaceList(surf).surface.overRuleDrawTriangles = True
            importFastTriangles(surfaceName)
        Else
            SurfaceList(surf).surface.overRuleDrawTriangles = False
            importFastTriangles(surfaceName)

        End If
        ' Errors from label drawing and from the drawing update are caught and ignored, so
        ' surfaceBuilt is still raised after a successful build.
        Try
            revisedContourLabelDrawing(surfaceName, False, False)
        Catch ex As Exception

        End Try
        Try
            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
        Catch ex As Exception
        End Try

        ' Listeners are told only after the surface was built, saved and drawn.
        RaiseEvent surfaceBuilt(surfaceName)
    End Sub
    ''' <summary>
    ''' Redraws the triangles of an existing surface without rebuilding it, using the same
    ''' chkImportTriangles rule as buildDTMmakeContours.
    ''' </summary>
    Public Sub justDrawFastTriangles(surfaceName As String)
        Dim surfVarNo As Integer
        surfVarNo = findSurface(surfaceName)
        If invalidSurfaceNo(surfVarNo) Then Exit Sub

        ' setupsurface prepares the stored surface before its triangles are counted; a count of 0
        ' means nothing is drawn and no layer is created.
        setupsurface(surfVarNo)
        Dim numtris As Integer
        numtris = SurfaceList(surfVarNo).surface.returnTriangleCount()
        If numtris = 0 Then Exit Sub

        With SurfaceList(surfVarNo).dtmLabels
            If .chkImportTriangles Then
                SurfaceList(surfVarNo).surface.overRuleDrawTriangles = True
                importFastTriangles(surfaceName)
            Else
                SurfaceList(surfVarNo).surface.overRuleDrawTriangles = False
                importFastTriangles(surfaceName)
            End If

        End With
    End Sub

End Class

' Loads a surface definition (.SDF) XML file into a clsDTMLabelling object. It first loads the
' file under a lock-file retry loop, then copies each child of the Headers elements into a
' matching field. Next it applies fallbacks for the cut and height-difference limits, and then
' reads the list sections, shading sections, contour settings and table styles. When skipInputs is
' True, the caller's object is updated in place, and the INPUT-prefixed data and the two surface
' choices are left untouched. Display settings are still overwritten. Option Compare Text makes
' the Select Case on element names below case-insensitive.
Option Compare Text

Imports System.Xml
Imports rendaRo
Imports GeoAPI.Geometries
Imports System.Math
Imports System.IO

Partial Public Class clsMySurfaces

    Public Sub readDTMXMLFile(_fileName As String, ByRef dtmLab As clsDTMLabelling, skipInputs As Boolean)

        Dim xdoc As XmlDocument = New XmlDocument
        ' Clearing the resolver stops Load from fetching any external DTD or entity that the file
        ' refers to.
        xdoc.XmlResolver = Nothing
        ' Because dtmLab is ByRef, the caller's variable receives this fresh object. With
        ' skipInputs set, the existing object is kept and only the fields read below change.
        If Not skipInputs Then
            dtmLab = New clsDTMLabelling
        End If
        ' The name is upper-cased before the search, so "site" becomes "site.SDF" while "site.sdf"
        ' stays as it is. A path with ".SDF" anywhere in it, even in a folder name, also gets no
        ' extension added.
        If InStr(UCase(_fileName), ".SDF") = 0 Then
            _fileName = _fileName & ".SDF"
        End If
        Try
            ' The loop has no retry limit and ends only after a successful load or an exception.
            ' Both Continue Do and Exit Do leave the Using block, so the lock helper is disposed
            ' before each retry and after the load.
            Do
                Using l As New clsLockFileHelper(lookupLockFile(_fileName, ""))
                    If l.LockAcquire(16) Then
                        xdoc.Load(_fileName)
                    Else
                        Continue Do
                    End If
                    Exit Do
                End Using
            Loop
        Catch ex As Exception
            ' Any failure here, such as a missing file or malformed XML, hands back an empty
            ' labelling object. When skipInputs is set, the caller's existing settings are left as
            ' they were.
            If Not skipInputs Then dtmLab = New clsDTMLabelling
            Exit Sub
        End Try


        ' GetElementsByTagName matches Headers at any depth and is case-sensitive. If several
        ' Headers elements exist, later values overwrite earlier ones.
        Dim hdrSpecs As XmlNodeList = xdoc.GetElementsByTagName("Headers")
        For Each i As XmlNode In hdrSpecs
            For Each ii As XmlNode In i.ChildNodes
                ' Under Option Compare Text these string cases ignore case, so "cboInitialSurface"
                ' would also match. Element names that are not listed are skipped silently.
                Select Case ii.Name
                    Case "cboInitialSUrface"
                        If Not skipInputs Then
                            dtmLab.INPUTcboInitialSUrface = ii.InnerText
                        End If
                    Case "cboSurfaceToAdd"
                        If Not skipInputs Then
                            dtmLab.INPUTcboSurfaceToAdd = ii.InnerText
                        End If
                    Case "txtDHeightAdjustment"
                        ' Val reads only the leading number and returns 0 for text that isn't
                        ' numeric. For example, "2.5m" gives 2.5 and "abc" gives 0.
                        dtmLab.txtDHeightAdjustment = Val(ii.InnerText)
                    Case "txtmaxCuts"
                        ' CInt rounds half to even after Val, so "7.5" becomes 8 and "6.5" becomes
                        ' 6.
                        dtmLab.txtmaxCuts = CInt(Val(ii.InnerText))
                    Case "txtmaxHeightDiff"
                        dtmLab.txtmaxHeightDiff = myUVal(ii.InnerText)
                    Case "Stringer"
                        ' Only the presence of the element matters here, and its text is ignored.
                        ' If the element is absent, the flag keeps its existing value.
                        dtmLab.useStringer = True
                    Case "txtMinX"
                        dtmLab.txtMinX = ii.InnerText
                    Case "txtMaxX"
                        dtmLab.txtMaxX = ii.InnerText
                    Case "txtMinY"
                        dtmLab.txtMinY = ii.InnerText
                    Case "txtMaxY"
                        dtmLab.txtMaxY = ii.InnerText
                    Case "txtMinZ"
                        dtmLab.txtMinZ = ii.InnerText
                    Case "txtMaxZ"
                        dtmLab.txtMaxZ = ii.InnerText
                    Case "txtMinorContourLabelPrefix"
                        dtmLab.txtMinorContourLabelPrefix1 = ii.InnerText
                    Case "txtMinorContourLabelSuffix"
                        dtmLab.txtMinorContourLabelSuffix = ii.InnerText
                    Case "minorContourLabelColour"
                        dtmLab.minorContourLabelColour = splitColour(ii.InnerText)
                    Case "txtMinor"
                        dtmLab.txtMinorLayerSuffix = ii.InnerText
                    Case "txtMajor"
                        dtmLab.txtMajorLayerSuffix = ii.InnerText
                    Case "txtTextlayername"
                        dtmLab.txtTextLayerNameSuffix5 = ii.InnerText
                    Case "cboLabelFont"
                        dtmLab.cboLabelFont = ii.InnerText
                    Case "txtMajorLayerPrefix"
                        dtmLab.txtMajorLayerPrefix2 = ii.InnerText
                    Case "txtTextLayerNamePrefix"
                        dtmLab.txtTextLayerNamePrefix4 = ii.InnerText
                    Case "txtMinorLayerPrefix"
                        dtmLab.txtMinorLayerPrefix3 = ii.InnerText
                    Case "chkAddSurfaceNameCont"
                        dtmLab.chkAddSurfaceNameCont = checkTrueFalse(ii.InnerText)
                    Case "chkDeleteLayerContents"
                        dtmLab.chkDeleteLayerContentsContours = checkTrueFalse(ii.InnerText)
                    Case "txtMinorInt"
                        dtmLab.txtMinorInt = Val(ii.InnerText)
                    Case "txtMajorInt"
                        dtmLab.txtMajorInt = Val(ii.InnerText)
                    Case "txtLabelHeight"
                        dtmLab.txtLabelHeight = Val(ii.InnerText)
                    Case "txtLabelSpacing"
                        dtmLab.txtLabelSpacing = Val(ii.InnerText)
                    Case "txtLabelScale"
                        dtmLab.txtLabelScale = Val(ii.InnerText)
                    Case "minorColour"
                        dtmLab.minorColour = splitColour(ii.InnerText)
                    Case "majorColour"
                        dtmLab.majorColour = splitColour(ii.InnerText)
                    Case "textColour"
                        dtmLab.textColour = splitColour(ii.InnerText)
                    Case "chkbdy"
                        dtmLab.chkApplybdy = checkTrueFalse(ii.InnerText)
                    Case "chkContours"
                        dtmLab.chkDrawContoursOLD = checkTrueFalse(ii.InnerText)
                    Case "chkImport"
                        dtmLab.chkImportTriangles = checkTrueFalse(ii.InnerText)
                    Case "txtName"
                        dtmLab.txtMeshLayerPrefix6 = ii.InnerText
                    Case "txtNameSuffix"
                        dtmLab.txtMeshLayerSuffix = ii.InnerText
                    Case "chkAddName"
                        dtmLab.chkAddNameMesh = checkTrueFalse(ii.InnerText)
                    Case "chkDelete"
                        dtmLab.chkDeleteMeshLayer = checkTrueFalse(ii.InnerText)
                    Case "importCOlour"
                        dtmLab.importCOlour = splitColour(ii.InnerText)
                    ' This element is matched and discarded, so its value is not stored.
                    Case "cboBoundary"
                    Case "startVisible"
                        dtmLab.startVisible = CInt(Val(ii.InnerText))
                    Case "txtMaxSideLength"
                        dtmLab.txtMaxSideLength = ii.InnerText
                    Case "baseStyle"
                        dtmLab.BaseStyle = ii.InnerText
                    Case "copiedFromSurface"
                        dtmLab.copiedFromSurface = ii.InnerText
                    Case "copyHeightAdjustment"
                        dtmLab.copyHeightAdjustment = Val(ii.InnerText)
                    Case "txtLowContLevel"
                        dtmLab.txtLowContLevel = ii.InnerText
                    Case "txtHighContLevel"
                        dtmLab.txtHighContLevel = ii.InnerText
                    ' The GUID element is matched and discarded like cboBoundary.
                    Case "GUID"
                    Case "txtDMaximumArrowLength"
                        dtmLab.txtDMaximumArrowLength = Val(ii.InnerText)
                    Case "txtDMinimumArrowLength"
                        dtmLab.txtDMinimumArrowLength = Val(ii.InnerText)
                    Case "txtDArrowPercentage"
                        dtmLab.txtDArrowPercentage = Val(ii.InnerText)
                    Case "txtDTipAngle"
                        dtmLab.txtDTipAngle = Val(ii.InnerText)
                    Case "txtDTipAsPercentOfLength"
                        dtmLab.txtDTipAsPercentOfLength = Val(ii.InnerText)
                    Case "extent2dPrefix"
                        dtmLab.extent2dPrefix = ii.InnerText
                    Case "extent2dSuffix"
                        dtmLab.extent2dSuffix = ii.InnerText
                    Case "extent3DPrefix"
                        dtmLab.extent3DPrefix = ii.InnerText
                    Case "extent3dSuffix"
                        dtmLab.extent3dSuffix = ii.InnerText
                    Case "chkShowExtents"
                        dtmLab.chkShowExtents = checkTrueFalse(ii.InnerText)
                    Case "extents2dColour"
                        dtmLab.extents2dColour = splitColour(ii.InnerText)
                    Case "extents3dColour"
                        dtmLab.extents3dColour = splitColour(ii.InnerText)
                    Case "chkShowSpecifiedContours"
                        dtmLab.chkShowSpecifiedContours = checkTrueFalse(ii.InnerText)
                    Case "chkLinesForContours"
                        dtmLab.chkLinesForContours = checkTrueFalse(ii.InnerText)
                    Case "chkSlopeShading"
                        dtmLab.chkSlopeShading = checkTrueFalse(ii.InnerText)
                    Case "chkHeightShading"
                        dtmLab.chkHeightShading = checkTrueFalse(ii.InnerText)
                    Case "chkDirectionShading"
                        dtmLab.chkDirectionShading = checkTrueFalse(ii.InnerText)
                    Case "chkSlopeArrows"
                        dtmLab.chkSlopeArrows = checkTrueFalse(ii.InnerText)
                    Case "builtFrom"
                        dtmLab.builtFrom = ii.InnerText
                End Select
            Next
        Next
        ' A missing or non-numeric value reaches here as 0 through Val. The stored default is used
        ' only if it is positive. For example, a default of 250 gives 250, while a default of -5
        ' gives 1000.
        If dtmLab.txtmaxCuts <= 0 Then
            dtmLab.txtmaxCuts = 1000
            If zdatDefaultsOK() Then
                dtmLab.txtmaxCuts = zdat.myDefaults.txtmaxCuts
                If dtmLab.txtmaxCuts <= 0 Then dtmLab.txtmaxCuts = 1000
            End If
        End If
        ' The test is <= 1, so a stored value of exactly 1 is also replaced. For example, 0.5
        ' becomes the default when that default is above 1, and 1000 otherwise.
        If dtmLab.txtmaxHeightDiff <= 1 Then
            dtmLab.txtmaxHeightDiff = 1000
            If zdatDefaultsOK() Then
                dtmLab.txtmaxHeightDiff = zdat.myDefaults.txtmaxHeightDiff
                If dtmLab.txtmaxHeightDiff <= 1 Then
                    dtmLab.txtmaxHeightDiff = 1000
                End If
            End If
        End If

        'write them back out to the file in case they produce differences
        Dim saveIt As Boolean = False


        ' Each child's text is appended in document order, and nothing is cleared first. The same
        ' pattern applies to the point, face and point-file lists below.
        Dim bdyLayers As XmlNodeList = xdoc.GetElementsByTagName("BreakLineLayers")
        If Not skipInputs Then
            For Each i As XmlNode In bdyLayers
                For Each ii As XmlNode In i.ChildNodes
                    dtmLab.INPUTbreakLayer.Add(ii.InnerText)
                Next
            Next
        End If

        Dim pointLayers As XmlNodeList = xdoc.GetElementsByTagName("PointLayers")
        If Not skipInputs Then
            For Each i As XmlNode In pointLayers
                For Each ii As XmlNode In i.ChildNodes
                    dtmLab.INPUTpointLayer.Add(ii.InnerText)
                Next
            Next
        End If

        ' Boundary polylines are rebuilt from each child's text through addLineFromXML rather than
        ' stored as raw strings. The contour-line section below works the same way.
        Dim bdyPolys As XmlNodeList = xdoc.GetElementsByTagName("BoundaryLayers")
        If Not skipInputs Then
            For Each i As XmlNode In bdyPolys
                For Each ii As XmlNode In i.ChildNodes
                    dtmLab.INPUTbdyPoly.addLineFromXML(ii.InnerText)
                Next
            Next
        End If

        Dim ctLines As XmlNodeList = xdoc.GetElementsByTagName("ContourLinesX")
        If Not skipInputs Then
            For Each i As XmlNode In ctLines
                For Each ii As XmlNode In i.ChildNodes
                    dtmLab.INPUTcontLines.addLineFromXML(ii.InnerText)
                Next
            Next
        End If

        Dim face3DLayers As XmlNodeList = xdoc.GetElementsByTagName("Face3DLayers")
        If Not skipInputs Then
            For Each i As XmlNode In face3DLayers
                For Each ii As XmlNode In i.ChildNodes
                    dtmLab.INPUTfacesLayer.Add(ii.InnerText)
                Next
            Next
        End If

        ' Each child's text is passed to the class factory, and only a result that is not Nothing
        ' is added to the model manager list.
        Dim modManagers As XmlNodeList = xdoc.GetElementsByTagName("ModelManager")
        If Not skipInputs Then
            For Each i As XmlNode In modManagers
                For Each ii As XmlNode In i.ChildNodes
                    Dim ctrlSpoil As RoadsDrainsCommunicator.ITrimming
                    modMMClassFactory.modelManClassFactory(ii.InnerText, ctrlSpoil)
                    If ctrlSpoil IsNot Nothing Then
                        dtmLab.INPUTacFlexModelManager1.Add(ctrlSpoil)
                    End If
                Next
            Next
        End If

        'point files
        Dim pointFiles As XmlNodeList = xdoc.GetElementsByTagName("PointFiles")
        If Not skipInputs Then
            For Each i As XmlNode In pointFiles
                For Each ii As XmlNode In i.ChildNodes
                    dtmLab.INPUTPointFileList.Add(ii.InnerText)
                Next
            Next
        End If

        If Not skipInputs Then
            loadCOntents(xdoc, "specifiedContours", dtmLab.INPUTspecifiedContours)
        End If

        ' Slope shading is reloaded whether or not skipInputs is set, so it always reflects the
        ' file. Direction shading and slope arrows behave the same way.
        loadCOntents(xdoc, "slopeShading", dtmLab.slopeShading)

        If Not skipInputs Then
            loadCOntents(xdoc, "heightShading", dtmLab.INPUTheightShading)
        End If

        ' The tag is looked up exactly as spelled here, and GetElementsByTagName is
        ' case-sensitive. The file must use this same spelling for the section to load.
        loadCOntents(xdoc, "diectionShading", dtmLab.directionShading)

        loadCOntents(xdoc, "slopeArrow", dtmLab.slopeArrow)


        If Not skipInputs Then
            loadCOntents(xdoc, "editing", dtmLab.INPUTacFlexEditLines1)
        End If

        If Not skipInputs Then
            loadCOntents(xdoc, "linedeletetriangles", dtmLab.INPUTlineTriangleDeletes)
        End If

        ' Contour specification and labelling are loaded regardless of skipInputs.
        loadContourSpec(xdoc, dtmLab.contourSpecification)

        loadContourLabelling(xdoc, dtmLab.contourLabelling)

        Dim tStyles As XmlNodeList = xdoc.GetElementsByTagName("TableStyles")
        ' The table list is always replaced, so any tables the caller's object held before are
        ' discarded, even when skipInputs is set.
        dtmLab.analTables = New List(Of clsDTMTablesSettings)
        For Each i As XmlNode In tStyles
            For Each ii As XmlNode In i.ChildNodes
                Dim newOne As New clsDTMTablesSettings
                ' Each TableStyles child carries one table's settings as a single string, which
                ' breakString unpacks.
                newOne.breakString(ii.InnerText)
                dtmLab.analTables.Add(newOne)
            Next
        Next
        ' This pads the list to at least four entries with default settings. For example, one
        ' stored table gets three defaults added. With five stored, noToAdd is -1, the loop does
        ' not run, and all five are kept.
        Dim noToAdd As Integer = 4 - dtmLab.analTables.Count
        For i = 1 To noToAdd
            Dim newOne As New clsDTMTablesSettings
            dtmLab.analTables.Add(newOne)

        Next

        If saveIt Then
            writeDTMDefinition(_fileName, dtmLab, 0)
        End If

    End Sub

End Class

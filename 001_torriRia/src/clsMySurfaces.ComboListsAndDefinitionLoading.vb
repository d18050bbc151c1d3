' Keeps surface names in sync with pickers and lists, hands out prepared surfaces, answers
' intercept queries, and loads contour-labelling definitions from .SDF files. Everything reads the
' shared 1-based SurfaceList, whose index 0 none of the loops visit. The combo fillers call
' makeSUrfaceList(True) before reading it; the array builders use it as it stands. Surfaces whose
' names are GUIDs are shown under the name roadBridge.nameForGradingGUID returns. Entries flagged
' deleted or carrying the reserved name "aza_qzazq" are skipped everywhere. When no definition
' file can be read, loadDtmDefinitionFile builds defaults and writes them back to disk.
Option Compare Text

Imports System.Windows.Forms
Imports BricscadApp
Imports BricscadDb
Imports Teigha.Geometry
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class clsMySurfaces

    ''' <summary>
    ''' Labels the segment (x1,y1)-(x2,y2): pos -1 labels at the start, 1 at the end and 0 at the
    ''' midpoint, and any other value draws nothing. Each case adds both an AcadText and an
    ''' AcadMText with the same label, rotated by pi/2 minus the value from calcbearing.
    ''' </summary>
    Private Sub labelContour(ByVal dtmLab As clsDTMLabelling, ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef pos As Integer, ByRef label As String)

        Dim AcadApp As AcadDocument = clsACW.acadDWG

        Dim angle As Double = myUtility.calcbearing(x1, y1, x2, y2)
        Dim Dist As Double = myUtility.distance(x1, y1, x2, y2)
        ' Text height in drawing units is height times scale over 1000, so height 1.0 at scale
        ' 1000 gives 1.0, and 2.5 at scale 500 gives 1.25.
        Dim HT As Double = dtmLab.txtLabelHeight * dtmLab.txtLabelScale / 1000.0#

        Dim pnt(2) As Double
        Dim lyrPnt As AcadText
        Dim lyrPnt1 As AcadMText

        Select Case pos
            Case -1
                ' The text point comes from sPBBandD applied to the start point, the bearing and a
                ' distance of -HT/2. The negative distance sets the text back from the start,
                ' opposite the segment direction.
                myUtility.sPBBandD(x1, y1, angle, -HT / 2.0#, pnt(0), pnt(1))
                lyrPnt = AcadApp.ModelSpace.AddText(label, pnt, HT)
                With lyrPnt
                    .StyleName = dtmLab.cboLabelFont
                    .Alignment = AcAlignment.acAlignmentMiddleRight
                    .Rotation = 1.570796326794895 - angle
                    ' A middle-right alignment places the text by TextAlignmentPoint, so it must
                    ' be set. CopyArray hands over a copy because pnt is overwritten just below.
                    .TextAlignmentPoint = VB6.CopyArray(pnt)
                End With

                ' The MText anchors on the raw start point with a middle-right attachment, so its
                ' right edge sits on the contour end.
                pnt(0) = x1 : pnt(1) = y1
                lyrPnt1 = AcadApp.ModelSpace.AddMText(pnt, 0.0#, label)
                With lyrPnt1
                    .StyleName = dtmLab.cboLabelFont
                    .Height = HT
                    .AttachmentPoint = AcAttachmentPoint.acAttachmentPointMiddleRight
                    .Rotation = 1.570796326794895 - angle
                End With

            Case 1
                ' At the end the offset is +HT/4 along the bearing, moving the text past the end
                ' point before it is left-aligned there.
                myUtility.sPBBandD(x2, y2, angle, HT / 4.0#, pnt(0), pnt(1))
                lyrPnt = AcadApp.ModelSpace.AddText(label, pnt, HT)
                With lyrPnt
                    .StyleName = dtmLab.cboLabelFont
                    .Alignment = AcAlignment.acAlignmentMiddleLeft
                    .Rotation = 1.570796326794895 - angle
                    .TextAlignmentPoint = VB6.CopyArray(pnt)
                End With

                pnt(0) = x2 : pnt(1) = y2
                lyrPnt1 = AcadApp.ModelSpace.AddMText(pnt, 0.0#, label)
                With lyrPnt1
                    .StyleName = dtmLab.cboLabelFont
                    .Height = HT
                    .AttachmentPoint = AcAttachmentPoint.acAttachmentPointMiddleLeft
                    .Rotation = 1.570796326794895 - angle
                End With

            Case 0
                Dim X As Double = (x1 + x2) / 2.0#
                Dim Y As Double = (y1 + y2) / 2.0#
                ' The label point is the midpoint moved HT/2 along the bearing minus pi/2. For
                ' (0,0)-(10,0) the midpoint is (5,0) before that offset.
                myUtility.sPBBandD(X, Y, angle - 1.570796326794895, HT / 2.0#, pnt(0), pnt(1))
                lyrPnt = AcadApp.ModelSpace.AddText(label, pnt, HT)
                With lyrPnt
                    .StyleName = dtmLab.cboLabelFont
                    .Rotation = 1.570796326794895 - angle
                End With

                ' The MText shares the offset midpoint pnt and attaches at its middle centre. The
                ' AcadText above sets no alignment, so it uses its default alignment at the same
                ' point.
                lyrPnt1 = AcadApp.ModelSpace.AddMText(pnt, 0.0#, label)
                With lyrPnt1
                    .StyleName = dtmLab.cboLabelFont
                    .Height = HT
                    .AttachmentPoint = AcAttachmentPoint.acAttachmentPointMiddleCenter
                    .Rotation = 1.570796326794895 - angle
                End With
        End Select

    End Sub

    Public Sub setFileNumber(ByRef newNum As Integer)
    End Sub

    Public Sub closeFile()
    End Sub

    Public Sub xsect(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double)
    End Sub


    ''' <summary>
    ''' Builds a compacted name list: kept names go to indices 1..j with no gaps, and index 0 stays
    ''' empty. GUID names are mapped even when isC3d is set, while plain names are kept only when
    ''' isC3d is False.
    ''' </summary>
    Public Sub returnSurfaceListForXML(ByRef surfacenames() As String)


        ' The array starts as large as SurfaceList, which bounds j, and is trimmed after the loop.
        ReDim surfacenames(UBound(SurfaceList))

        Dim j As Integer = 0

        For i As Integer = 1 To UBound(SurfaceList)

            If Not SurfaceList(i).deleted Then
                If Not SurfaceList(i).name = "aza_qzazq" Then
                    If (isGUID(SurfaceList(i).name)) Then
                        Dim newName As String = roadBridge.nameForGradingGUID(SurfaceList(i).name)
                        j = j + 1
                        surfacenames(j) = newName
                    Else
                        If Not SurfaceList(i).isC3d Then
                            j = j + 1
                            surfacenames(j) = SurfaceList(i).name
                        End If
                    End If

                End If

            End If
        Next i

        ' ReDim Preserve keeps indices 0..j. With SurfaceList bounded at 3 and one entry deleted,
        ' j is 2 and the result has three slots. If nothing qualifies, only the empty slot 0
        ' remains.
        ReDim Preserve surfacenames(j)

    End Sub

    ''' <summary>
    ''' Unlike returnSurfaceListForXML, positions match SurfaceList indices, so index i names
    ''' surface i. Skipped entries stay Nothing, which lets callers use a position as a surface
    ''' number.
    ''' </summary>
    Public Sub returnSurfaceListArray(ByRef surfacenames() As String)
        ReDim surfacenames(UBound(SurfaceList))
        For i As Integer = 1 To UBound(SurfaceList)
            If Not SurfaceList(i).deleted Then
                If Not SurfaceList(i).name = "aza_qzazq" Then
                    If (isGUID(SurfaceList(i).name)) Then
                        Dim newName As String = roadBridge.nameForGradingGUID(SurfaceList(i).name)
                        surfacenames(i) = newName
                    Else
                        surfacenames(i) = SurfaceList(i).name
                    End If
                End If
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Looks the name up with findSurface, then goes through setupsurface before returning the
    ''' entry's clsDelaunay.
    ''' </summary>
    Public Function getSurfaceByNo(surfaceName As String) As clsDelaunay
        Dim surfaceNumber As Integer = findSurface(surfaceName)
        setupsurface(surfaceNumber)
        Return SurfaceList(surfaceNumber).surface
    End Function

    Public Function getSurfaceByNo(surfaceNumber As Integer) As clsDelaunay
        ' Surface number 0 is treated as no surface and returns Nothing without calling
        ' setupsurface.
        If surfaceNumber = 0 Then
            Return Nothing
        Else
            setupsurface(surfaceNumber)
            Return SurfaceList(surfaceNumber).surface
        End If
    End Function

    ''' <summary>
    ''' Clears the combo and refills it, including isC3d surfaces. GUID names appear in mapped form,
    ''' and the optional three-space blank item goes last.
    ''' </summary>
    Public Sub fillComboBoxALL(ByRef combo As ComboBox, Optional ByRef addblank As Boolean = False)
        Dim newName As String

        makeSUrfaceList(True)

        combo.Items.Clear()

        For i As Integer = 1 To UBound(SurfaceList)
            If Not SurfaceList(i).deleted Then
                If Not SurfaceList(i).name = "aza_qzazq" Then
                    If (isGUID(SurfaceList(i).name)) Then
                        newName = roadBridge.nameForGradingGUID(SurfaceList(i).name)
                        combo.Items.Add(newName)
                    Else
                        Dim xx As Boolean = True
                        If xx Then
                            combo.Items.Add(SurfaceList(i).name)
                        End If
                    End If

                End If

            End If
        Next i
        If addblank Then combo.Items.Add("   ")

    End Sub

    ''' <summary>
    ''' For clsComboOptions, GUID surfaces are added through addTRX2 with both the stored GUID name
    ''' and the mapped name. Plain names go through addTRX1, and this overload never clears the
    ''' combo first.
    ''' </summary>
    Public Sub fillComboBox(ByRef combo As clsComboOptions, Optional ByRef addblank As Boolean = False)
        Dim newName As String

        makeSUrfaceList(True)

        For i As Integer = 1 To UBound(SurfaceList)
            If Not SurfaceList(i).deleted Then
                If Not SurfaceList(i).name = "aza_qzazq" Then
                    If (isGUID(SurfaceList(i).name)) Then
                        newName = roadBridge.nameForGradingGUID(SurfaceList(i).name)
                        combo.addTRX2(SurfaceList(i).name, newName)
                    Else
                        Dim xx As Boolean = True
                        If xx Then
                            combo.addTRX1(SurfaceList(i).name)
                        End If
                    End If

                End If

            End If
        Next i
        If addblank Then combo.addTRX1("   ")

    End Sub

    Public Sub fillComboBox(ByRef combo As ComboBox, Optional ByRef addblank As Boolean = False)
        Dim newName As String

        makeSUrfaceList(True)

        combo.Items.Clear()

        For i As Integer = 1 To UBound(SurfaceList)
            If Not SurfaceList(i).deleted Then
                If Not SurfaceList(i).name = "aza_qzazq" Then
                    If (isGUID(SurfaceList(i).name)) Then
                        newName = roadBridge.nameForGradingGUID(SurfaceList(i).name)
                        combo.Items.Add(newName)
                    Else
                        Dim xx As Boolean = True
                        If xx Then
                            combo.Items.Add(SurfaceList(i).name)
                        End If
                    End If

                End If

            End If
        Next i
        If addblank Then combo.Items.Add("   ")

    End Sub

    ''' <summary>
    ''' The isC3d test comes before the GUID test, so isC3d surfaces are left out whether or not
    ''' their names are GUIDs.
    ''' </summary>
    Public Sub fillComboBoxNoC3d(ByRef combo As ComboBox, Optional ByRef addblank As Boolean = False)
        Dim newName As String

        makeSUrfaceList(True)

        combo.Items.Clear()

        For i As Integer = 1 To UBound(SurfaceList)
            If Not SurfaceList(i).deleted Then
                If Not SurfaceList(i).name = "aza_qzazq" Then
                    If (Not SurfaceList(i).isC3d) Then
                        If (isGUID(SurfaceList(i).name)) Then
                            newName = roadBridge.nameForGradingGUID(SurfaceList(i).name)
                            combo.Items.Add(newName)
                        Else
                            combo.Items.Add(SurfaceList(i).name)
                        End If
                    End If
                End If
            End If
        Next i
        If addblank Then combo.Items.Add("   ")

    End Sub

    ''' <summary>
    ''' Feeds the 3D start and direction points to passInInterCepts, then runs intercept in plan
    ''' using X and Y only. When a hit is found, interceptPT(0) receives interceptOffset and
    ''' interceptPT(1) receives interceptLevel; interceptPT(2) is not written. An invalid surface
    ''' number returns False before setupsurface is reached.
    ''' </summary>
    Public Function getIntercept(ByRef surfaceNo As Integer, ByRef startPt() As Double,
                          ByRef directionPt() As Double, ByRef interceptPT() As Double) As Boolean

        If invalidSurfaceNo(surfaceNo) Then
            getIntercept = False
            Exit Function
        End If
        setupsurface(surfaceNo)

        With SurfaceList(surfaceNo)
            .surface.passInInterCepts(startPt(0), startPt(1), startPt(2), directionPt(0), directionPt(1),
                                     directionPt(2))
            .surface.intercept(startPt(0), startPt(1), directionPt(0), directionPt(1))
            If .surface.interceptFound Then
                getIntercept = True
                interceptPT(0) = .surface.interceptOffset
                interceptPT(1) = .surface.interceptLevel
            Else
                getIntercept = False
            End If
            ' Both flags are reset on every exit path inside the With, so a hit from this query
            ' cannot carry into the next one on the same surface.
            .surface.checkIntercept = False
            .surface.interceptFound = False
        End With

    End Function

    Public Sub addBreaklineAsPoly(ByRef newPoly As Acad3DPolyline, ByRef xyz As Point3dCollection, ByRef name As String,
                              ByRef roadName As String, ByRef featureName As String, ByRef stringID As String)


    End Sub

    ''' <summary>
    ''' Because skipInputs is False, readDTMDefinitionSurface gives the entry a new clsDTMLabelling
    ''' object before reading. If the .SDF file is missing, that new object stays unfilled.
    ''' </summary>
    Private Sub updateDTMDefinition(ByVal name As String)
        Dim number As Integer = findSurface(name)
        If number > 0 Then
            readDTMDefinitionSurface(name, SurfaceList(number).dtmLabels, False)
        End If
    End Sub

    ''' <summary>
    ''' Unknown surfaces get the labelling from the default style file in zdat.myDefaults instead of
    ''' Nothing.
    ''' </summary>
    Public Function returnDtmLabelling(ByVal surfaceName As String) As clsDTMLabelling
        Dim number As Integer = findSurface(surfaceName)
        If number > 0 Then
            Return SurfaceList(number).dtmLabels
        Else
            Return loadDtmDefinitionFile(zdat.myDefaults.mSurfaceStyleAUTOCAD)
        End If
    End Function

    Public Function loadDtmDefinitionFile(ByVal surfaceStyleName As String) As clsDTMLabelling

        Dim DTMDEFFILE As String

        ' A blank or all-space style name falls back to defaultdtm.SDF in the common folder.
        If Trim(surfaceStyleName) = "" Then
            DTMDEFFILE = pbFixed(zdat.filePaths.commonFolder) & "defaultdtm.SDF"
        Else
            DTMDEFFILE = pbFixed(zdat.filePaths.commonFolder) & surfaceStyleName
        End If

        ' The suffix is added only when ".SDF" appears nowhere in the path, so "road" becomes
        ' "road.SDF", and "road.sdf" or "x.sdf.bak" stay unchanged.
        If InStr(DTMDEFFILE.ToUpper, ".SDF", CompareMethod.Text) = 0 Then DTMDEFFILE = DTMDEFFILE & ".SDF"

        Dim dtmLab As clsDTMLabelling = Nothing

        ' Read errors are swallowed, so a failed read leaves dtmLab as Nothing and the defaults
        ' below take over.
        Try
            readDTMXMLFile(DTMDEFFILE, dtmLab, False)
        Catch ex As Exception

        End Try

        If dtmLab Is Nothing Then
            dtmLab = New clsDTMLabelling
            With dtmLab
                .cboLabelFont = "Arial"
                .importCOlour = makeColour(0, 255, 0)
                .majorColour = makeColour(255, 0, 0)
                .minorColour = makeColour(0, 0, 255)
                .txtLabelHeight = 1.0#
                .txtLabelScale = 1000.0#
                .txtLabelSpacing = 50.0#
                .txtMajorInt = 1.0#
                .txtMinorInt = 0.5#
                .chkDrawContoursOLD = True
                .chkImportTriangles = True
            End With
            ' The defaults are written to the same path, so the next load of this style finds a
            ' readable file.
            writeDTMDefinition(DTMDEFFILE, dtmLab, 1)
        End If
        Return (dtmLab)


    End Function
    Public Sub clearSurface(ByVal surfaceName As String)
        Dim number As Integer = findSurface(surfaceName)
        ' A name that findSurface does not find is dropped by the number overload's range checks.
        clearSurface(number)

    End Sub

    ''' <summary>
    ''' Numbers outside 1..UBound(SurfaceList) are ignored. A valid entry gets a fresh clsDelaunay,
    ''' and dataRead is set True.
    ''' </summary>
    Public Sub clearSurface(ByVal surfaceNumber As Integer)
        If surfaceNumber <= 0 Then Exit Sub
        If surfaceNumber > UBound(SurfaceList) Then Exit Sub
        SurfaceList(surfaceNumber).dataRead = True
        SurfaceList(surfaceNumber).surface = New clsDelaunay
        SurfaceList(surfaceNumber).surface.initialise(3278103, 7843023, 3628905)
    End Sub

    ''' <summary>
    ''' Creates the base folder and a per-surface subfolder, ignoring errors such as the folder
    ''' already existing. GUID.txt is written on first use, so later calls for the same surface
    ''' return the stored value.
    ''' </summary>
    Public Function readGUID(ByVal basefilepath As String, ByVal surfaceName As String) As String
        Dim useme As String = pbFixed(basefilepath)
        Try
            My.Computer.FileSystem.CreateDirectory(useme)
        Catch ex As Exception

        End Try
        useme = useme & surfaceName
        Try
            My.Computer.FileSystem.CreateDirectory(pbFixed(useme))
        Catch ex As Exception

        End Try
        useme = pbFixed(useme) & "GUID.txt"
        If Not PBFileExists(useme) Then
            Dim guid As String = System.Guid.NewGuid().ToString()
            IO.File.WriteAllText(useme, guid)
            Return guid
        Else
            ' The file text is returned exactly as stored, including any whitespace around the
            ' GUID.
            Return IO.File.ReadAllText(useme)
        End If
    End Function

    ''' <summary>
    ''' A missing file returns without touching dtmLab. A read error is reported in a message box
    ''' rather than thrown.
    ''' </summary>
    Public Sub readDTMDefinition(ByVal filepath As String, ByRef dtmLab As clsDTMLabelling)
        If Not PBFileExists(filepath) Then Exit Sub
        Try
            readDTMXMLFile(filepath, dtmLab, False)
        Catch ex As Exception
            MsgBox("Error reading Surface file " & filepath)
        End Try
    End Sub

    ''' <summary>
    ''' Reads "mod-&lt;name&gt;.SDF" from the dtm folder under datafolder, after checking that
    ''' datafolder1(True) exists. When skipInputs is True, the caller's object is read into as
    ''' passed; otherwise it is replaced first.
    ''' </summary>
    Public Sub readDTMDefinitionSurface(ByVal surfaceName As String, ByRef dtmLab As clsDTMLabelling, ByVal skipInputs As Boolean)
        Dim useme As String = zdat.filePaths.datafolder1(True)
        Dim fullfile As String

        ' If the data folder is absent, dtmLab is returned untouched, even when skipInputs is
        ' False.
        If Not My.Computer.FileSystem.DirectoryExists(useme) Then Exit Sub

        useme = pbFixed(zdat.filePaths.datafolder) & "dtm"
        Try
            MkDir(useme)
        Catch ex As Exception

        End Try
        fullfile = useme & "\mod-" & Trim(surfaceName) & ".SDF"
        If Not skipInputs Then dtmLab = New clsDTMLabelling
        ' When skipInputs is False and the file is missing, the caller is left holding the new,
        ' default-constructed object.
        If Not PBFileExists(fullfile) Then Exit Sub
        Try
            readDTMXMLFile(fullfile, dtmLab, skipInputs)
        Catch ex As Exception
            MsgBox("Error reading Surface file " & fullfile)
        End Try
    End Sub

End Class

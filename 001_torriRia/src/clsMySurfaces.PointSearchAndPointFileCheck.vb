' Manages the list of surfaces. It creates a new triangulated surface entry, looks up elevations
' at one point across all loaded surfaces, checks the point files named in a labelling set before
' they are used, writes triangle dumps, and forwards boundary tests by surface name. SurfaceList
' is the shared state and is walked from index 1. searchPoint and printSurfaces call setupsurface
' on a surface before touching it. Option Compare Text makes string comparisons here
' case-insensitive, so the separator keywords and the excluded surface name match in any case.
Option Compare Text

Imports ardAssemblyOne

Partial Public Class clsMySurfaces

    ''' <summary>
    ''' Adds a list entry and gives it the default AutoCAD surface style settings from the common
    ''' folder, saved under the new name. It then attaches an emptied clsDelaunay whose data path is
    ''' a subfolder named after the surface, and marks the entry as read.
    ''' </summary>
    Public Sub setUpNewName(Newname As String)
        Dim inx As Integer
        inx = add(Newname)
        Dim dtmLabels As clsDTMLabelling
        readDTMXMLFile(pbFixed(zdat.filePaths.commonFolder) & zdat.myDefaults.mSurfaceStyleAUTOCAD, dtmLabels, False)
        saveDTMSettingsDefinition(Newname, dtmLabels)
        Dim newdtm As New clsDelaunay
        ' newdtm is a reference, so the initialise, clear and path calls below act on the object
        ' already stored in the list.
        SurfaceList(inx).surface = newdtm

        newdtm.initialise(3278103, 7843023, 3628905)
        newdtm.clearAllPoints()
        ' The trailing backslash lets file names be appended to the path directly.
        Dim pth As String = checkdtm(dataLocation) + Newname + "\"

        newdtm.setDataPath(pth)
        SurfaceList(inx).dataRead = True

    End Sub
    ''' <summary>
    ''' Appends one result for each qualifying surface to the caller's list without clearing it
    ''' first, so results from earlier calls remain.
    ''' </summary>
    Public Sub searchPoint(x As Double, y As Double, surfList As List(Of clsEnquireSurfaceResult))
        Dim z As Double
        Dim inSurface As Boolean
        Dim xx As clsEnquireSurfaceResult

        For j = 1 To UBound(SurfaceList)
            If SurfaceList(j).deleted Then Continue For
            If SurfaceList(j).name = "aza_qzazq" Then Continue For
            ' C3d surfaces produce no result.
            If SurfaceList(j).isC3d Then
            Else
                setupsurface(j)

                ' An exception from one surface skips only that surface and the search goes on.
                Try
                    z = SurfaceList(j).surface.FindElevationAtXY(x, y, inSurface)
                    ' A result is kept only when z is above -1E29 and the inSurface flag comes
                    ' back False.
                    If z > -1 * 10 ^ 29 And Not inSurface Then
                        xx = New clsEnquireSurfaceResult
                        xx.x = x
                        xx.y = y
                        xx.z = z
                        ' Surfaces named by a GUID are reported under the name returned by
                        ' roadBridge.nameForGradingGUID.
                        If isGUID(SurfaceList(j).name) Then
                            Dim s As String = roadBridge.nameForGradingGUID(SurfaceList(j).name)
                            xx.surfaceName = s
                            surfList.Add(xx)
                        Else
                            xx.surfaceName = SurfaceList(j).name
                            surfList.Add(xx)
                        End If

                    End If
                Catch ex As Exception

                End Try
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns True when every file read cleanly, or when the user chooses to continue after seeing
    ''' the BadRead report. Returns False if the user declines.
    ''' </summary>
    Public Function checkPointFiles(dtmLab As clsDTMLabelling) As Boolean
        Dim DTMPointFiles As clsDTMPointFiles
        Dim FileArray() As String

        Dim fileLine() As String
        Dim firstLine As Integer
        Dim lastLine As Integer

        Dim header = New List(Of String)

        Dim h As Boolean
        Dim separator As String
        Dim x As Double
        Dim y As Double
        Dim z As Double
        Dim tp As String
        Dim colx As Integer, coly As Integer, colz As Integer, colCode As Integer, colType As Integer
        Dim pointRange As clsMaxMinVals
        Dim testItemcount As Integer
        Dim badRead As Boolean
        h = False

        pointRange = New clsMaxMinVals

        For Each flx As String In dtmLab.INPUTPointFileList
            DTMPointFiles = New clsDTMPointFiles
            DTMPointFiles.breakString(flx)
            DTMPointFiles.searchFor(colx, coly, colz, colCode, colType)
            ' A file missing its X or Y column is flagged but not read. Its summary block is still
            ' appended below.
            If colx < 0 Or coly < 0 Then
                MsgBox("Unable to add " & DTMPointFiles.fileName & " X and Y positions are not specified", vbOKOnly, "Civil Site Design")
                h = True
            ElseIf DTMPointFiles.separator = "" Then
                MsgBox("Unable to add " & DTMPointFiles.fileName & " No separator specified ", vbOKOnly, "Civil Site Design")
                h = True
            Else
                Try
                    FileArray = IO.File.ReadAllLines(DTMPointFiles.fileName)
                    ' Resetting the range here keeps each file's X, Y and Z range separate from
                    ' the previous file's.
                    pointRange = New clsMaxMinVals


                    ' When the file has a heading, reading starts at index 1 to skip it.
                    If stringIsYes(DTMPointFiles.hasHeading) Then
                        firstLine = 1
                        lastLine = UBound(FileArray)
                    Else
                        firstLine = 0
                        lastLine = UBound(FileArray)
                    End If
                    separator = DTMPointFiles.separator

                    ' Because comparison ignores case, "space" or "TAB" are also turned into the
                    ' real characters.
                    If separator = "Space" Then separator = " "
                    If separator = "Tab" Then separator = vbTab
                    If separator = "" Then separator = ","


                    For pnts = firstLine To lastLine

                        If Trim(FileArray(pnts)) = "" Then Continue For
                        fileLine = Split(FileArray(pnts), separator)

                        ' The field count of the first data line becomes the reference. For
                        ' example, "1,2,3" gives UBound 2, so a later line "1,2" (UBound 1) is
                        ' logged and flagged.
                        If pnts = firstLine Then
                            testItemcount = UBound(fileLine)
                            header.Add(DTMPointFiles.fileName & " Line " & pnts.ToString & "   Test Item Count " & testItemcount.ToString)

                        End If

                        If Not UBound(fileLine) = testItemcount Then
                            header.Add(DTMPointFiles.fileName & " Line " & pnts.ToString & "  Items " & UBound(fileLine).ToString)
                            h = True
                        End If
                        Dim blank As Boolean
                        blank = True
                        For c = 0 To UBound(fileLine)
                            If Not Trim(fileLine(c)) = "" Then
                                blank = False
                                Exit For
                            End If
                        Next
                        ' Lines holding only separators or spaces are skipped here, after the
                        ' field-count check has already run on them.
                        If blank Then Continue For
                        Try

                            ' A column past the end of the line gives 0. Val also gives 0 for text
                            ' that does not start with a number, so "abc" reads as 0, while
                            ' "12.5m" reads as 12.5.
                            If colx <= UBound(fileLine) Then
                                x = Val(fileLine(colx))
                            Else
                                x = 0
                            End If
                            If coly <= UBound(fileLine) Then
                                y = Val(fileLine(coly))
                            Else
                                y = 0
                            End If
                            If colz >= 0 And colz <= UBound(fileLine) Then
                                z = Val(fileLine(colz))
                            Else
                                z = 0
                            End If
                            If colType >= 0 And colType <= UBound(fileLine) Then
                                tp = fileLine(colType)
                            Else
                                tp = ""
                            End If
                            pointRange.maxMin(x, y, z)
                        Catch ex As Exception

                        End Try

                    Next pnts
                Catch ex As Exception
                    ' An unreadable file is recorded with the exception message and flagged.
                    header.Add(DTMPointFiles.fileName & "  Unable to read file: " & ex.Message)
                    h = True
                End Try
            End If
            ' A summary block with the file name and its ranges is appended for every file entry.
            header.Add("  ")
            header.Add("File:  " & DTMPointFiles.fileName)
            header.Add("X Range " & pointRange.xmin.ToString() & "  " & pointRange.xMax.ToString())
            header.Add("Y Range " & pointRange.ymin.ToString() & "  " & pointRange.ymax.ToString())
            header.Add("Z Range " & pointRange.zmin.ToString() & "  " & pointRange.zmax.ToString())


        Next flx

        ' Any flagged problem writes the report to BadRead.txt in the temp directory and shows it
        ' before asking whether to continue.
        If h Then
            Dim rtF As String
            rtF = zdat.filePaths.tempDirectory & "BadRead.txt"
            IO.File.WriteAllLines(rtF, header.ToArray)
            displayFile(rtF)
            Dim resp As MsgBoxResult
            resp = MsgBox("Please review bad items. Do you wish to continue? ", vbYesNo, "Civil Site Design")
            If resp = vbYes Then
                badRead = True
            Else
                Return False
            End If
        Else
            badRead = True
        End If


        Return badRead
    End Function
    ''' <summary>
    ''' For each surface that is not deleted, not the excluded name and not C3d, writes its
    ''' triangles to Tri-&lt;name&gt;.txt in the temp directory, after setupsurface prepares it.
    ''' </summary>
    Public Sub printSurfaces()

        For i1 = 1 To UBound(SurfaceList)
            If SurfaceList(i1).deleted Then Continue For
            If SurfaceList(i1).name = "aza_qzazq" Then Continue For
            If SurfaceList(i1).isC3d Then
            Else
                Dim filepath As String = zdat.filePaths.tempDirectory & "Tri-" & SurfaceList(i1).name & ".txt"
                setupsurface(i1)
                SurfaceList(i1).surface.printTriangles(filepath)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Finds the surface by name with findSurface and forwards it, with its labelling, to the
    ''' fuller overload. The fourth and sixth arguments are fixed to False.
    ''' </summary>
    Public Sub testBoundary(surfName As String, showMessages As Boolean, ByRef triInBdy As List(Of Integer), testingMerge As Boolean)
        Dim indx As Integer = findSurface(surfName)
        testBoundary(SurfaceList(indx).surface, SurfaceList(indx).dtmLabels, showMessages, False, triInBdy, False, testingMerge)
    End Sub
End Class

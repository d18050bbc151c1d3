' Builds and persists one designed road and draws it in an Eyeshot viewport.
' computeChainAndExistSections reads the road's chainage list into cross sections. checkInitialVC
' seeds the vertical curve from the existing surface, and computeRoad fills each section's design
' surface from the default template. createCoordstrings turns those sections into longitudinal
' strings, which draw3d renders next to the cross-section lines, reusing cached path entities
' between calls. The remaining methods keep the road's folder of .chmanage chainage lists and its
' single-record .road file under a folder named by the road's GUID.
Option Compare Text
Imports torriRia.modPublics
Imports torriRia.modEnums
Imports torriRia.modStandardRoutines
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Public Class clsNRRoad
    Public name As String
    ''' <summary>
    ''' A fresh GUID is generated for every new instance, but breakString and
    ''' clsNRRoad2.readALLRoads overwrite it when a road is loaded. It names the road's folder, so
    ''' changing it moves where every file of this road is looked for.
    ''' </summary>
    Public GUID As String = System.Guid.NewGuid().ToString()
    Public alignmentname As String
    Public existingSUrfaceName As String
    Public sectionlist As String

    ''' <summary>
    ''' Chainage list loaded from the file named by sectionlist; computeChainAndExistSections builds
    ''' the sections from it.
    ''' </summary>
    Dim grouplists As clsChainageKeyList1
    Public defaultTemplate As String 'this is the default template to use for the road road
    Public vc As New clsnrvc1(Me)
    ''' <summary>
    ''' Cross sections in chainage order. Index 0 and the last index give the first and last
    ''' chainage, and each section's surfaces(1) holds the design points.
    ''' </summary>
    Public sections As New List(Of clsSections)

    ''' <summary>
    ''' Cache of drawn path entities, indexed by coordinate string, with one extra slot after them
    ''' for the cross-section lines. It is reused between draw3d calls on the same viewer.
    ''' </summary>
    Dim leftLP As New List(Of clsNRLPandLabel)

    ''' <summary>
    ''' GUID of the viewer that leftLP was filled for; a different viewer starts a new cache.
    ''' </summary>
    Dim lastRoadViewGUID As String
    'properties
    Dim ismodified As Boolean
    Public parentCOntainer As clsNRRoad2

    ''' <summary>
    ''' Setting True also marks parentCOntainer as modified, so parentCOntainer must be assigned
    ''' before that happens.
    ''' </summary>
    Public Property modified() As Boolean
        Get
            Return ismodified
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                ismodified = True
                parentCOntainer.modified = True
            Else
                value = False
            End If
        End Set
    End Property


    ''' <summary>
    ''' Every cached path is hidden first and only the ones rebuilt on this call are shown again, so
    ''' strings no longer produced stay invisible. Each segment adds both of its endpoints, so
    ''' interior vertices appear twice in the vertex arrays.
    ''' </summary>
    Public Sub draw3d(ByVal vp As devDept.Eyeshot.SingleViewportLayout, ByVal roadviewerGUID As String)
        Dim leftLines As List(Of Point3D)
        Dim newvert As Point3D
        Dim [cstr] As clsCoordsList1
        Dim cstr1 As clsCoordsList0
        Dim color As Drawing.Color
        Dim i As Integer
        Dim section As clsSections
        Dim j As Integer
        Dim pvtindex As Integer


        ' The cache is only valid for the viewer its entities were added to, so a new viewer GUID
        ' discards it and new entities are created.
        If Trim(UCase(lastRoadViewGUID)) <> Trim(UCase(roadviewerGUID)) Then
            lastRoadViewGUID = roadviewerGUID
            leftLP = New List(Of clsNRLPandLabel)
        End If

        leftLines = New List(Of Point3D)
        [cstr] = createCoordstrings()
        For Each lp In leftLP
            lp.LP.Visible = False
        Next

        For i = 0 To [cstr].list.Count - 1
            cstr1 = [cstr].list(i)
            leftLines = New List(Of Point3D)
            For j = 0 To cstr1.pts.Count - 2

                newvert = New Point3D
                newvert.X = cstr1.pts(j).location.x
                newvert.Y = cstr1.pts(j).location.y
                newvert.Z = cstr1.pts(j).level
                leftLines.Add(newvert)
                newvert = New Point3D
                newvert.X = cstr1.pts(j + 1).location.x
                newvert.Y = cstr1.pts(j + 1).location.y
                newvert.Z = cstr1.pts(j + 1).level
                leftLines.Add(newvert)


            Next


            color = Drawing.Color.Yellow
            ' Slot i is grown on demand. An empty slot gets a new entity added to the viewport,
            ' while a filled slot just has its vertices replaced.
            If i + 1 > leftLP.Count Then leftLP.Add(New clsNRLPandLabel)
            If leftLP(i).LP Is Nothing Then
                Dim newPath As New LinearPath(leftLines.ToArray)
                leftLP(i).LP = New clsMyLinearPath(newPath)


                vp.Entities.Add(leftLP(i).LP, 0, color)
                leftLP(i).label = cstr1.label
            Else
                leftLP(i).LP.Vertices = leftLines.ToArray
                leftLP(i).label = cstr1.label
                leftLP(i).LP.Visible = True
            End If


        Next

        ' All cross-section lines of the design surface, left then right side for every section,
        ' are collected into one list and drawn as a single cyan path.
        leftLines = New List(Of Point3D)
        For i = 0 To sections.Count - 1
            section = sections(i)

            For j = 0 To section.surfaces(1).leftSide.pts.Count - 2
                With section.surfaces(1).leftSide
                    newvert = New Point3D
                    newvert.X = .pts(j).location.x
                    newvert.Y = .pts(j).location.y
                    newvert.Z = .pts(j).level
                    leftLines.Add(newvert)
                    newvert = New Point3D
                    pvtindex = j + 1
                    newvert.X = .pts(pvtindex).location.x
                    newvert.Y = .pts(pvtindex).location.y
                    newvert.Z = .pts(pvtindex).level
                    leftLines.Add(newvert)
                End With

            Next

        Next
        For i = 0 To sections.Count - 1
            section = sections(i)
            For j = 0 To section.surfaces(1).rightSide.pts.Count - 2
                With section.surfaces(1).rightSide
                    newvert = New Point3D
                    newvert.X = .pts(j).location.x
                    newvert.Y = .pts(j).location.y
                    newvert.Z = .pts(j).level
                    leftLines.Add(newvert)
                    newvert = New Point3D
                    pvtindex = j + 1
                    newvert.X = .pts(pvtindex).location.x
                    newvert.Y = .pts(pvtindex).location.y
                    newvert.Z = .pts(pvtindex).level
                    leftLines.Add(newvert)
                End With

            Next
        Next

        color = Drawing.Color.Cyan
        ' The cross-section path always uses the slot right after the last coordinate string, e.g.
        ' with 5 strings it is leftLP(4+1) = leftLP(5).
        i = [cstr].list.Count
        If leftLines.Count > 0 Then
            If i + 1 > leftLP.Count Then leftLP.Add(New clsNRLPandLabel)
            If leftLP(i).LP Is Nothing Then
                Dim newPath As New LinearPath(leftLines.ToArray)

                leftLP(i).LP = New clsMyLinearPath(newPath)


                vp.Entities.Add(leftLP(i).LP, 0, color)
                leftLP(i).label = cstr1.label
            Else
                leftLP(i).LP.Vertices = leftLines.ToArray
                leftLP(i).label = cstr1.label
                leftLP(i).LP.Visible = True

            End If


        End If

    End Sub

    ''' <summary>
    ''' Transposes the sections: string k holds point k of the design surface from every section, in
    ''' section order. At least one section is needed, and every section must have at least as many
    ''' points per side as sections(0). Right-side index 0 is skipped because compute puts the same
    ''' centre-line point at index 0 of both sides. Example: 3 sections, with 2 legs on each side,
    ''' give 3 + 2 = 5 strings of 3 points each.
    ''' </summary>
    Public Function createCoordstrings() As clsCoordsList1
        Dim newCoordslist As New clsCoordsList1
        Dim newcoolist1 As clsCoordsList0
        Dim i, j As Integer
        Dim section As clsSections

        For i = 0 To sections(0).surfaces(1).leftSide.pts.Count - 1
            newcoolist1 = New clsCoordsList0
            newcoolist1.label = sections(0).surfaces(1).leftSide.pts(i).label
            newCoordslist.list.Add(newcoolist1)
            For j = 0 To sections.Count - 1
                section = sections(j)
                newcoolist1.pts.Add(section.surfaces(1).leftSide.pts(i))

            Next


        Next

        For i = 1 To sections(0).surfaces(1).rightSide.pts.Count - 1
            newcoolist1 = New clsCoordsList0
            newcoolist1.label = sections(0).surfaces(1).rightSide.pts(i).label
            newCoordslist.list.Add(newcoolist1)
            For j = 0 To sections.Count - 1
                section = sections(j)
                newcoolist1.pts.Add(section.surfaces(1).rightSide.pts(i))

            Next


        Next


        Return newCoordslist
    End Function
    ''' <summary>
    ''' Only when the vertical curve is empty, two IPs are added: at the first and last section
    ''' chainages, levelled from the existing surface at those sections' locations. sections must
    ''' already be filled.
    ''' </summary>
    Public Sub checkInitialVC()
        Dim zindex As Integer
        Dim vclevel As Double
        Dim chainage As Double
        If vc.count = 0 Then
            zindex = zdat.mysurface.findSurface(existingSUrfaceName)
            chainage = firstChainage()
            vclevel = zdat.mysurface.getHeight(zindex, sections(0).location.x, sections(0).location.y)
            vc.addIP(chainage, vclevel, 0, newRoads.vcByLen, False)
            chainage = lastChainage()
            vclevel = zdat.mysurface.getHeight(zindex, sections(sections.Count - 1).location.x, sections(sections.Count - 1).location.y)
            vc.addIP(chainage, vclevel, 0, newRoads.vcByLen, True)

        End If

    End Sub

    Public Function firstChainage() As Double
        Return sections(0).chainage
    End Function
    Public Function lastChainage() As Double
        Dim count As Integer
        count = sections.Count - 1
        Return sections(count).chainage
    End Function
    ''' <summary>
    ''' Copies every .chmanage file from the TEMP subfolder of the new-roads folder into this road's
    ''' folder, then makes sure a Standard list exists. With overwrite set to False, a copy onto an
    ''' existing file raises an exception.
    ''' </summary>
    Public Sub copytempchlists()
        Dim filename As String
        Dim name As String
        Dim ext As String
        Dim extn As String
        Dim i As Integer
        Dim tempfolder As String
        Dim files As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = Nothing
        Dim stdchList As clsChainageKeyList1

        tempfolder = pbFixed(zdat.filePaths.newRoadsfolder) & "TEMP\"
        files = My.Computer.FileSystem.GetFiles(tempfolder, FileIO.SearchOption.SearchTopLevelOnly, "*.chmanage")
        If files IsNot Nothing Then
            Dim names As New List(Of String)
            For Each filename In files
                breakFileName(filename, name, ext, extn)
                ' The destination name is taken from the third argument returned by breakFileName,
                ' with .chmanage appended again.
                names.Add(ext)
            Next
            For i = 0 To files.Count - 1
                filename = basefolderName() & names(i) & ".chmanage"
                My.Computer.FileSystem.CopyFile(files(i), filename, False)
            Next
        End If
        filename = basefolderName() & "STandard.chmanage"
        If Not PBFileExists(filename) Then
            stdchList = New clsChainageKeyList1("Standard", filename, Nothing, "", Nothing, False)
            stdchList.save("")
        End If

    End Sub
    ''' <summary>
    ''' Wipes this road's folder, which basefolderName has just created, so the delete cannot fail
    ''' on a missing folder. It then copies in every .chmanage file from the common folder and its
    ''' subfolders. Two files with the same name in different subfolders make the second copy throw,
    ''' because overwrite is False.
    ''' </summary>
    Public Sub createchainageLists()
        Dim filename As String
        Dim name As String
        Dim ext As String
        Dim extn As String
        Dim i As Integer
        Dim basefldr As String
        Dim files As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = Nothing
        Dim stdchList As clsChainageKeyList1

        basefldr = Me.basefolderName
        My.Computer.FileSystem.DeleteDirectory(basefldr, FileIO.DeleteDirectoryOption.DeleteAllContents)
        My.Computer.FileSystem.CreateDirectory(basefldr)
        'create any new lists from common folder
        files = My.Computer.FileSystem.GetFiles(zdat.filePaths.commonFolder, FileIO.SearchOption.SearchAllSubDirectories, "*.chmanage")
        If files IsNot Nothing Then
            Dim names As New List(Of String)
            For Each filename In files
                breakFileName(filename, name, ext, extn)
                names.Add(ext)
            Next
            For i = 0 To files.Count - 1
                filename = basefolderName() & names(i) & ".chmanage"
                My.Computer.FileSystem.CopyFile(files(i), filename, False)
            Next
        End If
        filename = basefolderName() & "STandard.chmanage"
        If Not PBFileExists(filename) Then
            stdchList = New clsChainageKeyList1("Standard", filename, Nothing, "", Nothing, False)
            stdchList.save("")
        End If

    End Sub
    ''' <summary>
    ''' Uses a folder under the data folder rather than basefolderName's folder; it is created
    ''' before the names are looked up.
    ''' </summary>
    Public Function chainageManagerLists() As List(Of String)
        Dim fldr As String

        fldr = pbFixed(zdat.filePaths.datafolder) & "roads\" & Me.GUID
        fldr = pbFixed(fldr)
        My.Computer.FileSystem.CreateDirectory(fldr)
        Dim names As List(Of String)

        names = returnChainageListNames(Me.GUID, False, False)
        Return names
    End Function
    Public Function makestring() As String
        Dim buffer As New System.Text.StringBuilder

        buffer.Append(101)
        buffer.Append("/*\")
        appendItem(buffer, name)
        appendItem(buffer, GUID)
        appendItem(buffer, alignmentname)
        appendItem(buffer, existingSUrfaceName)
        appendItem(buffer, sectionlist)
        appendItem(buffer, defaultTemplate)

        Return buffer.ToString
    End Function

    ''' <summary>
    ''' On Error Resume Next skips each field missing from a short record, leaving that member
    ''' unchanged. A record with only two fields therefore sets name and GUID and keeps the rest.
    ''' </summary>
    Public Sub breakString(ByVal data As String)
        Dim s() As String = Split(data, "|")
        On Error Resume Next
        name = s(0)
        GUID = s(1)
        alignmentname = s(2)
        existingSUrfaceName = s(3)
        sectionlist = s(4)
        defaultTemplate = s(5)


    End Sub

    ''' <summary>
    ''' Returns the road's folder, creating it if needed. Callers append file names directly to the
    ''' result.
    ''' </summary>
    Public Function basefolderName() As String
        Dim fldr As String

        fldr = pbFixed(zdat.filePaths.newRoadsfolder)
        fldr = pbFixed(fldr & GUID)

        My.Computer.FileSystem.CreateDirectory(fldr)

        Return fldr
    End Function
    Public Function roadFileName() As String
        Dim fldr As String

        fldr = pbFixed(zdat.filePaths.newRoadsfolder)
        fldr = pbFixed(fldr & GUID)

        My.Computer.FileSystem.CreateDirectory(fldr)

        fldr += "RoadFileData.road"
        Return fldr
    End Function
    ''' <summary>
    ''' A blank name reads this road's default file. Lines whose number is not newRoads.roadBasicID
    ''' are ignored, and a later matching line overwrites an earlier one.
    ''' </summary>
    Public Sub read(ByVal specifiedname As String)
        Dim data() As String
        Dim line As String
        Dim items() As String
        Dim command As newRoads


        If Trim(specifiedname) = "" Then
            specifiedname = roadFileName()
        End If


        data = IO.File.ReadAllLines(specifiedname)
        For Each line In data
            If Trim(line) <> "" Then
                items = Split(line, "/*\")
                command = CInt(Val(items(0)))
                Select Case command
                    Case newRoads.roadBasicID

                        Me.breakString(items(1))
                    Case Else

                End Select
            End If
        Next

    End Sub
    ''' <summary>
    ''' Writes the single record line, replacing any previous file content.
    ''' </summary>
    Public Sub save(ByVal specifiedName As String)
        Dim data As New List(Of String)
        Dim filename As String


        If Trim(specifiedName) = "" Then
            filename = roadFileName()
        Else
            filename = specifiedName
        End If

        data.Add(Me.makestring)
        IO.File.WriteAllLines(filename, data.ToArray)
    End Sub
    ''' <summary>
    ''' Must run before checkInitialVC, computeRoad and draw3d, since those index sections(0) and
    ''' the design surfaces.
    ''' </summary>
    Public Sub computeChainAndExistSections()


        Dim listname As String
        listname = pbFixed(basefolderName()) & sectionlist & ".chmanage"
        grouplists = New clsChainageKeyList1(sectionlist, listname, Nothing, alignmentname, Nothing, False)
        grouplists.read()
        sections = ytestRoutineMod1.drawingData.surfaceData.setUpSectionChList(grouplists, alignmentname, existingSUrfaceName)

    End Sub
    ''' <summary>
    ''' The same default template is applied to every section. A section whose chainage has no
    ''' vertical-curve level is marked noVC and left with empty sides.
    ''' </summary>
    Public Sub computeRoad()
        Dim template As clsNRTemplate2

        template = ytestRoutineMod1.drawingData.templates.findTemplateByGUID(defaultTemplate)
        For Each section As clsSections In sections
            section.surfaces(1).compute(template, Me)
        Next
    End Sub
    ''' <summary>
    ''' The level is returned through vclevel; the result tells whether the vertical curve supplied
    ''' one.
    ''' </summary>
    Public Function getVCLevel(ByVal chainage As Double, ByRef vclevel As Double) As Boolean

        getVCLevel = vc.vclevel(chainage, vclevel)

    End Function

End Class

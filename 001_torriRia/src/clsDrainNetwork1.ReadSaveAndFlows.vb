Option Compare Text

#If BRICSCAD Then
Imports Bricscad.Windows
Imports Teigha.Runtime
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
#Else
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
#End If


Imports Dijkstra.NET.Model
Imports Dijkstra.NET.ShortestPath
Imports System.Text
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports EyeShot.Models.Gradient
Imports System.Security.Cryptography

Partial Public Class clsDrainNetwork1
    Implements IGenericDraw


    ''' <summary>
    ''' Builds a surface profile along each pipe's alignment, sampling every named surface. Every
    ''' listed surface is checked before any pipe is touched, so one missing surface stops the whole
    ''' run with a message.
    ''' </summary>
    Public Sub computeProfiles()

        Dim surfaceName As String
        Dim iSurface As Integer
        Dim msg As String

        surfaceName = cboDesignSurface.text
        ' For network type 902, the existing surface is the first one checked and the name stored
        ' on each rebuilt pipe, instead of the design surface.
        If cboNetworkType.text = 902 Then
            surfaceName = cboExistingSUrface.text
        End If
        If Trim(surfaceName) = "" Then Exit Sub
        iSurface = zdat.mysurface.findSurface(surfaceName)
        If iSurface = 0 Then
            msg = "Error.  Unable to open surface"
            msg = msg & " " & surfaceName
            MsgBox(msg, , "Civil Site Design")
            Exit Sub
        End If

        'setting up the profile

        Dim myprofile As clsMyProfile
        Dim surfaces As List(Of String)

        ' The list is filled in design-then-existing order, and a blank combo is left out, so it
        ' can hold zero, one or two surfaces.
        surfaces = New List(Of String)
        If Trim(cboDesignSurface.text) <> "" Then
            surfaces.Add(cboDesignSurface.text)
        End If

        If Trim(cboExistingSUrface.text) <> "" Then
            surfaces.Add(cboExistingSUrface.text)
        End If

        For Each st In surfaces
            iSurface = zdat.mysurface.findSurface(st)
            If iSurface = 0 Then
                msg = "Error.  Unable to open surface"
                msg = msg & " " & st
                MsgBox(msg, , "Civil Site Design")
                Exit Sub
            End If
        Next

        Dim blCreate As Boolean
        For Each pipe In pipes
            ' A profile is rebuilt when the pipe has none, when its recorded surface differs from
            ' the design combo, or when it holds no points.
            If pipe.profilePVIsDStoUS Is Nothing Then
                blCreate = True
            ElseIf pipe.profileSurface <> cboDesignSurface.text Then
                blCreate = True
            ElseIf pipe.profilePVIsDStoUS.Count = 0 Then
                blCreate = True
            End If

            If blCreate Then

                myprofile = New clsMyProfile()
                myprofile.computeProfile(pipe.alignment, surfaces)
                If myprofile.PVIs.Count = 0 Then

                End If
                ' The computed points replace the pipe's list even when empty. The surface name
                ' saved with them is what the comparison above reads on a later run.
                pipe.profilePVIsDStoUS = myprofile.PVIs
                pipe.profileSurface = surfaceName

            End If
        Next

    End Sub

    Public Sub printpipes()

        Dim data As List(Of String)
        Dim line As StringBuilder
        Dim message As String

    End Sub

    Public Sub sizePipes()


        Dim iCount As Integer
        Dim lastChar As Integer


        iCount = pipeName.Count
        lastChar = iCount - 1

        For i = lastChar To 0 Step -1


        Next

    End Sub


    ''' <summary>
    ''' Overwrites every pipe's family and size with the default combo values, then has each pipe
    ''' resolve its pipe type from them, so any per-pipe choice is lost.
    ''' </summary>
    Public Sub assignDefaultPipeClassAndSize()

        For Each pipe In pipes
            pipe.pipeFamily = cboDefaultClass.text
            pipe.pipeSize = cboDefaultSize.text
            pipe.assignPipeClassandSize()
        Next

    End Sub


    ''' <summary>
    ''' Re-resolves each pipe's type from the family and size it already holds, without changing
    ''' either.
    ''' </summary>
    Public Sub assignPipeClassAndSize()


        For Each pipe In pipes
            pipe.assignPipeClassandSize()
        Next

    End Sub


    ''' <summary>
    ''' Returns the lowest ds1PipeLevels invert among the pipes entering the given pit; for example,
    ''' inverts 10.2 and 9.8 give 9.8. A pit with no entry in nodeIncomingPipeList, or with an empty
    ''' incoming list, yields 1.0E+30, which any real level is below.
    ''' </summary>
    Public Function lowestIncoming(pitnumber As Integer) As Double

        Dim nodeStruct As clsDrainNodePipes
        Dim lowOne As Double

        If Not nodeIncomingPipeList.ContainsKey(pitnumber) Then Return 1.0E+30

        nodeStruct = nodeIncomingPipeList.Item(pitnumber)
        lowOne = 1.0E+30
        For Each pipe In nodeStruct.incomingPipes
            lowOne = Math.Min(pipe.ds1PipeLevels.InvertLevel, lowOne)
        Next

        Return lowOne


    End Function

    ''' <summary>
    ''' Without a Basics.txt file nothing is read, and the in-memory network stays as it was.
    ''' createAllDictionaries runs only after every list is filled. gradePipes runs only when
    ''' checkPipeError returns noerror, while specified flows are read in either case.
    ''' </summary>
    Public Sub read()
        Dim errorCheck As modEnums.pipeDataError
        If PBFileExists(basicNAME()) = False Then Exit Sub
        readbasics()
        readPits()
        readPipes()
        readCatchments()
        readSWMMCatchments()
        createAllDictionaries()
        errorCheck = checkPipeError()
        If errorCheck = pipeDataError.noerror Then
            gradePipes()
        Else
        End If
        specifiedFlows.read()

    End Sub

    ''' <summary>
    ''' Writes the basics, pits and pipes files but not catchments. savePitsAndPipes also skips
    ''' basics, while save writes all four files.
    ''' </summary>
    Public Sub savegEOMETRY()

        saveBASICS()
        savePits()
        savePipes()

    End Sub

    Public Sub savePitsAndPipes()
        savePits()
        savePipes()

    End Sub

    Public Sub save()
        saveBASICS()
        savePits()
        savePipes()
        saveCatchments()
    End Sub


    Public Sub readbasics()

        If PBFileExists(basicNAME()) = False Then Exit Sub

        Dim data() As String
        Dim stag() As String
        Dim otherstring() As String

        data = System.IO.File.ReadAllLines(basicNAME)

        ' The depth and surface lists are cleared because their records append; without this, a
        ' second read would duplicate every entry. Single records such as counters simply
        ' overwrite their object.
        vgeDepths.list.Clear()
        vgeSUrfaces.list.Clear()

        For Each line As String In data

            If Trim(line) = "" Then Continue For
            stag = Strings.Split(line, "/*\")
            otherstring = Strings.Split(stag(0), "-", , CompareMethod.Text)
            ' Val reads only leading digits, so a tag such as "21-x" selects case 21. Non-numeric
            ' text gives 0, which matches no case.
            Select Case Val(otherstring(0))
                Case 3
                    counters.breakstring(stag(1))
                Case 2
                    breakGUID(stag(1))
                Case 2009
                    exportToEPANET.breakString(stag(1))
                Case 20
                    VGESettings.breakString(stag(1))
                Case 21
                    Dim aDepth As New clsVGEDpeths0
                    aDepth.breakString(stag(1))
                    vgeDepths.list.Add(aDepth)
                Case 22
                    Dim asurface As New clsVGESurface0
                    asurface.breakString(stag(1))
                    vgeSUrfaces.list.Add(asurface)
            End Select

        Next
    End Sub

    ''' <summary>
    ''' Rebuilds Basics.txt from the GUID, counters, export and VGE settings. The depth and surface
    ''' lists each append their own lines. WriteAllLines replaces any existing file.
    ''' </summary>
    Public Sub saveBASICS()

        Dim data As List(Of String)

        data = New List(Of String)
        data.Add(saveGUID())
        data.Add(counters.makestring)
        data.Add(exportToEPANET.makestring)
        data.Add(VGESettings.makeString())
        vgeDepths.save(data)
        vgeSUrfaces.save(data)

        System.IO.File.WriteAllLines(basicNAME(), data.ToArray)
    End Sub

    ''' <summary>
    ''' Every network file name is built from folderName, so each network reads and writes its own
    ''' set of files.
    ''' </summary>
    Public Function basicNAME() As String

        Return folderName() & "Basics.txt"
    End Function

    ''' <summary>
    ''' Writes one base line per pit, followed by that pit's optional lines: EPANET data when its
    ''' trimmed flag is "1", a tank or reservoir line chosen by junction type, and a fitting line
    ''' when one is non-blank. readPits attaches these lines to the pit read just before them, so
    ''' they must stay directly after their own pit's base line.
    ''' </summary>
    Public Sub savePits()

        Dim newlines As List(Of String)
        Dim newLine As String
        newlines = New List(Of String)

        For Each pit In pits

            newlines.Add(pit.makestring)
            If Trim(pit.epanetStructure.isEPANET) = "1" Then newlines.Add(pit.makeEPANETstring)
            If pit.jType = epaNetJunctionType.tank Then newlines.Add(pit.makeEPANETTank)
            If pit.jType = epaNetJunctionType.reservoir Then newlines.Add(pit.makeEPANETReservoir)
            newLine = pit.makeFittingString
            If Trim(newLine) <> "" Then newlines.Add(newLine)

        Next

        System.IO.File.WriteAllLines(pitName(), newlines.ToArray)
    End Sub

    Public Function pitName() As String

        Return folderName() & "Structures.txt"
    End Function

    Public Sub drawPitsOnScreen(redraw As Boolean)

        Dim data As clsMyObjectCollection
        Dim labeller As clsAutocadText
        Dim kType As String

        Dim msg As String
        Dim id As Integer

        Dim blDraw As Boolean
        Dim epanet As Boolean
        Dim blDrawPit As Boolean

    End Sub
    ''' <summary>
    ''' Each pipe writes its base lines and then its alignment lines. An EPANET pipe is then
    ''' followed by the one record that matches its ptype. readPipes ties the alignment and EPANET
    ''' records to the preceding pipe, which is why this order is kept for each pipe.
    ''' </summary>
    Public Sub savePipes()

        Dim newlines As List(Of String)
        newlines = New List(Of String)

        For Each pipe In pipes

            pipe.makeString(newlines)

            pipe.makeAlignmentSTring(newlines)
            If pipe.isEPANet = "1" Then
                If pipe.ptype = pipesEnumNew.epanetPipe Then
                    newlines.Add(pipe.epanetPipe.makestring)
                End If

                If pipe.ptype = pipesEnumNew.epaNETPump Then

                    newlines.Add(pipe.epaNETPump.makeString)

                End If

                If pipe.ptype = pipesEnumNew.epaNETValve Then
                    newlines.Add(pipe.epanetValve.makeString)
                End If
            End If

        Next

        System.IO.File.WriteAllLines(pipeName(), newlines.ToArray)


    End Sub

    Public Function pipeName() As String

        Return folderName() & "Pipes.txt"
    End Function

    ''' <summary>
    ''' Tag 4 creates a pit and makes it the current one. Tags 2001, 2004, 2003 and 17 fill that
    ''' pit's EPANET structure, reservoir, tank and fitting, so they must follow a tag-4 line. The
    ''' list is cleared before the file check, so a missing Structures.txt leaves no pits, and the
    ''' pit list and coordinate dictionary are then not rebuilt.
    ''' </summary>
    Public Sub readPits()

        Dim data() As String
        Dim stag() As String
        Dim otherstring() As String

        Dim pit As clsDrainPits

        pits.Clear()

        If PBFileExists(pitName()) = False Then Exit Sub
        data = System.IO.File.ReadAllLines(pitName)

        For Each line As String In data

            If Trim(line) = "" Then Continue For
            stag = Strings.Split(line, "/*\")
            otherstring = Strings.Split(stag(0), "-", , CompareMethod.Text)
            Select Case Val(otherstring(0))
                Case 4
                    pit = New clsDrainPits
                    ' The pit is added to the list before parsing, and the following tagged
                    ' records fill this same object.
                    pits.Add(pit)
                    pit.breakstring(stag(1))
                Case 2001
                    pit.epanetStructure.breakstring(stag(1))
                Case 2004
                    pit.epanetReservoir.breakstring(stag(1))
                Case 2003
                    pit.epanetTank.breakstring(stag(1))
                Case 17
                    ' A new fitting object replaces any earlier one, so only the last tag-17 line
                    ' for a pit counts.
                    pit.fittingType = New clsMatchedFitting
                    pit.fittingType.breakstring(stag(1))
            End Select

        Next

        ' Both lookups are rebuilt here because their pit objects were just replaced.
        createpitlist()
        createPitsByCoordsDictionary()


    End Sub

    ''' <summary>
    ''' Tag 5 creates a pipe, links it back to this network and makes it the current one. Tag 7
    ''' loads that pipe's alignment and then builds its profile. Tags 2010, 2005 and 2008 fill the
    ''' current pipe's EPANET pipe, pump and valve records. As with pits, the list is cleared even
    ''' when Pipes.txt is missing.
    ''' </summary>
    Public Sub readPipes()

        Dim data() As String
        Dim stag() As String
        Dim otherstring() As String

        Dim aPipe As clsDrainPipes

        pipes.Clear()
        If PBFileExists(pipeName()) = False Then Exit Sub

        data = System.IO.File.ReadAllLines(pipeName)

        For Each line As String In data

            If Trim(line) = "" Then Continue For
            stag = Strings.Split(line, "/*\")
            otherstring = Strings.Split(stag(0), "-", , CompareMethod.Text)
            Select Case Val(otherstring(0))
                Case 5
                    aPipe = New clsDrainPipes
                    aPipe.network = Me
                    pipes.Add(aPipe)
                    aPipe.breakStringEnumPipe(stag(1))
                Case 7
                    aPipe.breakALignmentString(stag(1))

                    ' Runs right after each alignment line is parsed, once for every tag-7 record.
                    aPipe.createProfile()

                Case 2010
                    aPipe.epanetPipe.breakString(stag(1))
                Case 2005
                    aPipe.epaNETPump.breakstring(stag(1))
                Case 2008
                    aPipe.epanetValve.breakString(stag(1))
            End Select

        Next

    End Sub

    ''' <summary>
    ''' Returns the data folder plus "PIPES\" plus the network GUID text and a backslash; for a GUID
    ''' text "abc" this ends in "PIPES\abc\". Both levels are created on every call, and
    ''' CreateDirectory does nothing when a folder already exists. The trailing backslash lets
    ''' callers append a file name directly.
    ''' </summary>
    Public Function folderName() As String

        Dim path As String

        path = pbFixed(zdat.filePaths.datafolder) & "PIPES\"

        My.Computer.FileSystem.CreateDirectory(path)

        path = pbFixed(path) & networkGUID.text & "\"

        My.Computer.FileSystem.CreateDirectory(path)
        Return path

    End Function

    ''' <summary>
    ''' Groups rationalCatchments by globalPitID, one clsDrainRationalData2 per pit, keeping list
    ''' order. For example, catchments for pits 3, 5 and 3 give two entries, with pit 3 holding two
    ''' items. An empty catchment list returns an empty dictionary.
    ''' </summary>
    Public Function fixcatchmentlist() As Dictionary(Of Integer, clsDrainRationalData2)

        Dim catchmentList As Dictionary(Of Integer, clsDrainRationalData2)
        Dim anewData As clsDrainRationalData2

        catchmentList = New Dictionary(Of Integer, clsDrainRationalData2)

        For Each catchment In rationalCatchments

            If catchmentList.ContainsKey(catchment.globalPitID) Then
                anewData = catchmentList.Item(catchment.globalPitID)
                anewData.list.Add(catchment)
            Else
                anewData = New clsDrainRationalData2
                anewData.pitNo = catchment.globalPitID
                anewData.list.Add(catchment)
                catchmentList.Add(catchment.globalPitID, anewData)
            End If
        Next

        Return catchmentList

    End Function


    ''' <summary>
    ''' Writes a CSV file with one header row of the configured headings and one row per pipe, in
    ''' pipes list order. Catchment data comes from the pipe's us2Pit. Only the first catchment
    ''' grouped under that pit is used, and a pit with none gets a new empty object, so its columns
    ''' print whatever that object holds. Every cell, including the last, is followed by a comma.
    ''' </summary>
    Public Sub export(config As clsExportDrainage1, exportedfilename As String, frequency As String)


        Dim calculatedata As Dictionary(Of Integer, clsDrainRationalData2)
        Dim catchData As clsDrainRationalData
        Dim data As List(Of String)
        Dim mystring As StringBuilder
        Dim pit As clsDrainPits
        Dim pit1 As clsDrainPits
        Dim pipe As clsDrainPipes
        Dim catchmentKey As String
        Dim catchmentresults As clsDrainRational1


        calculatedata = fixcatchmentlist()

        data = New List(Of String)
        mystring = New StringBuilder

        For Each item In config.items
            mystring.Append(item.heading)
            mystring.Append(",")
        Next

        data.Add(mystring.ToString)


        For iii = 0 To pipes.Count - 1

            pipe = pipes.Item(iii)
            pit = pipe.us2Pit
            pit1 = pipe.ds1Pit


            If calculatedata.ContainsKey(pipe.us2Pit.globalPitID) Then
                catchData = calculatedata.Item(pipe.us2Pit.globalPitID).list.Item(0)
            Else
                catchData = New clsDrainRationalData

            End If

            catchmentKey = createCatchmentPitKey(pipe.us2Pit.globalPitID, frequency)
            If catchmentFlows.ContainsKey(catchmentKey) Then
                catchmentresults = catchmentFlows.Item(catchmentKey)
            Else
                catchmentresults = New clsDrainRational1

            End If


            mystring = New StringBuilder

            For Each item In config.items

                ' The item code picks the cell's value. Codes 1, 3 and 4 read the upstream pit,
                ' while 27 to 29 read the downstream pit. Any unlisted code, such as 14 or 16,
                ' writes a blank, as 11 does. G17 keeps enough digits for a double to round-trip.
                Select Case CInt(Val(item.item))

                    Case 1
                        mystring.Append(pit.globalPitID)
                    Case 29
                        mystring.Append(pit1.globalPitID)
                    Case 2
                        mystring.Append(catchData.userLabel)
                    Case 3
                        mystring.Append(pit.x.ToString("G17"))
                    Case 4
                        mystring.Append(pit.y.ToString("G17"))
                    Case 27
                        mystring.Append(pit1.x.ToString("G17"))
                    Case 28
                        mystring.Append(pit1.y.ToString("G17"))
                    Case 5
                        mystring.Append(catchData.Length.ToString("G17"))
                    Case 6
                        ' The slope is scaled by 100, so 0.025 is written as 2.5.
                        mystring.Append((catchData.PolySlope * 100).ToString("G17"))
                    Case 7
                        mystring.Append(catchData.timeOfCOncentration.ToString("G17"))
                    Case 8
                        mystring.Append(catchData.area.ToString("G17"))
                    Case 9
                        mystring.Append(catchData.cFactor.ToString("G17"))
                    Case 10
                        mystring.Append(catchData.Roughness.ToString("G17"))
                    Case 11
                        mystring.Append(" ")
                    Case 12
                        mystring.Append(pit.globalPitID & "-" & pit1.globalPitID)
                    Case 13
                        mystring.Append(pipe.ch.length.ToString("G17"))
                    Case 15
                        mystring.Append(pipe.getMathSlope)
                    Case 17
                        If pipe.actualPipe IsNot Nothing Then
                            mystring.Append(pipe.actualPipe.nominalDiameter2)
                        Else
                            mystring.Append(" ")
                        End If
                    Case 18
                        If pipe.actualPipe IsNot Nothing Then
                            Dim apipe As IPipeType
                            Dim multiplierToMM As Double
                            Dim diameterMM As Double
                            apipe = pipe.actualPipe
                            ' defaultDub chooses between 1000 and 12 as the factor. With 1000, an
                            ' internal diameter of 0.3 is written as 300.
                            multiplierToMM = zdat.myDefaults.defaultDub(1000, 12)
                            diameterMM = apipe.internalDiameter3 * multiplierToMM
                            mystring.Append(diameterMM.ToString("G17"))
                        Else
                            mystring.Append(" ")
                        End If
                    Case 19
                        If pipe.actualPipe IsNot Nothing Then
                            mystring.Append(pipe.pipeFamily)
                        Else
                            mystring.Append(" ")
                        End If
                    Case 21
                        mystring.Append(pipe.globalPipeID)
                    Case 22
                        mystring.Append(pipe.flows.flow.ToString("G17"))
                    Case 23
                        mystring.Append((pipe.ds1PipeLevels.InvertLevel).ToString("G17"))
                    Case 24
                        mystring.Append((pipe.us2PipeLevels.InvertLevel).ToString("G17"))
                    Case 25
                        mystring.Append(pipe.flows.velocity.ToString("G17"))
                    Case 26


                        ' The four HGL points, x y pairs parted by spaces, fill this one column.
                        For j = 0 To 3
                            mystring.Append(pipe.flows.hgl(j).x.ToString("G17"))
                            mystring.Append(" ")
                            mystring.Append(pipe.flows.hgl(j).y.ToString("G17"))
                            If j <> 3 Then mystring.Append(" ")
                        Next

                    Case Else
                        mystring.Append(" ")

                End Select

                mystring.Append(",")

            Next

            data.Add(mystring.ToString)

        Next

        System.IO.File.WriteAllLines(exportedfilename, data.ToArray)


    End Sub

    ''' <summary>
    ''' Runs the flow calculation for the return period selected in the minor combo box.
    ''' </summary>
    Public Sub computeMinorFlows(showresults As Boolean)
        computeFlows(cboReturnPeriodMinor.text, showresults)
    End Sub

    ''' <summary>
    ''' With no rain table for this location and return period, nothing is computed and earlier
    ''' results stay. Pits must be done first because the pipe pass reads every upstream pit's entry
    ''' in catchmentFlows.
    ''' </summary>
    Public Sub computeFlows(freqOut As String, showresults As Boolean)


        Dim rain As clsRainTable00

        rain = drawingData.gauges.findGauge(cboLocation.text, freqOut)
        If rain Is Nothing Then Return

        computeRationalFlowsPits(freqOut, True, rain, showresults)
        computeRationalFlowsPipes(freqOut, rain, showresults)

    End Sub

    ''' <summary>
    ''' Runs the private per-pit calculation. When showresults is set, it then opens the inlet
    ''' results window for this return period.
    ''' </summary>
    Public Sub computeRationalFlowsPits(returnPeriod As String, createDictionary As Boolean, rain As clsRainTable00, showresults As Boolean)

        Dim bypasssNotEnded As Boolean



        computeRationalFlowsPits(returnPeriod, rain)
        If showresults Then
            writeoutinletcalcs(returnPeriod)
        End If

        bypasssNotEnded = True

        Do Until bypasssNotEnded

            computeRationFlowForPitsBypass()

        Loop

    End Sub

    ''' <summary>
    ''' Builds a table with a header row and one row for each pipe, taken from the pipe's upstream
    ''' pit, in pipe list order, so a pit that feeds several pipes appears once for each. Pits
    ''' without a catchmentFlows entry for this period are skipped.
    ''' </summary>
    Public Sub writeoutinletcalcs(returnperiod As String)

        Dim allData As List(Of clsTextList)
        Dim aLine As clsTextList
        Dim pit As clsDrainPits
        Dim catchmentKey As String
        Dim catchmentresults As clsDrainRational1
        Dim cells As String
        Dim sec As frmshowResults
        allData = New List(Of clsTextList)
        aLine = New clsTextList
        allData.Add(aLine)

        aLine.append(gettext(-9999, "Node"))
        aLine.append(gettext(-9999, "Area"))
        aLine.append(gettext(-9999, "Equiv Area"))
        aLine.append(gettext(-9999, "C"))
        aLine.append(gettext(-9999, "Tc"))
        aLine.append(gettext(-9999, "RF"))
        aLine.append(gettext(-9999, "Flow"))
        aLine.append(gettext(-9999, "Spec Flow"))
        aLine.append(gettext(-9999, "Total"))

        For Each pipe In pipes

            pit = pipe.us2Pit
            catchmentKey = createCatchmentPitKey(pit.globalPitID, returnperiod)
            If catchmentFlows.ContainsKey(catchmentKey) = False Then Continue For
            catchmentresults = catchmentFlows.Item(catchmentKey)
            aLine = New clsTextList
            allData.Add(aLine)

            ' The ID is right-aligned to eight characters, while each numeric column below is
            ' padded to twelve.
            aLine.append(Format(pit.globalPitID.ToString.PadLeft(8), ""))
            If catchmentresults.thisPitratdATA IsNot Nothing Then
                ' The numeric columns are filled only when the pit has sub-area data with an area
                ' above 0.0001, so a pit without a catchment shows just its ID.
                If catchmentresults.thisPitratdATA.Area > 0.0001 Then
                    aLine.append(Format(catchmentresults.thisPitratdATA.Area, "#####0.0000").PadLeft(12))
                    aLine.append(Format(catchmentresults.thisPitratdATA.equivArea, "#####0.0000").PadLeft(12))
                    aLine.append(Format(catchmentresults.thisPitratdATA.C, "#####0.00").PadLeft(12))
                    aLine.append(Format(catchmentresults.thisPitratdATA.Tc1_SubCat, "#####0.00").PadLeft(12))
                    aLine.append(Format(catchmentresults.thisPitratdATA.RF, "#####0.00").PadLeft(12))
                    aLine.append(Format(catchmentresults.thisPitratdATA.flow1_Q, "#####0.00").PadLeft(12))
                    aLine.append(Format(catchmentresults.thisPitratdATA.flow2_SpecifiedForPit, "#####0.00").PadLeft(12))
                    aLine.append(Format(catchmentresults.thisPitratdATA.flow99_Total, "#####0.00").PadLeft(12))
                End If
            End If
        Next

        sec = New frmshowResults

        cells = gettext(-9999, "Catchment Flow Results")
        cells = cells & " " & txtsNetworkName.text & " " & returnperiod

        sec.Text = cells

        sec.data = allData
        ' The window is modeless, so the command returns while the results stay open.
        Bricscad.ApplicationServices.Application.ShowModelessDialog(sec)

    End Sub

    Public Sub computeRationFlowForPitsBypass()

    End Sub

    ''' <summary>
    ''' Recomputes every pit's own flow for one return period from scratch. Each pit gets a new
    ''' result object, and each catchment whose globalPitID matches a pit adds its area, C factor
    ''' and time of concentration there as a sub-area. Catchments naming an unknown pit are dropped.
    ''' </summary>
    Private Sub computeRationalFlowsPits(returnPeriod As String, rain As clsRainTable00)


        Dim datablock As clsDrainRationalData
        Dim basedefaults As clsDefaultValues

        Dim thispit As clsDrainPits
        Dim rFactor As Double
        Dim aSpecifiedFlow As clsPitSpecifiedFlow0

        Dim freqLocation As Integer
        Dim catchmentKey As String
        Dim catchmentresults As clsDrainRational1

        basedefaults = zdat.myDefaults

        ' defaultDub chooses between 1000 / 360 and 1, and the result is set as every pit's
        ' rational factor.
        rFactor = basedefaults.defaultDub(1000 / 360, 1)
        ' The position of this return period in the specified-flow table is used to fetch each
        ' pit's specified flow.
        freqLocation = specifiedFlows.returnReturnPeriodSpot(returnPeriod)

        For Each pit In pits

            pit.catchmentCalcs = New clsDrainRational1

        Next

        For Each pit In pits

            pit.catchmentCalcs = New clsDrainRational1

        Next

        For Each rationalData In rationalCatchments


            If pitListByNumber.ContainsKey(rationalData.globalPitID) Then

                thispit = pitListByNumber.Item(rationalData.globalPitID)
                thispit.catchmentCalcs.pitNo = rationalData.globalPitID
                thispit.catchmentCalcs.addASubArea(rationalData.area, rationalData.cFactor, rationalData.timeOfCOncentration)
            End If

        Next

        'now adding in specified flows

        For Each pit In pits
            aSpecifiedFlow = specifiedFlows.returnSpecifiedFlow(pit.globalPitID, freqLocation)

            pit.catchmentCalcs.rationalFactor = rFactor
            pit.catchmentCalcs.pitNo = pit.globalPitID
            pit.catchmentCalcs.returnperiod = returnPeriod
            ' Each pit combines its sub-areas with the rain table and its specified flow, which
            ' may come back as Nothing for a pit without one.
            pit.catchmentCalcs.computePitFlows(rain, aSpecifiedFlow)


            catchmentKey = createCatchmentPitKey(pit.globalPitID, returnPeriod)
            ' Remove followed by Add replaces the old entry, so a rerun for the same period keeps
            ' one entry per pit.
            If catchmentFlows.ContainsKey(catchmentKey) Then
                catchmentFlows.Remove(catchmentKey)
            End If
            catchmentFlows.Add(catchmentKey, pit.catchmentCalcs)

        Next

    End Sub


    ''' <summary>
    ''' Walks the pipes from the last list index to the first. Each pipe's upstream pit result is
    ''' combined with the totals of every pipe entering that pit. Those totals are current only when
    ''' the incoming pipes sit later in the list than the pipe leaving the pit. Every upstream pit
    ''' also needs a catchmentFlows entry, or Item throws KeyNotFoundException.
    ''' </summary>
    Public Sub computeRationalFlowsPipes(returnPeriod As String, rain As clsRainTable00, showResults As Boolean)

        Dim thispit As clsDrainPits
        Dim datablock As clsDrainRationalData
        Dim catchmentResults As clsDrainRational1
        Dim catchmentKey As String

        Dim upstreamPit As clsDrainPits
        Dim upstreamresults As clsDrainRational1
        Dim pitData As clsDrainNodePipes

        For i = pipes.Count - 1 To 0 Step -1

            thispit = pipes.Item(i).us2Pit
            catchmentKey = createCatchmentPitKey(thispit.globalPitID, returnPeriod)

            If catchmentFlows.ContainsKey(catchmentKey) Then
                catchmentResults = catchmentFlows.Item(catchmentKey)
            Else
                ' A pit missing from catchmentFlows gets a new empty result stored under its key,
                ' so later pipes and exports find an entry.
                catchmentResults = New clsDrainRational1
                catchmentFlows.Add(catchmentKey, catchmentResults)
            End If


            If nodeIncomingPipeList.ContainsKey(thispit.globalPitID) Then
                pitData = nodeIncomingPipeList.Item(thispit.globalPitID)
            Else
                pitData = Nothing
            End If

            ' The call with Nothing comes before any upstream totals, and completeAddUpUpstream
            ' comes after the last of them, so these calls must keep this order.
            catchmentResults.addUpUPSTREAMforPIPES(Nothing)

            If pitData IsNot Nothing Then

                For Each pipe In pitData.incomingPipes

                    upstreamPit = pipe.us2Pit
                    catchmentKey = createCatchmentPitKey(upstreamPit.globalPitID, returnPeriod)
                    upstreamresults = catchmentFlows.Item(catchmentKey)
                    ' Each upstream total gets its pipe flow time computed before it is added to
                    ' this pit's total.
                    upstreamresults.totalOfUSPitsForPipe.computepipeflowtime()
                    catchmentResults.addUpUPSTREAMforPIPES(upstreamresults.totalOfUSPitsForPipe)
                Next

            End If

            catchmentResults.completeAddUpUpstream()
            catchmentResults.computeRainfallPipe(rain)
            catchmentResults.computePipeFlow()
            ' Only flow99_Total is copied to the pipe; the other results stay in catchmentFlows
            ' for the results window and export.
            pipes.Item(i).flows.flow = catchmentResults.totalOfUSPitsForPipe.flow99_Total
        Next

        If showResults Then
            writeoutPipecalcs(returnPeriod)
        End If


    End Sub


End Class

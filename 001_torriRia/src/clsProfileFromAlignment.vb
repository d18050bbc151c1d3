Option Compare Text
Imports Microsoft.VisualBasic.Compatibility

''' <summary>
''' Builds ground profile points (chainage, level, x, y) along one alignment from a terrain surface,
''' adds any start or end extension points, and interpolates levels between them. Slot 0 of profile
''' is never filled; points run from index 1.
''' </summary>
Public Class clsProfileFromAlignment
    Dim alignmentName As String
    Dim alNum As Integer
    Dim existingProfile As clsMyProfile
    Dim startChain As Double
    Dim endChain As Double
    Dim currentPosition As Integer
    Dim finalposition As Integer
    Public surfaceNameToUse As String
    'this will be setup in the set alignment name
    Dim profile() As modStructures.profileType
    '01) Read in the data either by autocad or my own profiler
    Public Function getLevel(ByVal chainage As Double, ByRef level As Double) As Boolean
        'check each segment in turn
        For j = 1 To UBound(profile) - 1
            ' Needs profile sorted by ascending chainage. The first segment that holds the
            ' chainage wins, and the 0.001 tolerance lets a chainage just past a segment end still
            ' match. With fewer than two points the loop never runs, so False is returned.
            If modStandardRoutines.inBetweenWithTolerance(chainage, profile(j).chainage, profile(j + 1).chainage, 0.001) = True Then
                'get the level
                myUtility.RoadPtsInterpolate(profile(j).chainage, profile(j).level, profile(j + 1).chainage, profile(j + 1).level, chainage, level)
                Return True
            End If
        Next j
        ' chainage not in this aalignment
        Return False
    End Function
    Public Sub returnJustProfilePoints(ByRef finalProfile() As modStructures.profileType)
        ' The caller gets a copy of the whole array, including the unused slot 0.
        finalProfile = VB6.CopyArray(profile)
    End Sub
    ''' <summary>
    ''' Looks up the alignment and surface by name. A non-blank surfaceNameToUse replaces
    ''' surfaceName. If no plain surface is found, the name is tried as a mega surface list.
    ''' </summary>
    Public Sub setALignmentName(ByRef name As String, ByVal surfaceName As String)
        ' this uses the name as the key to the alignment name
        Dim PVI As clsMYPVI
        'check that this is a valid alignment name
        Dim pline As New clsIgnoreObjectModify
        ' Set before the lookup so the watch file name below uses it.
        alignmentName = name
        alNum = myalign.findAlignment(alignmentName)
        ' An unknown alignment leaves profile as it was from any earlier call.
        If alNum = 0 Then
            ' this is not a valid name return
            pline.resetIgnoreSetting()
            Exit Sub
        End If
        ' this is a valid alignment
        ' also need to read in the surface needed.
        Dim surfaceNum As Integer
        surfaceNum = zdat.mysurface.findSurface(surfaceName)
        ' get the surface from the relationship
        If Trim(surfaceNameToUse) <> "" Then
            surfaceNum = zdat.mysurface.findSurface(surfaceNameToUse)
            surfaceName = surfaceNameToUse
        End If
        Dim useMegaSurface As Boolean
        Dim surs As List(Of String)
        Dim mySuperSurface As clsSuperSurfaceMerge1
        ' A surface number of zero or less means no plain surface; fall back to the mega surface
        ' list under the same name.
        If surfaceNum <= 0 Then
            ' we may have a mega surface
            surs = New List(Of String)
            checkIfMegaSurfaceIsNothing()
            zdat.MegaSurface.returnTheList(surfaceName, surs)
            If surs.Count > 0 Then
                useMegaSurface = True
                mySuperSurface = New clsSuperSurfaceMerge1
            Else
                ' exit
                surfaceNum = 0
                pline.resetIgnoreSetting()
                ' Reset to slot 0 only, so getLevel returns False for every chainage.
                ReDim profile(0)
                Exit Sub
            End If
        End If
        existingProfile = New clsMyProfile

        existingProfile.computeProfile(alNum, surfaceNum, useMegaSurface, surs)
        ' One extra slot because index 0 stays unused.
        ReDim profile(existingProfile.PVIs.Count)
        Dim j As Integer = 0
        ' need to extract the baseLine between the start and the end of the station
        Dim startAlignStation As Double
        Dim endAlignStation As Double
        startAlignStation = myalign.startingStation(alNum)
        endAlignStation = myalign.endingStation(alNum)
        For Each PVI In existingProfile.PVIs

            ' Only PVIs inside the alignment's station range are kept. The array is then trimmed
            ' to the kept count.
            If PVI.station >= startAlignStation And PVI.station <= endAlignStation Then
                j = j + 1
                With profile(j)
                    .chainage = PVI.station
                    .level = PVI.elevation
                    .offset = 0
                    Dim rubbish As Double
                    myalign.pointLocation(alNum, .chainage, 0, .x, .y, rubbish)
                End With
            End If
        Next PVI
        ReDim Preserve profile(j)
        'then add in the end of Line x,y -- found from the base line.
        Dim EndX, EndY As Double
        Dim h As Double
        Dim rubb As Double
        myalign.pointLocation(alNum, myalign.endingStation(alNum), 0, EndY, EndX, rubb)

        ' The end-of-alignment point is added only when getHeight raises no error and returns more
        ' than -1.0E+29; lower values are taken as no surface there. If a PVI already sits on the
        ' ending station, that station appears twice.
        On Error Resume Next
        h = zdat.mysurface.getHeight(surfaceNum, EndY, EndX)
        If Err.Number = 0 Then
            If h > -1.0E+29 Then
                j = j + 1
                ReDim Preserve profile(j)
                With profile(j)
                    .chainage = myalign.endingStation(alNum)
                    .offset = 0
                    .x = EndY
                    .y = EndX
                    .level = h
                End With
            End If
        Else
            Err.Clear()
        End If
        On Error GoTo 0
        ' 010) Clean up Data
        existingProfile.delete()
        ReDim Preserve profile(j)
        '-- set the extension
        Dim startChainagePlotting() As modStructures.profileType
        Dim endChainagePlotting() As modStructures.profileType
        ReDim startChainagePlotting(0)
        ReDim endChainagePlotting(0)
        ' Both extension arrays start with slot 0 only. They stay that way unless the extension
        ' settings exist and the matching flag is on.
        If Not profileExtendPlotting Is Nothing Then
            If profileExtendPlotting.useStartExtension = True Then
                profileExtendPlotting.computeStartProfile(surfaceName, startChainagePlotting)
            End If
            If profileExtendPlotting.useEndExtension = True Then
                profileExtendPlotting.computeEndProfile(surfaceName, endChainagePlotting)
            End If
        End If

        Dim start As Integer
        Dim fin As Integer
        ' A sum above 0 means at least one extension returned points.
        If UBound(startChainagePlotting) + UBound(endChainagePlotting) > 0 Then
            'Need to insert these into the arrray
            start = UBound(profile)
            ' Example: 12 profile points plus 3 start and 2 end points gives fin = 17, with new
            ' points at 13 to 17. The sort after the two loops puts them back in chainage order,
            ' which getLevel relies on.
            fin = start + UBound(startChainagePlotting) + UBound(endChainagePlotting)
            j = start
            ReDim Preserve profile(fin)
            For i = 1 To UBound(startChainagePlotting)
                j = j + 1
                profile(j) = startChainagePlotting(i)
            Next i
            For i = 1 To UBound(endChainagePlotting)
                j = j + 1
                profile(j) = endChainagePlotting(i)
            Next i
            ' now sort the profile again as there will be some extra points
            pbsort(profile, UBound(profile))

        End If

        ' Debug output: one line per point, with chainage and level each formatted to width 10 and
        ' 3 decimals. Any earlier file for the same alignment name is overwritten.
        If zdat.watchIsOn = True Then
            Dim seq As List(Of String)
            Dim fName As String
            seq = New List(Of String)
            fName = zdat.filePaths.tempDirectory + "c3dProf-" + alignmentName + ".txt"
            For i = 1 To j
                printLine1(seq, myUtility.fPbFormat(profile(i).chainage, 10, 3) + myUtility.fPbFormat(profile(i).level, 10, 3))
            Next i
            IO.File.WriteAllLines(fName, seq.ToArray)
        End If
        ' Reached here and at both early exits above, so the ignore setting is reset on every path
        ' through this overload.
        pline.resetIgnoreSetting()
    End Sub
    ''' <summary>
    ''' Builds the profile from alignment and surface objects. Either one being Nothing leaves
    ''' profile unchanged. Any extension takes its levels from the surface named in surfaceNameToUse.
    ''' </summary>
    Public Sub setALignmentName(ByVal ardAlignment As clsMyAlignment, ByVal ardsurface As clsDelaunay, ByVal isDriveway As Boolean)
        ' this uses the name as the key to the alignment name
        Dim PVI As clsMYPVI
        Dim ab As New clsMYAlignments
        'check that this is a valid alignment name
        Dim pline As New clsIgnoreObjectModify
        If ardAlignment Is Nothing Then
            ' this is not a valid name return
            Exit Sub
        End If
        If ardsurface Is Nothing Then
            Exit Sub
        End If

        existingProfile = New clsMyProfile

        existingProfile.computeProfile(ardAlignment, ardsurface, isDriveway)
        ReDim profile(existingProfile.PVIs.Count)
        Dim j As Integer = 0

        ' Every PVI is kept here; there is no station range filter as in the name overload.
        For Each PVI In existingProfile.PVIs

            j = j + 1
            With profile(j)
                .chainage = PVI.station
                .level = PVI.elevation
                .offset = 0
                Dim rubbish As Double
                ab.pointLocation(ardAlignment, .chainage, 0, .x, .y, rubbish)
            End With

        Next PVI

        'then add in the end of Line x,y -- found from the base line.
        Dim EndX, EndY As Double
        Dim h As Double
        Dim rubb As Double


        ab.pointLocation(ardAlignment, ardAlignment.endingStation, 0, EndY, EndX, rubb)

        ' Same end-point rule as the name overload: no error and a height above -1.0E+29.
        On Error Resume Next
        h = zdat.mysurface.getHeight(ardsurface, EndY, EndX)
        If Err.Number = 0 Then
            If h > -1.0E+29 Then
                j = j + 1
                ReDim Preserve profile(j)
                With profile(j)
                    .chainage = ardAlignment.endingStation
                    .offset = 0
                    .x = EndY
                    .y = EndX
                    .level = h
                End With
            End If
        Else
            Err.Clear()
        End If
        On Error GoTo 0
        ' 010) Clean up Data
        existingProfile.delete()
        ReDim Preserve profile(j)
        '-- set the extension
        Dim surfaceName As String = surfaceNameToUse
        Dim startChainagePlotting() As modStructures.profileType
        Dim endChainagePlotting() As modStructures.profileType
        ReDim startChainagePlotting(0)
        ReDim endChainagePlotting(0)
        If Not profileExtendPlotting Is Nothing Then
            If profileExtendPlotting.useStartExtension = True Then
                profileExtendPlotting.computeStartProfile(surfaceName, startChainagePlotting)
            End If
            If profileExtendPlotting.useEndExtension = True Then
                profileExtendPlotting.computeEndProfile(surfaceName, endChainagePlotting)
            End If
        End If

        Dim start As Integer
        Dim fin As Integer
        If UBound(startChainagePlotting) + UBound(endChainagePlotting) > 0 Then
            'Need to insert these into the arrray
            start = UBound(profile)
            fin = start + UBound(startChainagePlotting) + UBound(endChainagePlotting)
            j = start
            ReDim Preserve profile(fin)
            For i = 1 To UBound(startChainagePlotting)
                j = j + 1
                profile(j) = startChainagePlotting(i)
            Next i
            For i = 1 To UBound(endChainagePlotting)
                j = j + 1
                profile(j) = endChainagePlotting(i)
            Next i
            ' now sort the profile again as there will be some extra points
            pbsort(profile, UBound(profile))

        End If

        If zdat.watchIsOn = True Then
            Dim seq As List(Of String)
            Dim fName As String
            seq = New List(Of String)
            fName = zdat.filePaths.tempDirectory + "c3dProf-" + alignmentName + ".txt"
            For i = 1 To j
                printLine1(seq, myUtility.fPbFormat(profile(i).chainage, 10, 3) + myUtility.fPbFormat(profile(i).level, 10, 3))
            Next i
            IO.File.WriteAllLines(fName, seq.ToArray)
        End If
        pline.resetIgnoreSetting()
    End Sub
    ''' <summary>
    ''' Builds the profile from an alignment object and a surface name. A blank or unknown surface
    ''' name leaves profile unchanged.
    ''' </summary>
    Public Sub setALignmentName(ByVal ardAlignment As clsMyAlignment, ByVal surface As String)
        ' this uses the name as the key to the alignment name
        Dim PVI As clsMYPVI
        Dim AB As New clsMYAlignments
        'check that this is a valid alignment name
        Dim pline As New clsIgnoreObjectModify
        If ardAlignment Is Nothing Then
            ' this is not a valid name return
            Exit Sub
        End If
        If Trim(surface) = "" Then
            Exit Sub
        End If
        Dim surfaceNum As Integer
        surfaceNum = zdat.mysurface.findSurface(surface)
        If surfaceNum = 0 Then
            Exit Sub
        End If


        existingProfile = New clsMyProfile

        ' The profile is computed from a one-surface list.
        Dim surfaces As New List(Of String)
        surfaces.Add(surface)
        existingProfile.computeProfile(ardAlignment, surfaces)
        ReDim profile(existingProfile.PVIs.Count)
        Dim j As Integer = 0

        For Each PVI In existingProfile.PVIs

            j = j + 1
            With profile(j)
                .chainage = PVI.station
                .level = PVI.elevation
                .offset = 0
                Dim rubbish As Double
                AB.pointLocation(ardAlignment, .chainage, 0, .x, .y, rubbish)
            End With

        Next PVI

        'then add in the end of Line x,y -- found from the base line.
        Dim EndX, EndY As Double
        Dim h As Double
        Dim rubb As Double


        AB.pointLocation(ardAlignment, ardAlignment.endingStation, 0, EndY, EndX, rubb)


        ' Same end-point rule: no error and a height above -1.0E+29.
        On Error Resume Next
        h = zdat.mysurface.getHeight(surfaceNum, EndY, EndX)
        If Err.Number = 0 Then
            If h > -1.0E+29 Then
                j = j + 1
                ReDim Preserve profile(j)
                With profile(j)
                    .chainage = ardAlignment.endingStation
                    .offset = 0
                    .x = EndY
                    .y = EndX
                    .level = h
                End With
            End If
        Else
            Err.Clear()
        End If
        On Error GoTo 0
        ' 010) Clean up Data
        existingProfile.delete()
        ReDim Preserve profile(j)
        '-- set the extension
        Dim surfaceName As String = surface
        Dim startChainagePlotting() As modStructures.profileType
        Dim endChainagePlotting() As modStructures.profileType
        ReDim startChainagePlotting(0)
        ReDim endChainagePlotting(0)
        If Not profileExtendPlotting Is Nothing Then
            If profileExtendPlotting.useStartExtension = True Then
                profileExtendPlotting.computeStartProfile(surfaceName, startChainagePlotting)
            End If
            If profileExtendPlotting.useEndExtension = True Then
                profileExtendPlotting.computeEndProfile(surfaceName, endChainagePlotting)
            End If
        End If

        Dim start As Integer
        Dim fin As Integer
        If UBound(startChainagePlotting) + UBound(endChainagePlotting) > 0 Then
            'Need to insert these into the arrray
            start = UBound(profile)
            fin = start + UBound(startChainagePlotting) + UBound(endChainagePlotting)
            j = start
            ReDim Preserve profile(fin)
            For i = 1 To UBound(startChainagePlotting)
                j = j + 1
                profile(j) = startChainagePlotting(i)
            Next i
            For i = 1 To UBound(endChainagePlotting)
                j = j + 1
                profile(j) = endChainagePlotting(i)
            Next i
            ' now sort the profile again as there will be some extra points
            pbsort(profile, UBound(profile))

        End If

        If zdat.watchIsOn = True Then
            Dim seq As List(Of String)
            Dim fName As String
            seq = New List(Of String)
            fName = zdat.filePaths.tempDirectory + "c3dProf-" + alignmentName + ".txt"
            For i = 1 To j
                printLine1(seq, myUtility.fPbFormat(profile(i).chainage, 10, 3) + myUtility.fPbFormat(profile(i).level, 10, 3))
            Next i
            IO.File.WriteAllLines(fName, seq.ToArray)
        End If
        pline.resetIgnoreSetting()
    End Sub
    ''' <summary>
    ''' Shell-style sort on chainage, ascending, over rows minRow to MaxRow. With the default minRow
    ''' of 1, slot 0 is not touched. Equal chainages may change order.
    ''' </summary>
    Private Sub pbsort(ByRef SortArray() As modStructures.profileType, ByVal MaxRow As Integer, Optional ByVal minRow As Integer = 1)
        Dim Gap As Integer
        Dim Switch As Integer
        Dim Temp As modStructures.profileType
        Dim Row As Integer
        Dim LastRow As Integer
        ' Start with half the number of array.
        Gap = (MaxRow - minRow + 1) \ 2
        Do Until Gap < 1
            ' Loop until gap smaller than 1
            LastRow = MaxRow - Gap
            Do
                Switch = 0
                ' Loop through the rows.
                For Row = minRow To LastRow
                    ' First row to table before last row - gap.
                    ' Switch elements if out of order.
                    If SortArray(Row).chainage > SortArray(Row + Gap).chainage Then
                        Temp = SortArray(Row)
                        SortArray(Row) = SortArray(Row + Gap)
                        SortArray(Row + Gap) = Temp
                        ' The last swap row marks where the next pass at this gap can stop,
                        ' because rows after it are already ordered.
                        Switch = Row
                        ' Save last switch made.
                    End If
                Next Row
                ' Sort the hall again until no switches
                LastRow = Switch - Gap
            Loop Until Switch = 0
            ' Sort done, divide Gap by 2 and loop again.
            Gap = Gap \ 2
        Loop
    End Sub
    ''' <summary>
    ''' Starts with slot 0 only, so getLevel returns False before any alignment is set.
    ''' </summary>
    Public Sub New()
        ReDim profile(0)
    End Sub
End Class

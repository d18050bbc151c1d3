Option Compare Text
Option Explicit On
Imports torriRia.modEnums

''' <summary>
''' One branch of a network. pits run from d/s at index 0 to u/s, and each pipe joins neighbouring
''' pits. A pit whose isPlaceHolder is "1" shares its global number with a pit registered in the
''' network's pitListByNumber.
''' </summary>
Public Class clsDrainBranch0
    Public branchNumber As Integer
    Public polylineID As String
    Public ParentNetwork As clsDrainBranchingNetwork1NOGOOD


    Public pits As List(Of clsDrainPitOnBranch)
    Public pipes As List(Of clsDrainPipeOnBranch)

    Public branchAlignment As clsMyAlignment

    Public profilePVIsDStoUS As List(Of clsMYPVI)   'these represent the profile of the branch d/s to u/s
    Public profileSurface As String, surfaceDate As String
    ''' <summary>
    ''' Cursor into profilePVIsDStoUS, shared by storepipeprofiles and interpolatePVI.
    ''' </summary>
    Private lastPVILocation As Integer

    ''' <summary>
    ''' Splits a pipe at (x, y) by inserting an IP and a pit there. The original pipe becomes the
    ''' d/s part and a new pipe the u/s part. The network and branch files are saved and pipe
    ''' profiles rebuilt at the end.
    ''' </summary>
    Public Sub splitpipe(ByVal pipe As clsDrainPipeOnBranch, ByVal chainage As Double, ByVal x As Double, ByVal y As Double)
        Dim lineCount As Integer
        Dim ipCount As Integer
        Dim ipNumber As Integer
        Dim alignment As clsMyAlignment = pipe.branch.branchAlignment
        Dim offset As Double

        alignment.findNearestIP(x, y, ipCount)
        Dim errormessage As String
        Dim ipx As Double, ipy As Double

        'find point on alignment
        alignment.returnIP(ipCount, ipx, ipy)

        'maybe point is already on alignment. check this
        If Math.Abs(ipx - x) < 0.001 And Math.Abs(ipy - y) < 0.001 Then
            ' A split is refused when the point lies within 0.001 in both x and y of the nearest
            ' IP, since that vertex already exists in the alignment.
            errormessage = "Error. Point being added already in the alignment"
            MsgBox(errormessage, MsgBoxStyle.OkOnly, "Civil Site Design")
            Exit Sub
        End If

        alignment.findNearestIP(pipe.dsPitObject1.x, pipe.dsPitObject1.y, ipCount)

        ' The new IP goes right after the IP nearest the pipe's d/s pit.
        ipCount += 1    'we go past the first point of the pipe, hence the + 1.

        alignment.insertIP(ipCount, x, y, 0.0#, 0.0#, 0.0#, -1)
        'find ip counter of the new point
        alignment.returnIP(ipCount, ipNumber)

        'add ip counter of this new point
        Dim newLocalPitIPTPid As String
        newLocalPitIPTPid = CStr(ipNumber)

        ' The alignment is rebuilt before checkOffsetSeg, so the chainage and offset found for the
        ' point refer to the geometry that now includes the new IP.
        alignment.makeAlign(lineCount)
        alignment.expandAlign()

        'store d/s point on the pipe (this is the point we are adding and should already be found
        'get offset
        alignment.checkOffsetSeg(x, y, chainage, offset)

        'add pit on branch to list
        Dim apit As New clsDrainPitOnBranch
        apit.x = x
        apit.y = y
        apit.globalPitNumber = ParentNetwork.getNextPitNumber()
        apit.chainage = chainage
        apit.branch = Me
        apit.pitGeometryMarker = pitPointTypes.geometryPoint
        apit.isPlaceHolder = "0"
        apit.localLinePitIPTPid = newLocalPitIPTPid
        pits.Add(apit)

        'now initialise a new pit for the u/s pipe
        Dim usInvert As Double = 0.0#
        Dim startingLevel As Boolean = False

        startingLevel = False

        ' A pipe with no hydraulic object gets no clone and no invert interpolation below; only
        ' its pits and geometry are split.
        If pipe.pipeObject Is Nothing Then
            startingLevel = True
        End If

        Dim newUSPit As clsDrainPitOnBranch, newPipe As clsDrainPipeOnBranch
        newUSPit = pipe.usPitObject2

        newPipe = New clsDrainPipeOnBranch
        newPipe.globalPipeNumber = ParentNetwork.getNextPipeNumber()
        newPipe.dsPitObject1 = apit
        newPipe.usPitObject2 = newUSPit
        newPipe.dsChainageOnBranch1 = chainage
        newPipe.usChainageOnBranch2 = pipe.usChainageOnBranch2
        newPipe.numberOfPipes = pipe.numberOfPipes
        newPipe.pipeLength = pipe.usChainageOnBranch2 - chainage

        If startingLevel = False Then
            ' Only the SWMM and EPANET pipe types are copied, and the copy takes the new global
            ' pipe number as its pipe ID. For any other FID, newPipe.pipeObject remains Nothing.
            Select Case pipe.pipeObject.FID()
                Case "PIPESWMM"
                    newPipe.pipeObject = New clsDrainSWMMPipe

                    Dim swmmpipe As clsDrainSWMMPipe = pipe.pipeObject
                    swmmpipe.clone(newPipe.pipeObject)
                    newPipe.pipeObject.pipeID = newPipe.globalPipeNumber

                Case "PIPEEPA"
                    newPipe.pipeObject = New clsDrainepaNETPipe

                    Dim epaPipe As clsDrainepaNETPipe = pipe.pipeObject
                    epaPipe.clone(newPipe.pipeObject)
                    newPipe.pipeObject.pipeID = newPipe.globalPipeNumber

            End Select
        End If


        'we now need to change the statistics of the original pipe
        'name of the number of pipes is not changed. The model can handle this.
        'alternately we can change composite pipes data here
        pipe.usPitObject2 = apit
        ' The original pipe keeps its d/s pit and now ends at the new pit. The new pipe covers the
        ' rest, up to the old u/s pit. These fields must change before pipeindex runs below.
        pipe.USglobalPitNumber2 = apit.globalPitNumber
        pipe.usChainageOnBranch2 = chainage
        pipe.pipeLength = chainage - pipe.dsChainageOnBranch1

        'add pipe. the indexing is different here
        Dim pipeIndexD As Integer


        'add pipe to list. If it returns a value of -1 then error
        pipeIndexD = pipeindex(pipe)

        If pipeIndexD >= 0 Then
            pipes.Insert(pipeIndexD + 1, newPipe)
        End If

        assignChainagesToPits()

        'using the new pit, obtain the new pipe length
        Dim NewLength As Double

        NewLength = pipe.pipeLength + newPipe.pipeLength

        'interpolate invert
        If startingLevel = False Then
            usInvert = myUtility.RoadPtsInterpolate(pipe.dsChainageOnBranch1, pipe.pipeObject.dsInvertLevel1, newPipe.usChainageOnBranch2, pipe.pipeObject.usInvertLevel2, chainage)
        End If
        'now set new invert. First set US invert of the original pipe to the newly interpolated value
        If startingLevel = False Then

            pipe.pipeObject.usInvertLevel2 = usInvert
            newPipe.pipeObject.dsInvertLevel1 = usInvert

        End If


        'add d/s and u/s pit connectors
        newPipe.dsglobalPitNumber1 = newPipe.dsPitObject1.globalPitNumber
        newPipe.USglobalPitNumber2 = newPipe.usPitObject2.globalPitNumber

        'save the network 
        ParentNetwork.save()


        'save branch information
        save()

        'set the branch pit profile lengths
        storepipeprofiles()


    End Sub

    ''' <summary>
    ''' Pit positions and chainages are recomputed from the alignment using each pit's local id, so
    ''' pits follow alignment edits.
    ''' </summary>
    Public Sub assignChainagesToPits()
        'pit-s,pipes not assigned chainages.
        'here we assign the chainages to pits
        Dim localpitNumber As Integer
        Dim x As Double, y As Double, chainage As Double

        'now setup IP - TP - IP cases

        For Each pit As clsDrainPitOnBranch In pits
            ' Arc pits carry ids "n-B" at the arc start and "n-A" at the arc end, as written by
            ' createpitsfromAlignment. The suffix is passed on with the IP counter.
            If InStr(pit.localLinePitIPTPid, "-") > 0 Then
                Dim splitstring() As String = Split(pit.localLinePitIPTPid, "-")

                localpitNumber = Val(splitstring(0))


                branchAlignment.getChainageForIPCounterTP(localpitNumber, x, y, chainage, splitstring(1))
                'now assign  values for the pit chainage and x,y coordinates
                pit.chainage = chainage
                pit.x = x
                pit.y = y

            Else
                ' Val reads only the leading number and gives 0 when there is none.
                localpitNumber = Val(pit.localLinePitIPTPid)

                branchAlignment.getChainageForIPCounterForPitOnIP(localpitNumber, x, y, chainage)
                'now assign  values for the pit chainage and x,y coordinates
                pit.chainage = chainage
                pit.x = x
                pit.y = y
            End If

        Next

    End Sub


    ''' <summary>
    ''' Matches on the u/s pit number only; the first match in list order is returned.
    ''' </summary>
    Public Function pipeindex(ByVal pipe As clsDrainPipeOnBranch) As Integer

        For count = 0 To pipes.Count - 1 Step 1
            If pipes(count).USglobalPitNumber2 = pipe.USglobalPitNumber2 Then
                Return count
            End If
        Next

        Return -1

    End Function

    Public Function isLastPit(ByVal globalPitNumber As Integer) As Boolean
        Dim lastPit As Integer


        ' pits must not be empty, or the index here is -1.
        lastPit = pits.Count - 1

        If pits(lastPit).globalPitNumber = globalPitNumber Then
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Each pit's chainage is set from the alignment before the pipes read it. New pits and pipes
    ''' are appended at the end of the lists, not in chainage order.
    ''' </summary>
    Public Sub addSplitPitsAndPipes(ByRef newpits As List(Of clsDrainPitOnBranch), ByRef newpipes As List(Of clsDrainPipeOnBranch))
        Dim offset As Double

        For Each newpit As clsDrainPitOnBranch In newpits
            newpit.branch = Me
            branchAlignment.checkOffsetSeg(newpit.x, newpit.y, newpit.chainage, offset)
            pits.Add(newpit)
        Next

        For Each newpipe As clsDrainPipeOnBranch In newpipes
            newpipe.branch = Me
            pipes.Add(newpipe)
            newpipe.dsChainageOnBranch1 = newpipe.dsPitObject1.chainage
            newpipe.usChainageOnBranch2 = newpipe.usPitObject2.chainage
        Next


    End Sub


    ''' <summary>
    ''' Trims the branch to the alignment's end station and returns the cut items through the ByRef
    ''' lists for the network collections.
    ''' </summary>
    Public Sub removePitsPipesOutsideAlignment(ByRef oldpits As List(Of clsDrainPitOnBranch), ByRef oldpipes As List(Of clsDrainPipeOnBranch))
        Dim pitList As New List(Of clsDrainPitOnBranch)
        Dim pipeList As New List(Of clsDrainPipeOnBranch)

        'change list stored at end
        Dim endStation As Double
        endStation = branchAlignment.endingStation

        'first get the l/s of all pits whose l/s > end-of-station.
        'then, delete them in another loop
        For Each pit In pits
            ' The 0.0001 margin also catches a pit that sits on the end station after rounding.
            ' For example, with endStation 100.0 a pit at 99.99995 is collected. The pipe test
            ' below uses the opposite margin, so a pipe ending at 100.00005 stays.
            If pit.chainage + 0.0001 > endStation Then
                pitList.Add(pit)
            End If
        Next

        'delete all but one of the pits in the pitlist
        For count = 1 To pitList.Count - 1
            pits.Remove(pitList(count))
        Next

        'sort out the first pit in the pitList as the pit needs to be placeholder
        Dim lpit As clsDrainPitOnBranch
        lpit = pitList(0)
        ' The copy keeps only the global number and coordinates; every other field keeps its
        ' default.
        pitList(0) = New clsDrainPitOnBranch
        With pitList(0)
            .globalPitNumber = lpit.globalPitNumber
            .isPlaceHolder = "1"
            .x = lpit.x
            .y = lpit.y
        End With
        'hence, only one pit is returned and it needs to have the same global pit number.
        'this return pit will be eventually added as a branch pit in the main pits collection
        'of the network.


        For Each pipe In pipes
            If pipe.usChainageOnBranch2 > endStation + 0.0001 Then
                pipeList.Add(pipe)
            End If
        Next

        For Each apipe In pipeList
            pipes.Remove(apipe)
        Next


        'return items for adding to the global collections
        oldpits = pitList
        oldpipes = pipeList

    End Sub


    Public Function findPipe(ByVal dsIPCount As Integer, usIPCount As Integer) As clsDrainPipeOnBranch
        For Each thePipe In pipes
            ' Both end pits need plain numeric ids, because CDbl does not accept the arc-end form
            ' "n-B" or "n-A".
            If CDbl(thePipe.dsPitObject1.localLinePitIPTPid) = dsIPCount Then
                If CDbl(thePipe.usPitObject2.localLinePitIPTPid) = usIPCount Then
                    Return thePipe
                End If
            End If
        Next

        Return Nothing

    End Function


    Public Function findPipe(ByVal x As Double, ByVal y As Double, ByRef tempoffset As Double, ByRef chain As Double) As clsDrainPipeOnBranch
        Dim pt As New Teigha.Geometry.Point3d(x, y, 0.0#)
        Return findPipe(pt, tempoffset, chain)
    End Function

    Public Function findPipe(ByVal pt As Teigha.Geometry.Point3d, ByRef tempoffset As Double, ByRef chain As Double) As clsDrainPipeOnBranch
        Dim offset As Double 'find boundary box


        ' The bounding-box test, with a 1.0 margin, skips the offset calculation for points
        ' clearly away from this branch.
        If Not branchAlignment.inBoundingBox(pt, 1.0#) Then
            GoTo finish
        End If

        'find offset and the precise chainage
        If branchAlignment.checkOffsetSeg(pt.X, pt.Y, chain, offset) Then
            tempoffset = Math.Abs(offset)

            'get pit or pipe
            For Each thePipe In pipes
                ' The first pipe in list order whose range holds the chainage wins. A point at a
                ' shared pit, within 0.001, returns the earlier pipe.
                If inBetweenWithTolerance(chain, thePipe.dsChainageOnBranch1, thePipe.usChainageOnBranch2, tolerance:=0.001) = True Then
                    Return thePipe
                End If
            Next

            GoTo finish

        End If

finish:
        ' A miss reports an offset of 1.0E+30, so a caller that keeps the smallest offset across
        ' branches never picks this branch.
        tempoffset = 1.0E+30
        Return Nothing

    End Function

    Public Sub saveAlignment()
        ' A GUID is created only when none is stored, so an alignment keeps its GUID across saves.
        If Trim(branchAlignment.GUIDAL) = "" Then
            branchAlignment.GUIDAL = createAlignmentGUID()
        End If

        'set alignment id
        branchAlignment.alignid = 99999999

        ' The file is named after the polyline ID, with the .ALIGN extension, inside the network
        ' folder.
        branchAlignment.saveAlignment(pbFixed(ParentNetwork.networkFolder) & polylineID & ".ALIGN", False)
    End Sub

    Public Function isMainBranch() As Boolean

        If ParentNetwork.mainBranchNumber = branchNumber Then
            Return True
        Else
            Return False
        End If

    End Function


    Public Function isFirstPitFromAlignment(ByVal ipCounter As Integer) As Boolean
        ' The Integer-to-String comparison converts the id to a number, so the first pit must
        ' carry a plain numeric id. pits must not be empty.
        If ipCounter = pits(0).localLinePitIPTPid Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function isFirstPitFromPits(ByVal globalPitNumber As Integer) As Boolean
        If globalPitNumber = pits(0).globalPitNumber Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function secondPitHasBranches() As Boolean
        Dim sPNum As Integer
        ' Needs at least two pits. A node counts as branched only when more than one pipe enters
        ' it.
        sPNum = pits(1).globalPitNumber
        If ParentNetwork.nodeIncomingPipeList.ContainsKey(sPNum) = False Then
            Return False
        Else
            Dim dNI As clsDrainPipeUSatNode, noincoming As Integer

            'The value of the dictionary is the object
            dNI = ParentNetwork.nodeIncomingPipeList(sPNum)
            noincoming = dNI.incomingPipes.Count
            If noincoming > 1 Then
                Return True ' sNum has branches
            End If

            Return False
        End If




    End Function


    Public Function twoPits() As Boolean
        If pits.Count <= 2 Then
            Return True

        End If

        Return False

    End Function


    Public Function canDelete(ByVal ipCounter As Integer) As Boolean
        'If we are deleting this branch along the main alignment and this is the first pit we cannot delete as long as
        'it has branches
        If ParentNetwork.userType = "brPipesWaterNetwork" Then

        Else


            ' Pits in water networks can always be deleted. Otherwise only the first pit of the
            ' main branch is blocked, and only while the second pit has more than one incoming
            ' pipe.
            If isMainBranch() Then
                If isFirstPitFromAlignment(ipCounter) Then
                    If secondPitHasBranches() Then
                        Return False    'cannot delete as first pit and there are branches to the second pit
                    End If
                End If
            End If
        End If
        Return True

    End Function


    Public Sub deletePitOnBranch(ByVal ipCounter As Integer)
        'based on ipcount (which is currently unique), delete pit
        'For ibs, twp3, twp4 ipcounter is unique.
        'If it is unique for others use of input of ipcounter * trailing 100 will bring us back to original

        Dim apit As clsDrainPitOnBranch = Nothing


        For Each opit As clsDrainPitOnBranch In pits
            ' Val reads only the leading digits, so arc-end ids such as "3-B" and "3-A" also match
            ' ipCounter 3. The loop stops at the first match in list order.
            If Val(opit.localLinePitIPTPid) = ipCounter Then
                apit = opit
                Exit For
            End If
        Next

        If apit IsNot Nothing Then
            'remove pit from list of pits
            'amend d/s pipe changing d/s chainage and d/s pit global number
            pits.Remove(apit)
        Else
            GoTo nextstep
        End If


nextstep:

        'delete pipes connected to pit
        Dim pipeList As New List(Of clsDrainPipeOnBranch)
        ' An inner pit touches two pipes and an end pit touches one, so the search stops after
        ' two. The Else branch below needs two entries, so a pit with no connected pipe ends in an
        ' index error there.
        For Each pipe As clsDrainPipeOnBranch In pipes
            If Val(pipe.dsPitObject1.localLinePitIPTPid) = ipCounter Or Val(pipe.usPitObject2.localLinePitIPTPid) = ipCounter Then
                pipeList.Add(pipe)
                If pipeList.Count = 2 Then
                    Exit For
                End If
            End If
        Next

        'remove pipes from list.
        If pipeList.Count = 1 Then
            'deleting end pipe
            pipes.Remove(pipeList(0))
        Else
            'deleting pipes between two others
            pipes.Remove(pipeList(1))
            ' The first pipe found is extended to the u/s pit of the removed one. Its chainages
            ' and length are left as they were; amendPipeChainagesAndLengths rebuilds them from
            ' the pit objects.
            pipeList(0).USglobalPitNumber2 = pipeList(1).USglobalPitNumber2
            pipeList(0).usPitObject2 = pipeList(1).usPitObject2
        End If
    End Sub

    Public Sub movepit(ByVal newx As Double, ByVal newy As Double, ByVal ipCounter As Integer)
        'based on ipcount obtain pit number. Then for all other pits, fix all pits with this number
        'recall that a pit is first stored in the branch pit list, then in the network pit list
        'we need to work on the actual object in the network pit list
        Dim pitNumber As Integer = 0
        'move pit
        For Each pt As clsDrainPitOnBranch In pits
            ' pitNumber stays 0 if no pit has this id, and then only pits numbered 0 are examined.
            If pt.localLinePitIPTPid = ipCounter Then
                pitNumber = pt.globalPitNumber
                Exit For
            End If
        Next

        For Each thept In pits
            If thept.globalPitNumber = pitNumber Then
                ' Only placeholder entries are moved here. Pits that are not placeholders keep
                ' their coordinates.
                If thept.isPlaceHolder = "1" Then
                    thept.x = newx
                    thept.y = newy

                    ParentNetwork.fixCommonCoords(pitNumber, newx, newy)
                Else
                End If
            End If
        Next

    End Sub

    Public Function contains(ByVal pt As Teigha.Geometry.Point3d, ByRef ipNo As Integer, ByRef IPCounter As Integer) As Boolean


        branchAlignment.findIP(pt.X, pt.Y, ipNo, IPCounter)

        ' Only a positive ipNo from findIP counts as found.
        If ipNo > 0 Then
            Return True
        Else
            'not in this branch. now we need to search all branches found in P2P routines
        End If

        Return False


    End Function

    Public Function contains(ByVal pt As clsXYPoint, ByRef ipNo As Integer, ByRef IPCounter As Integer) As Boolean
        branchAlignment.findIP(pt.x, pt.y, ipNo, IPCounter)

        If ipNo > 0 Then
            Return True
        Else
            'not in this branch. now we need to search all branches found in P2P routines
        End If

        Return False

    End Function


    Public Sub storepipeprofiles()

        If profilePVIsDStoUS Is Nothing Then
            Exit Sub
        End If

        ' A profile needs at least two PVIs to interpolate between.
        If profilePVIsDStoUS.Count <= 1 Then
            Exit Sub
        End If

        ' lastPVILocation is a cursor shared with interpolatePVI and carried from pipe to pipe, so
        ' each scan resumes where the previous pipe stopped. This relies on both the pipes and the
        ' profile PVIs being in increasing chainage order.
        lastPVILocation = 0
        Dim newpvi As clsMYPVI
        For Each pipe As clsDrainPipeOnBranch In pipes
            'for this pipe, obtain PVI-s
            'first d/s point
            pipe.profilePVIsDStoUS = New List(Of clsMYPVI)
            newpvi = New clsMYPVI
            newpvi.station = pipe.dsChainageOnBranch1
            newpvi.elevation = interpolatePVI(newpvi.station)
            pipe.profilePVIsDStoUS.Add(newpvi)

            'next pvi-s between d/s and u/s chainages
            For pvicount = lastPVILocation To profilePVIsDStoUS.Count - 1
                If profilePVIsDStoUS(pvicount).station <= pipe.dsChainageOnBranch1 Then
                ElseIf profilePVIsDStoUS(pvicount).station <= pipe.usChainageOnBranch2 Then
                    checkAdd(pipe.profilePVIsDStoUS, profilePVIsDStoUS(pvicount))
                    lastPVILocation = pvicount
                Else
                    Exit For
                End If
            Next

            'this is for u/s point of pipe
            newpvi = New clsMYPVI
            newpvi.station = pipe.usChainageOnBranch2
            newpvi.elevation = interpolatePVI(newpvi.station)
            ' addLast is used rather than checkAdd. An interior PVI within 0.001 of the u/s end is
            ' then replaced by the interpolated end point, instead of the end point being dropped.
            addLast(pipe.profilePVIsDStoUS, newpvi)
        Next

    End Sub

    Public Sub addLast(ByVal profile As List(Of clsMYPVI), ByVal newpt As clsMYPVI)
        'last point is a match
        Dim lastpoint As Integer

        lastpoint = profile.Count - 1
        ' An empty profile takes no point at all; storepipeprofiles always adds the d/s point
        ' first.
        If lastpoint < 0 Then
            Exit Sub
        End If

        ' Example: a last station of 80.0005 and a new station of 80.0 differ by 0.0005, so the
        ' last point is replaced. At 80.002 the new point is appended.
        If Math.Abs(newpt.station - profile(lastpoint).station) < 0.001 Then
            profile(lastpoint) = newpt
        Else
            profile.Add(newpt)
        End If

    End Sub

    Public Sub checkAdd(ByVal profile As List(Of clsMYPVI), ByVal newpt As clsMYPVI)
        'last point is a match
        Dim lastpoint As Integer

        lastpoint = profile.Count - 1
        If lastpoint < 0 Then
            Exit Sub
        End If

        ' A point within 0.001 of the last station is dropped, and the point already there is
        ' kept.
        If Math.Abs(newpt.station - profile(lastpoint).station) < 0.001 Then
        Else
            profile.Add(newpt)
        End If
    End Sub

    Public Function interpolatePVI(ByVal station As Double) As Double
        ' Stations within 0.0001 of either end, or beyond it, take that end's elevation, so values
        ' are never extrapolated.
        If station - 0.0001 <= profilePVIsDStoUS(0).station Then
            Return profilePVIsDStoUS(0).elevation
        End If

        If station + 0.0001 >= profilePVIsDStoUS(profilePVIsDStoUS.Count - 1).station Then
            Return profilePVIsDStoUS(profilePVIsDStoUS.Count - 1).elevation
        End If


        ' The search starts at lastPVILocation. If no segment from there on holds the station, the
        ' loop ends without Return and the function yields 0.
        For count = lastPVILocation To profilePVIsDStoUS.Count - 2
            If inBetweenWithTolerance(station, profilePVIsDStoUS(count).station, _
                                          profilePVIsDStoUS(count + 1).station, _
                                          tolerance:=0.001) = True Then
                Return myUtility.RoadPtsInterpolate(profilePVIsDStoUS(count).station, _
                                          profilePVIsDStoUS(count).elevation, _
                                          profilePVIsDStoUS(count + 1).station, _
                                          profilePVIsDStoUS(count + 1).elevation, _
                                          station)

            End If
        Next

    End Function


    Public Function polyLineReadAlready(ByVal polyID As String) As Boolean

        If polyID = polylineID Then
            Return True

        End If

        Return False
    End Function

    Public Function findPitByXY(ByVal x As Double, ByVal y As Double, ByRef thePit As clsDrainPitOnBranch) As Boolean
        'return true if x,y is found in pits

        Dim aPit As clsDrainPitOnBranch = Nothing
        Dim distancePit As Double
        Dim mindistance As Double = 1.0E+30

        For Each pt In pits
            distancePit = myUtility.distance(x, y, pt.x, pt.y)

            If distancePit < mindistance Then
                mindistance = distancePit
                aPit = pt

            End If
        Next

        ' Only the nearest pit is tested, against 0.001. With no pits, mindistance stays 1.0E+30
        ' and the result is False.
        If mindistance <= 0.001 Then
            thePit = aPit
            Return True
        Else
            thePit = Nothing
            Return False
        End If

    End Function

    Public Sub checkformovedpits(ByVal oldnetwork As clsDrainBranchingNetwork1NOGOOD,
                                 ByVal oldbranch As clsDrainBranch0)

        'sometimes the alignment of a network has been modified
        'certain rows have been added and/or deleted.
        'also a specific row could have moved

        'Alert. The newer alignment is in branchalignment for the current network
        'the older alignment is in oldbranch.branchalignment for the old network

        'we do this here
        'do other branches merge into this branch via pipes? If yes, no changes allowed

        'obtain original rows. If no of rows in new is equal to those in the old
        'then allocate positions for each
        'if not equal then follow the approach below:
        'if no of rows in new is < those in old: Then find main pit - either d/s or  u/s

        'same for d/s and u/s
        'delete rows of aligment in macth row and delete pit on alignment
        'also delete corresponding pipe. same for other side
        'if no of rows in new is > those in old: same reverse procedure add points
        'to d/s or u/s

        'we could also have a situation where no of rows is the same and a specific
        'row has moved. Here everything changes, including the branch from it to
        'the pipe d/s and from it to the pipe u/s


        'new pit location will be determined from the original alignment, as determined

        'from new pipes on either side, carry out pipe length checks


        'NOTES
        'if point has changed coordinates in the alignment
        'then accordingly we only have a change in the x,y points of the pit
        'additionally the pipes on either side have to change in length.
        Dim aPit As clsDrainPitOnBranch

        Dim oldalignment As clsMyAlignment = oldbranch.branchAlignment
        Dim oldx As Double, oldy As Double, newx As Double, newy As Double
        Dim numrows As Integer


        '#################################################################
        '#################################################################
        'CASE 1: If the number of IP-s  is equal change first row that
        '#################################################################
        '#################################################################

        Dim chainageatpit As Double, offset As Double, errormessage As String

        ' Equal IP counts: each IP of the edited alignment is copied into the old alignment at the
        ' same counter. The old alignment is rebuilt first, then the old branch's chainages and pipe
        ' lengths are recomputed from it and the files saved.
        If oldalignment.getNumIps = branchAlignment.getNumIps Then
            Dim startIP As Integer = branchAlignment.getNumIps
            Dim endIP As Integer = startIP

            For IPCounterA As Integer = 1 To branchAlignment.getNumIps
                branchAlignment.returnIP(IPCounterA, oldx, oldy)
                oldalignment.editHorizIP(IPCounterA, oldx, oldy)
            Next

            'saving alignment should not be necessary since it should have been saved upon edit
            oldalignment.makeAlign(0)
            oldalignment.expandAlign()
            oldalignment.saveAlignment()

            'ugly patch to htis routine.
            'here we just change the number of IP-s in both alignments,
            'now we have to reflect this change in the pits.
            oldbranch.assignChainagesToPits()
            oldbranch.amendPipeChainagesAndLengths()

            'save the branch
            oldbranch.save()

            GoTo nextstep


            CASE1SECTION:
        End If

        '#################################################################
        '#################################################################
        'CASE 2a: If the number of IP-s  is > delete one row
        '#################################################################
        '#################################################################


        If oldalignment.getNumIps > branchAlignment.getNumIps Then
            'deleted IPs
            Dim startIP As Integer = oldalignment.getNumIps
            Dim endIP As Integer = startIP

            ' The first counter missing from the new alignment is treated as a deletion at the end
            ' of the line. Each call handles at most one removed IP, since every change leaves
            ' through GoTo nextstep.
            For IPCounterB As Integer = 1 To oldalignment.getNumIps
                oldalignment.returnIP(IPCounterB, oldx, oldy)
                If branchAlignment.returnIP(IPCounterB, newx, newy) = False Then
                    oldalignment.deleteIP(IPCounterB)

                    'the intention here is to delete all pits after this point (assuming  points are deleted at end)
                    oldbranch.removeEndPitAndPipe()

                    ' The old alignment is rebuilt and saved before the chainages are reassigned.
                    oldalignment.makeAlign(0)

                    oldalignment.expandAlign()

                    oldalignment.saveAlignment()

                    'before writing we should reset the chainages of the pits
                    'pipe chainages are derived directly from pits so do not need to be reset here.

                    oldbranch.assignChainagesToPits()
                    oldbranch.amendPipeChainagesAndLengths()

                    'save the branch
                    oldbranch.save()

                    GoTo nextstep

                End If

                If Math.Abs(oldx - newx) >= 0.0001 Or Math.Abs(oldy - newy) >= 0.0001 Then
                    'the two rows are no longer the same. Most probably oldrow has been deleted
                    'hence,
                    'delete this iprow
                    oldalignment.deleteIP(IPCounterB)

                    If IPCounterB = 1 Then
                        'start of the network
                        oldbranch.removeStartPitAndPipe()
                    Else
                        oldbranch.removePitAndPipe(IPCounterB)
                    End If

                    oldalignment.makeAlign(0)
                    oldalignment.expandAlign()
                    oldalignment.saveAlignment()

                    'before writing we should reset the chainages of the pits
                    'pipe chainages are derived directly from pits so do not need to be reset here.

                    oldbranch.assignChainagesToPits()
                    oldbranch.amendPipeChainagesAndLengths()

                    'save the branch
                    oldbranch.save()

                    GoTo nextstep

                End If
            Next

            CASE2SECTION:
        Else
            If oldalignment.getNumIps = branchAlignment.getNumIps Then
                GoTo nextstep

            End If

            '#################################################################
            '#################################################################
            'CASE 3: adding IP-s 
            'include a brand new pipe at end of line, if deleted then add line and pit
            '#################################################################
            '#################################################################
            Dim ipCounterVisual As Integer

            If oldalignment.getNumIps < branchAlignment.getNumIps Then
                'added IPs


                Dim startIP As Integer = branchAlignment.getNumIps
                Dim endIP As Integer = startIP

                For IPCounterD As Integer = 1 To branchAlignment.getNumIps
                    branchAlignment.returnIP(IPCounterD, oldx, oldy)
                    If oldalignment.returnIP(IPCounterD, newx, newy) = False Then
                        'here we have gone past the last point
                        'use branch alignment (the new one) to add points
                        'and the old alignment also.
                        'It could happen that the last pipe is not also a straight
                        oldalignment.addHorizIP(oldx, oldy, 0.0#, 0.0#, 0.0#, ipCounterVisual)

                        oldalignment.makeAlign(0)

                        oldalignment.expandAlign()

                        oldalignment.saveAlignment()

                        oldbranch.addEndPit(oldx, oldy, oldalignment.endingStation, ipCounterVisual)

                        Exit For

                    End If

                    If Math.Abs(oldx - newx) >= 0.0001 Or Math.Abs(oldy - newy) >= 0.0001 Then
                        If IPCounterD = 1 Then
                            'the two rows are no longer the same. So new start pit added
                            oldalignment.insertIP(IPCounterD, oldx, oldy, 0.0#, 0.0#, 0.0#, ipCounterVisual)

                            oldalignment.makeAlign(0)
                            oldalignment.expandAlign()
                            oldalignment.saveAlignment()

                            oldbranch.addStartPit(oldx, oldy, oldalignment.startingStation, ipCounterVisual)

                            'adjust chainages
                            oldbranch.amendPipeChainagesAndLengths()

                            'save the branch
                            oldbranch.save()
                        Else
                            ' there has been a change in a non started point. Two IPs
                            'We get the old points, compare with the new ones and introduce a new pit exactly at this point
                            'hence. Identify the correct pipe and update u/s and d/s pits on branch d/s and u/s pipes
                            Dim dstiph As Integer, ustiph As Integer
                            Dim pipeOnBranch As clsDrainPipeOnBranch
                            Dim newChainage As Double
                            Dim globalPitNumber As Integer

                            'old us point is IP + 1 of new alignment
                            oldalignment.returnIP(IPCounterD, dstiph)
                            oldalignment.returnIP(IPCounterD + 1, ustiph)

                            'find pipe using d/s and u/s Alignment Ips
                            pipeOnBranch = oldbranch.findPipe(dstiph, ustiph)

                            'split function
                            oldbranch.splitpipe(pipeOnBranch, newChainage, oldx, oldy)
                        End If
                    End If
                Next

                CASE3SECTION:
            End If
        End If

nextstep:


    End Sub


    Public Sub addStartPit(ByVal xv As Double, ByVal yv As Double, _
                           ByVal chainage As Double, ByVal ipCounter As Integer)

        Dim aPit As New clsDrainPitOnBranch
        aPit.x = xv
        aPit.y = yv


        aPit.globalPitNumber = ParentNetwork.getNextPitNumber()

        aPit.chainage = chainage
        aPit.branch = Me
        aPit.pitGeometryMarker = pitPointTypes.geometryPoint
        aPit.isPlaceHolder = "0"
        aPit.localLinePitIPTPid = ipCounter


        'need to add an upstream pit as well as a pipe
        Dim firstPit As clsDrainPitOnBranch = pits(0)

        'insert the new start pit here
        pits.Insert(0, aPit)

        Dim newpipe As clsDrainPipeOnBranch = New clsDrainPipeOnBranch()
        newpipe.globalPipeNumber = ParentNetwork.getNextPipeNumber()

        newpipe.dsPitObject1 = aPit
        newpipe.usPitObject2 = firstPit
        newpipe.dsChainageOnBranch1 = chainage
        newpipe.usChainageOnBranch2 = firstPit.chainage
        newpipe.pipeLength = firstPit.chainage - chainage
        newpipe.dsglobalPitNumber1 = aPit.globalPitNumber
        newpipe.USglobalPitNumber2 = firstPit.globalPitNumber
        pipes.Insert(0, newpipe)

        'occurs in network.
        ParentNetwork.save()

        save()

    End Sub


    Public Sub addEndPit(ByVal xv As Double, ByVal yv As Double, _
                         ByVal chainage As Double, ByVal ipCounter As Integer)

        Dim aPit As New clsDrainPitOnBranch

        aPit.x = xv
        aPit.y = yv

        aPit.globalPitNumber = ParentNetwork.getNextPitNumber()

        aPit.chainage = chainage
        aPit.branch = Me
        aPit.pitGeometryMarker = pitPointTypes.geometryPoint
        aPit.isPlaceHolder = "0"
        aPit.localLinePitIPTPid = ipCounter


        'need to add a dspit pit as well as a pipe
        'Unless there is no dspit
        Dim lastPit As clsDrainPitOnBranch = pits(pits.Count - 1)

        'insert the new end pit here
        pits.Add(aPit)

        Dim newpipe As clsDrainPipeOnBranch = New clsDrainPipeOnBranch()
        newpipe.globalPipeNumber = ParentNetwork.getNextPipeNumber()

        newpipe.dsPitObject1 = lastPit
        newpipe.usPitObject2 = aPit
        newpipe.dsChainageOnBranch1 = lastPit.chainage
        newpipe.usChainageOnBranch2 = chainage
        newpipe.pipeLength = chainage - lastPit.chainage
        newpipe.dsglobalPitNumber1 = lastPit.globalPitNumber
        newpipe.USglobalPitNumber2 = aPit.globalPitNumber
        pipes.Add(newpipe)

        'occurs in network.
        ParentNetwork.save()

        'save
        save()

    End Sub

    Public Sub removeEndPitAndPipe()
        'remove end pit
        'remove last endpipe
        Dim end1 As Integer
        ' The last pit and the last pipe are removed together, which pairs the u/s ends of both
        ' lists. Both lists must be non-empty.
        end1 = pits.Count - 1

        pits.RemoveAt(end1)

        end1 = pipes.Count - 1
        pipes.RemoveAt(end1)


    End Sub

    Public Sub removeStartPitAndPipe()
        'if alignment location is 0, then remove start pit and first pipe
        'as the first pipe will be merged
        pits.RemoveAt(0)
        ' The same pairing at the d/s end: pits(0) with pipes(0). Both lists must be non-empty.
        pipes.RemoveAt(0)
    End Sub

    Public Sub removePitAndPipe(ByVal alignmentLocation As Integer)
        'if row of pits  is 10 then delete pitlocation - 1
        'delete this row from  the table
        'local index in c++ is zero based and the data being passed here is one based
        'we pass the local c++ number  for this function

        Dim pitindex As Integer, thePitNumber As Integer
        ' alignmentLocation is one-based and pits is zero-based; for example, location 10 removes
        ' pits(9).
        pitindex = alignmentLocation - 1

        thePitNumber = pits(pitindex).globalPitNumber
        pits.RemoveAt(pitindex)

        ' The pipes both below and above the pit must be found; d1 needs two entries for the code
        ' below.
        Dim d1 As New List(Of clsDrainPipeOnBranch)
        For Each apipe As clsDrainPipeOnBranch In pipes
            If apipe.dsPitObject1.globalPitNumber = thePitNumber Then
                d1.Add(apipe)
            ElseIf apipe.usPitObject2.globalPitNumber = thePitNumber Then
                d1.Add(apipe)
            End If
        Next


        'both these should involve the same pit
        'dsPipe and usPipe should point to the same pit

        'ds pipe US pit should change
        'us pipe DS pit should change 


        'if branch pos is 10, then we have 10 pits 9 pipes. Hence remove pipe of pit position, since for
        'row 10 , pipe  starts a 1
        'so remove 10th row of pipe but change the u/s pit row to 9th row of pits

        d1(0).usPitObject2 = d1(1).usPitObject2
        d1(0).USglobalPitNumber2 = d1(1).USglobalPitNumber2
        pipes.Remove(d1(1))
    End Sub

    Public Sub dummyroutine()

        Dim ptOnBranch As clsDrainPitOnBranch
        For Each ptOnBranch In pits
        Next


    End Sub


    Public Sub createpitsfromMainalignment(ByVal alignment As clsMyAlignment)
        createpitsfromAlignment(alignment, 0)

    End Sub

    Public Function returnCoordsFromAlignment(ByVal alignment As clsMyAlignment) As List(Of clsDrainPitOnBranch)

        Dim coords As New List(Of clsDrainPitOnBranch)

        ' Side effect: the branch alignment is replaced, even though only coordinates are
        ' returned.
        branchAlignment = alignment 'myalignment

        'variables from ip
        Dim chainage As Double, arcphi As Double, offset As Double, zz As Double
        Dim iptype As Integer

        'variables from return coords
        Dim x As Double, y As Double
        Dim lineCount As Integer

        Dim drainPitOnBranch As clsDrainPitOnBranch

        ' Each IP gives one point, except an interior arc IP, which gives two at the arc's start
        ' and end chainages. Example: 5 IPs with arcs at IPs 2 and 4 give 7 points.
        lineCount = alignment.ipCount()

        For ipCounter = 1 To lineCount
            alignment.returnIP(ipCounter, x, y, arcphi, chainage, offset, iptype, True)

            ' The first and last IPs always give their own point, whatever arcphi is, because they
            ' are tested before the arc check.
            If ipCounter = 1 Then
                'this is the start of the alignment
                drainPitOnBranch = New clsDrainPitOnBranch()
                drainPitOnBranch.x = x
                drainPitOnBranch.y = y
                coords.Add(drainPitOnBranch)
            ElseIf ipCounter = alignment.ipCount Then
                'end of alignment
                drainPitOnBranch = New clsDrainPitOnBranch()
                drainPitOnBranch.x = x
                drainPitOnBranch.y = y
                coords.Add(drainPitOnBranch)
            ElseIf arcphi < 0.01 Then
                'not necessary. But for safety in case arc angle is zero (we should not get into trouble)
                drainPitOnBranch = New clsDrainPitOnBranch()
                drainPitOnBranch.x = x
                drainPitOnBranch.y = y
                coords.Add(drainPitOnBranch)
            Else
                Dim arcstchainage As Double, arcendChainage As Double
                Dim direction As String
                'returnArcSegment(ipcount,true/false, stchainage,endchainage, arcphphi, direction 
                alignment.returnArcSegment(ipCounter, arcstchainage, arcendChainage, arcphi, direction)

                'store start of arc segment
                alignment.pointLocation(arcstchainage, 0.0#, x, y, zz)
                drainPitOnBranch = New clsDrainPitOnBranch()

                drainPitOnBranch.x = x
                drainPitOnBranch.y = y
                coords.Add(drainPitOnBranch)


                'store end of arc segment
                alignment.pointLocation(arcendChainage, 0.0#, x, y, zz)
                drainPitOnBranch = New clsDrainPitOnBranch()
                drainPitOnBranch.x = x
                drainPitOnBranch.y = y
                coords.Add(drainPitOnBranch)
            End If

        Next

        Return coords


    End Function

    Public Sub createpitsfromAlignment(ByVal alignment As clsMyAlignment, ByVal globalDSPitNumber As Integer)
        createpitsfromAlignment(alignment, globalDSPitNumber, Nothing)
    End Sub


    Public Sub createpitsfromAlignment(ByVal alignment As clsMyAlignment, ByVal globalDSPitNumber As Integer, ByVal usPitSpecified As clsDrainPitOnBranch)
        'we are assuming the branch alignment and the branch will be set
        'can be used as a constructor but just incase we want to change its set up
        'we set up the algnment here.

        branchAlignment = alignment 'myalignment

        'variables from ip
        Dim chainage As Double, arcphi As Double, offset As Double, zz As Double
        Dim iptype As Integer

        'variables from return coords
        Dim x As Double, y As Double
        Dim lineCount As Integer

        Dim drainPitOnBranch As clsDrainPitOnBranch
        Dim drainPitOnNetwork As clsDrainPitOnBranch

        lineCount = alignment.ipCount()

        For ipCounter = 1 To lineCount
            ' returnIP provides arcphi and iptype. iptype becomes the pit's local id, with "-B" or
            ' "-A" appended for arc ends.
            alignment.returnIP(ipCounter, x, y, arcphi, chainage, offset, iptype, True)


            If ipCounter = 1 Then
                'this is the start of the alignment
                drainPitOnBranch = New clsDrainPitOnBranch()
                drainPitOnBranch.pitGeometryMarker = pitPointTypes.geometryPoint
                drainPitOnBranch.x = x
                drainPitOnBranch.y = y

                ' In a water network, a pit at the same coordinates as an existing network pit
                ' reuses that pit's number and becomes a placeholder, so branches meeting there
                ' share one global pit number.
                If ParentNetwork.userType = "brPipesWaterNetwork" Then

                    drainPitOnNetwork = ParentNetwork.findPitByXYKey(drainPitOnBranch.x, drainPitOnBranch.y)
                    If drainPitOnNetwork Is Nothing Then
                        drainPitOnBranch.globalPitNumber = ParentNetwork.getNextPitNumber()
                    Else
                        drainPitOnBranch.globalPitNumber = drainPitOnNetwork.globalPitNumber
                        'since this pit exists in the network, then it will not be allocated another global number
                        'If it is not a branch start or end pit then change its geometry and run function to interpolate
                        drainPitOnBranch.isPlaceHolder = "1"
                    End If
                Else

                    ' Otherwise the start pit may join an existing d/s pit: a non-zero
                    ' globalDSPitNumber becomes its number and the pit is marked as a placeholder.
                    ' A value of 0 means a new number is issued.
                    If globalDSPitNumber <> 0 Then
                        drainPitOnBranch.globalPitNumber = globalDSPitNumber
                        drainPitOnBranch.isPlaceHolder = "1"
                    Else
                        drainPitOnBranch.globalPitNumber = ParentNetwork.getNextPitNumber()
                    End If
                End If

                drainPitOnBranch.chainage = 0.0#
                drainPitOnBranch.referenceDistance = 0.0#   'this should be less than ds pit numbers not on network
                drainPitOnBranch.localLinePitIPTPid = iptype

                'add pit to branch
                pits.Add(drainPitOnBranch)

                If ParentNetwork.userType = "brPipesWaterNetwork" Then
                    ParentNetwork.addPitToCoords(drainPitOnBranch)
                End If
            ElseIf ipCounter = alignment.ipCount Then
                ' A supplied u/s pit object is reused as the last pit instead of creating one. It
                ' gets no new number, and its isPlaceHolder flag is left as it is.
                If usPitSpecified Is Nothing Then

                    'end of alignment
                    drainPitOnBranch = New clsDrainPitOnBranch()
                    drainPitOnBranch.x = x
                    drainPitOnBranch.y = y
                    drainPitOnBranch.pitGeometryMarker = pitPointTypes.geometryPoint

                    If ParentNetwork.userType = "brPipesWaterNetwork" Then

                        drainPitOnNetwork = ParentNetwork.findPitByXYKey(drainPitOnBranch.x, drainPitOnBranch.y)
                        If drainPitOnNetwork Is Nothing Then
                            drainPitOnBranch.globalPitNumber = ParentNetwork.getNextPitNumber()
                        Else
                            drainPitOnBranch.globalPitNumber = drainPitOnNetwork.globalPitNumber
                            'since this pit exists in the network, then it will not be allocated another global number
                            'If it is not a branch start or end pit then change its geometry and run function to interpolate
                            drainPitOnBranch.isPlaceHolder = "1"
                        End If
                    Else
                        drainPitOnBranch.globalPitNumber = ParentNetwork.getNextPitNumber()
                    End If

                    drainPitOnBranch.chainage = alignment.endingStation()
                    drainPitOnBranch.referenceDistance = 0.0#
                    drainPitOnBranch.localLinePitIPTPid = iptype

                    'add pit to branch
                    pits.Add(drainPitOnBranch)

                    If ParentNetwork.userType = "brPipesWaterNetwork" Then
                        'add pit to coords list
                        ParentNetwork.addPitToCoords(drainPitOnBranch)
                    End If
                Else
                    'if usPitspecified id specified then it should be used instead of creating  a new one
                    usPitSpecified.chainage = alignment.endingStation()
                    usPitSpecified.referenceDistance = 0.0#
                    usPitSpecified.localLinePitIPTPid = iptype
                    'need to reset a few things on this pit
                    usPitSpecified.branch = Me
                    'add pit to branch
                    pits.Add(usPitSpecified)
                End If
            ElseIf arcphi < 0.01 Then
                'not necessary. But for safety in case arc angle is zero (we should not get into trouble)
                drainPitOnBranch = New clsDrainPitOnBranch()
                drainPitOnBranch.x = x
                drainPitOnBranch.y = y
                drainPitOnBranch.pitGeometryMarker = pitPointTypes.geometryPoint

                If ParentNetwork.userType = "brPipesWaterNetwork" Then

                    drainPitOnNetwork = ParentNetwork.findPitByXYKey(drainPitOnBranch.x, drainPitOnBranch.y)
                    If drainPitOnNetwork Is Nothing Then
                        drainPitOnBranch.globalPitNumber = ParentNetwork.getNextPitNumber()
                    Else
                        drainPitOnBranch.globalPitNumber = drainPitOnNetwork.globalPitNumber
                        'since this pit exists in the network, then it will not be allocated another global number
                        'If it is not a branch start or end pit then change its geometry and run function to interpolate
                        drainPitOnBranch.isPlaceHolder = "1"
                    End If
                Else
                    drainPitOnBranch.globalPitNumber = ParentNetwork.getNextPitNumber()
                End If

                ' A straight IP's chainage comes from checkOffsetSeg, not from the chainage
                ' returnIP gave.
                alignment.checkOffsetSeg(drainPitOnBranch.x, drainPitOnBranch.y, drainPitOnBranch.chainage, offset)
                drainPitOnBranch.referenceDistance = 0.0#
                drainPitOnBranch.localLinePitIPTPid = iptype

                'add pit to branch
                pits.Add(drainPitOnBranch)

                If ParentNetwork.userType = "brPipesWaterNetwork" Then
                    'add pit to coords list
                    ParentNetwork.addPitToCoords(drainPitOnBranch)
                End If

            Else
                'arc seg
                Dim arcstchainage As Double, arcendChainage As Double
                Dim direction As String
                'returnArcSegment(ipcount,true/false, stchainage,endchainage, arcphphi, direction 
                alignment.returnArcSegment(ipCounter, arcstchainage, arcendChainage, arcphi, direction)

                'store start of arc segment
                alignment.pointLocation(arcstchainage, 0.0#, x, y, zz)
                drainPitOnBranch = New clsDrainPitOnBranch()
                drainPitOnBranch.pitGeometryMarker = pitPointTypes.geometryPoint

                drainPitOnBranch.x = x
                drainPitOnBranch.y = y

                If ParentNetwork.userType = "brPipesWaterNetwork" Then

                    Dim netPitOnBranch As clsDrainPitOnBranch = ParentNetwork.findPitByXYKey(drainPitOnBranch.x, drainPitOnBranch.y)
                    If netPitOnBranch Is Nothing Then
                        drainPitOnBranch.globalPitNumber = ParentNetwork.getNextPitNumber()
                    Else
                        drainPitOnBranch.globalPitNumber = netPitOnBranch.globalPitNumber
                        'since this pit exists in the network, then it will not be allocated another global number
                        'If it is not a branch start or end pit then change its geometry and run function to interpolate
                        drainPitOnBranch.isPlaceHolder = "1"
                    End If
                Else
                    drainPitOnBranch.globalPitNumber = ParentNetwork.getNextPitNumber()
                End If

                drainPitOnBranch.chainage = arcstchainage
                drainPitOnBranch.referenceDistance = 0.0#
                ' "-B" marks the arc start chainage and "-A" the arc end. assignChainagesToPits
                ' splits on "-" to read them.
                drainPitOnBranch.localLinePitIPTPid = iptype.ToString() & "-B"

                'add pit to branch
                pits.Add(drainPitOnBranch)

                If ParentNetwork.userType = "brPipesWaterNetwork" Then
                    'add pit to coords list
                    ParentNetwork.addPitToCoords(drainPitOnBranch)
                End If
                'store end of arc segment
                alignment.pointLocation(arcendChainage, 0.0#, x, y, zz)
                drainPitOnBranch = New clsDrainPitOnBranch()
                drainPitOnBranch.pitGeometryMarker = pitPointTypes.geometryPoint
                drainPitOnBranch.x = x
                drainPitOnBranch.y = y

                If ParentNetwork.userType = "brPipesWaterNetwork" Then

                    Dim netpitonbranch As clsDrainPitOnBranch = ParentNetwork.findPitByXYKey(drainPitOnBranch.x, drainPitOnBranch.y)
                    If netpitonbranch Is Nothing Then
                        drainPitOnBranch.globalPitNumber = ParentNetwork.getNextPitNumber()
                    Else
                        drainPitOnBranch.globalPitNumber = netpitonbranch.globalPitNumber
                        'since this pit exists in the network, then it will not be allocated another global number
                        'If it is not a branch start or end pit then change its geometry and run function to interpolate
                        drainPitOnBranch.isPlaceHolder = "1"
                    End If
                Else
                    drainPitOnBranch.globalPitNumber = ParentNetwork.getNextPitNumber()
                End If
                drainPitOnBranch.chainage = arcendChainage
                drainPitOnBranch.referenceDistance = 0.0#
                drainPitOnBranch.localLinePitIPTPid = iptype.ToString() & "-A"

                'add pit to branch
                pits.Add(drainPitOnBranch)

                If ParentNetwork.userType = "brPipesWaterNetwork" Then
                    'add pit to coords list
                    ParentNetwork.addPitToCoords(drainPitOnBranch)
                End If
            End If

        Next

        ' Pits must be registered in the network list before the pipes are made. createPipes looks
        ' up placeholder pits in pitListByNumber by number, and that lookup fails for a number
        ' that is not there yet.
        addPitsToGlobalList()
        'create pipes
        createPipes()

    End Sub

    Public Sub addPitsToGlobalList()

        For count = 0 To pits.Count - 1
            ' Placeholders are skipped because their number belongs to a pit registered elsewhere.
            ' When a number is already present, the pit registered first stays.
            If pits(count).isPlaceHolder = "0" Then
                If ParentNetwork.pitListByNumber.ContainsKey(pits(count).globalPitNumber) = False Then
                    ParentNetwork.pitListByNumber.Add(pits(count).globalPitNumber, pits(count))
                End If
            End If
        Next

    End Sub


    Public Sub createPipes()
        Dim aPipeOnBranch As clsDrainPipeOnBranch
        Dim dspit As clsDrainPitOnBranch, uspit As clsDrainPitOnBranch


        ' n pits give n-1 pipes, each joining neighbours in list order. Example: chainages 0, 35.2
        ' and 80 give pipes of 35.2 and 44.8.
        For index = 0 To pits.Count - 2
            'this goes from d/s to u/s. Hence a lower index corresponds to a d/s pit and
            'a higher index corresponds to a u/s pit
            aPipeOnBranch = New clsDrainPipeOnBranch
            ' Lengths and chainages come from the branch's own pit entries, before any placeholder
            ' is swapped for the network pit below.
            aPipeOnBranch.pipeLength = pits(index + 1).chainage - pits(index).chainage
            aPipeOnBranch.dsChainageOnBranch1 = pits(index).chainage
            aPipeOnBranch.usChainageOnBranch2 = pits(index + 1).chainage
            aPipeOnBranch.globalPipeNumber = ParentNetwork.getNextPipeNumber()
            'get dspit from global list
            dspit = pits(index)
            uspit = pits(index + 1)

            ' A placeholder is replaced by the pit object registered in the network, so pipes from
            ' different branches that meet there reference the same object.
            If dspit.isPlaceHolder = "1" Then
                dspit = ParentNetwork.pitListByNumber(dspit.globalPitNumber)
            End If

            If uspit.isPlaceHolder = "1" Then
                uspit = ParentNetwork.pitListByNumber(uspit.globalPitNumber)
            End If
            aPipeOnBranch.dsPitObject1 = dspit
            aPipeOnBranch.dsglobalPitNumber1 = dspit.globalPitNumber
            aPipeOnBranch.usPitObject2 = uspit
            aPipeOnBranch.USglobalPitNumber2 = uspit.globalPitNumber

            aPipeOnBranch.numberOfPipes = 1
            pipes.Add(aPipeOnBranch)
        Next

    End Sub

    Public Sub amendPipeChainagesAndLengths()
        For Each pipeonBranch In pipes
            pipeonBranch.dsChainageOnBranch1 = pipeonBranch.dsPitObject1.chainage
            pipeonBranch.usChainageOnBranch2 = pipeonBranch.usPitObject2.chainage
            ' Abs keeps the length positive whatever the order of the two chainages.
            pipeonBranch.pipeLength = System.Math.Abs(pipeonBranch.dsChainageOnBranch1 - pipeonBranch.usChainageOnBranch2)
        Next
    End Sub

    Public Sub read()
        Dim filename As String, data() As String
        Dim lineno As Integer
        filename = outFileNameForBranch()
        ' The lists are reset before the existence check, so a missing file leaves the branch with
        ' no pits or pipes.
        pits = New List(Of clsDrainPitOnBranch)
        pipes = New List(Of clsDrainPipeOnBranch)

        'the basic information should come immediately
        'first the one-line basic information. Followed by detailed branch alignment pts.

        If PBFileExists(filename) = False Then
            Exit Sub
        End If

        data = IO.File.ReadAllLines(filename)

        lineno = 0


        ' Reading stops before the last line. save always ends the file with a closing tag, so
        ' nothing is lost. An empty file gives UBound -1 and nothing is read.
        Do While (lineno < UBound(data))
            consume(data, lineno)
        Loop


    End Sub

    Public Sub consume(ByVal data() As String, ByRef lineno As Integer)


        '----------
        'consume < */
        '---------
        Do While lineno < UBound(data)
            'consume </
            If Mid(data(lineno), 1, 2) <> "</" Then

                Exit Do
            End If
            lineno += 1
        Loop


        If lineno >= UBound(data) Then
            Exit Sub
        End If

        'consume basic data
        If data(lineno) = "<BR_BASIC>" Then

            ' Each record holds one data line directly after its opening tag.
            lineno += 1

            breakBasic(data(lineno))

            lineno += 1


        ElseIf data(lineno) = "<BR_PIT>" Then
            lineno += 1


            Dim newpit As New clsDrainPitOnBranch

            newpit.branch = Me

            pits.Add(newpit)

            newpit.breakstring(data(lineno))

            lineno += 1


        ElseIf data(lineno) = "<BR_PIPE>" Then
            lineno += 1

            Dim newpipe As New clsDrainPipeOnBranch

            newpipe.branch = Me


            pipes.Add(newpipe)

            newpipe.breakString(data(lineno))

            lineno += 1

            'next lines have epa pipe
            Do While True
                'consume </
                If Mid(data(lineno), 1, 2) = "</" Then
                    Exit Do
                Else
                    Dim anotherpipedata() As String
                    ' Lines after a pipe record, up to its closing tag, hold the hydraulic pipe.
                    ' The first "|" field chooses the type, and lines of unknown type are skipped.
                    ' A pipe record with no closing tag runs past the end of data.
                    anotherpipedata = Split(data(lineno), "|", , CompareMethod.Text)

                    Select Case anotherpipedata(0)
                        Case "PIPEEPA"

                            newpipe.pipeObject = New clsDrainepaNETPipe
                            newpipe.pipeObject.breakString(data(lineno))

                        Case "PIPESWMM"
                            newpipe.pipeObject = New clsDrainSWMMPipe
                            newpipe.pipeObject.breakString(data(lineno))
                            ' Slope is computed only for SWMM pipes, after their data is parsed.
                            newpipe.computeSlope()


                    End Select

                    lineno += 1
                End If

            Loop

        Else

        End If

    End Sub

    ''' <summary>
    ''' The whole file is rewritten: the basic record, then every pit, then every pipe with its
    ''' optional hydraulic line. read expects this layout.
    ''' </summary>
    Public Sub save()
        Dim data As New List(Of String)
        data.Add("<BR_BASIC>")
        data.Add(basicData())
        data.Add("</BR_BASIC>")

        For Each pitOnBranch In pits
            data.Add("<BR_PIT>")
            data.Add(pitOnBranch.makestring())
            data.Add("</BR_PIT>")

        Next

        'unlike other network modelling systems, we are putting pipe information
        'here.

        For Each pipe In pipes
            data.Add("<BR_PIPE>")

            data.Add(pipe.makeString())

            If pipe.pipeObject IsNot Nothing Then

                data.Add(pipe.pipeObject.makeString())

            End If

            data.Add("</BR_PIPE>")

        Next

        'specify name of file
        Dim filename As String
        filename = outFileNameForBranch()


        IO.File.WriteAllLines(filename, data.ToArray())


    End Sub

    Public Function outFileNameForBranch() As String
        'use $networkfolder/Edges
        'file name is BranchNumber

        '//create new edge
        Dim retstr As String
        ' The folder string is joined without adding a separator, and the file has no extension.
        ' For example, branch 3 gives networkFolder & "Branch-3".
        retstr = ParentNetwork.networkFolder

        retstr = retstr & "Branch-" & branchNumber
        Return retstr


    End Function

    Public Sub breakBasic(ByVal data As String)
        Dim bits() As String
        Dim i As Integer

        bits = Split(data, "|", , CompareMethod.Text)

        i = 0
        ' The fields are branchNumber|polylineID, in the order basicData writes them. Val gives 0
        ' for a non-numeric branch number.
        branchNumber = Val(bits(i))
        i += 1

        polylineID = bits(i)
        i += 1


    End Sub

    Public Function basicData() As String
        'maybe we dont need this check. the other fields will ensure we pick up what we need
        'br_pits must immediately follow a <br_basic> or a <br_pit> tag
        Dim bits As New Text.StringBuilder

        ' The field order must match breakBasic.
        appendItem(bits, branchNumber)
        appendItem(bits, polylineID)

        Return bits.ToString()


    End Function

    Public Sub New()
        pits = New List(Of clsDrainPitOnBranch)
        pipes = New List(Of clsDrainPipeOnBranch)

    End Sub
End Class

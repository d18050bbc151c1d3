' Maintains a drain network held as a list of pipes, each joined to a downstream pit (ds1Pit) and
' an upstream pit (us2Pit), and builds lookups over it that are keyed by pit number or entity
' handle. createnetBranchingNetwork walks upstream from a picked pipe, reorders the pipes so the
' outlet pipe comes first, drops unreached pits, renumbers, and rebuilds the node list. gradePipes
' relies on that order. findloops, removeBranches and connectionTest all read the shared
' nodeIncomingPipeList, and some of them change it, so it must be rebuilt with createNodeList
' after pit numbers change. Catchment data is read from and written to text files in the network
' folder, one record per line.
Option Compare Text
Option Strict Off
Imports System.IO
Imports Teigha.DatabaseServices
Imports BricscadDb
Imports Teigha.Geometry
Imports Bricscad.EditorInput
Imports Teigha.Colors
Imports Bricscad.ApplicationServices

Partial Public Class clsDrainNetwork1
    Implements IGenericDraw

    ''' <summary>
    ''' Returns the first fault found, checking each pipe in list order: a missing pipe, then its
    ''' actualPipe, then its downstream pit, then its upstream pit. An empty list returns noerror.
    ''' </summary>
    Public Function checkPipeError() As pipeDataError
        For Each drpipe As clsDrainPipes In pipes
            If drpipe Is Nothing Then
                Return pipeDataError.missingPipe
            ElseIf drpipe.actualPipe Is Nothing Then
                Return pipeDataError.missingActualPipe
            ElseIf drpipe.ds1Pit Is Nothing Then
                Return pipeDataError.missingDSpit
            ElseIf drpipe.us2Pit Is Nothing Then
                Return pipeDataError.missingUSPit
            End If
        Next
        Return pipeDataError.noerror
    End Function
    ''' <summary>
    ''' Does nothing unless the network is branching. It assumes the order set by
    ''' createnetBranchingNetwork, where pipes(0) is the outlet pipe and every pipe comes before its
    ''' upstream pipes, so walking from the end reaches upstream pipes first.
    ''' </summary>
    Public Sub gradePipes()

        Dim outPipeNodes As clsDrainNodePipes

        ' Grading is done in two full passes. Every pipe is graded before any upstream pit levels
        ' are set, so setLevels sees final pipe levels.
        If networkIsBranching() Then
            'for branching networks, move DS to US
            For i1 = pipes.Count - 1 To 0 Step -1
                If nodeIncomingPipeList.ContainsKey(pipes(i1).us2Pit.globalPitID) Then
                    outPipeNodes = nodeIncomingPipeList(pipes(i1).us2Pit.globalPitID)
                Else
                    outPipeNodes = Nothing
                End If
                pipes(i1).initialPipeGradingBranching(outPipeNodes, False)
            Next
            ' Each pipe's upstream pit is given levels from the node entry for that pit, or from
            ' Nothing when the pit has no entry.
            For i1 = pipes.Count - 1 To 0 Step -1
                If nodeIncomingPipeList.ContainsKey(pipes(i1).us2Pit.globalPitID) Then
                    outPipeNodes = nodeIncomingPipeList(pipes(i1).us2Pit.globalPitID)
                Else
                    outPipeNodes = Nothing
                End If
                pipes(i1).us2Pit.setLevels(outPipeNodes, pipes(i1))
            Next

            'set levels of DS node
            pipes(0).ds1Pit.rimElevation = pipes(0).dsProfileLevel()
            ' The outlet pit has no pipe below it, so its sump comes from the bottom level at the
            ' downstream end of the outlet pipe.
            pipes(0).ds1Pit.sumpeLEVATION = pipes(0).ds1PipeLevels.BottomLevel

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the dictionary from pit number to the pipes at that pit. Every pipe is listed under
    ''' its downstream pit. In non-branching mode it is also listed under its upstream pit, which
    ''' makes incomingPipes a full list of pipes touching the pit, and loop pruning counts on that.
    ''' </summary>
    Public Sub createNodeList()
        nodeIncomingPipeList.Clear()

        Dim nodelist As clsDrainNodePipes
        Dim branching As Boolean = networkIsBranching()

        'for each pipe, add both ends to the node list
        For Each pipe As clsDrainPipes In pipes
            If nodeIncomingPipeList.ContainsKey(pipe.ds1Pit.globalPitID) Then
                nodelist = nodeIncomingPipeList.Item(pipe.ds1Pit.globalPitID)
                nodelist.incomingPipes.Add(pipe)
            Else
                nodelist = New clsDrainNodePipes()
                nodeIncomingPipeList.Add(pipe.ds1Pit.globalPitID, nodelist)
                nodelist.node = pipe.ds1Pit
                nodelist.incomingPipes.Add(pipe)
            End If

            ' In branching mode the upstream end sets outpipe instead. When several pipes share an
            ' upstream pit, the last pipe in list order wins.
            If nodeIncomingPipeList.ContainsKey(pipe.us2Pit.globalPitID) Then
                nodelist = nodeIncomingPipeList.Item(pipe.us2Pit.globalPitID)
                If branching Then
                    nodelist.outpipe = pipe
                Else
                    nodelist.incomingPipes.Add(pipe)
                End If
            Else
                nodelist = New clsDrainNodePipes()
                nodeIncomingPipeList.Add(pipe.us2Pit.globalPitID, nodelist)
                nodelist.node = pipe.us2Pit

                If branching Then
                    nodelist.outpipe = pipe
                Else
                    nodelist.incomingPipes.Add(pipe)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Finds the pit closest in plan (X and Y only) by a linear scan. Because the comparison is
    ''' strict, the first pit wins a tie. Returns Nothing when there are no pits.
    ''' </summary>
    Public Function nearestPit(point As Point3d) As clsDrainPits
        Dim mindist As Double = 1.0E+30
        Dim dist As Double
        Dim retval As clsDrainPits


        For Each pit As clsDrainPits In pits
            dist = myutility.distance(point.X, point.Y, pit.x, pit.y)
            If dist < mindist Then
                mindist = dist
                retval = pit
            End If
        Next

        Return retval
    End Function
    ''' <summary>
    ''' Does the same search as the overload above, but reports whether any pit was found. When pits
    ''' is empty it returns False, pit is Nothing and minoffset stays 1.0E+30.
    ''' </summary>
    Public Function nearestPit(point As Point3d, ByRef pit As clsDrainPits, ByRef minoffset As Double) As Boolean
        Dim mindist As Double = 1.0E+30
        Dim dist As Double
        Dim retval As clsDrainPits = Nothing
        Dim minUS As Double

        Dim success As Boolean = False


        For Each thepit As clsDrainPits In pits
            dist = myutility.distance(point.X, point.Y, thepit.x, thepit.y)
            If dist < mindist Then
                mindist = dist
                retval = thepit
                success = True
            End If
        Next

        minoffset = mindist
        pit = retval
        Return success

    End Function

    ''' <summary>
    ''' Delete any annotation related to this network
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub deletepitsonscreen()
        ' Removes every cache entry whose key matches this network's annotation key, then flags
        ' the drawing and redraws it so the pit annotation disappears.
        Dim object1 As String = garsaTor.drainageNodeID(networkGUID.text)
        Dim adict = zdat.myCache.matchKeyListAlignAnnotate(object1)
        zdat.myCache.deleteKey(adict)
        SetUpdateFlag()
        updateDrawing()
    End Sub


    Public Sub drawCatchments(update As Boolean)
    End Sub

    ''' <summary>
    ''' The list is cleared first, so a missing file leaves it empty rather than stale. Every line
    ''' in the file, blank ones included, becomes one catchment through breakstring.
    ''' </summary>
    Public Sub readSWMMCatchments()
        swmmCatchments.Clear()

        Dim catchments() As String
        Dim catchline As String
        Dim thecatchment As clsDrainCatchmentSWMM
        If Not PBFileExists(swmmCatchFIleName) Then Return


        catchments = File.ReadAllLines(swmmCatchFIleName)

        For Each catchline In catchments
            thecatchment = New clsDrainCatchmentSWMM
            thecatchment.breakstring(catchline)
            swmmCatchments.Add(thecatchment)
        Next
    End Sub

    ''' <summary>
    ''' Writes one makeString line per catchment and overwrites the file, in the form
    ''' readSWMMCatchments parses back.
    ''' </summary>
    Public Sub saveSWMMCatchments()
        Dim catchmentLines As New List(Of String)

        For Each thecatchment As clsDrainCatchmentSWMM In swmmCatchments
            catchmentLines.Add(thecatchment.makeString)
        Next

        File.WriteAllLines(swmmCatchFIleName, catchmentLines.ToArray)

    End Sub

    Public Function swmmCatchFIleName() As String
        ' The file name is appended directly to folderName(), so that value must already end with
        ' a path separator.
        Dim retval As String = folderName() & "SWMMCatch.txt"

        Return retval
    End Function


    ''' <summary>
    ''' Writes one line per rational catchment to RatCatch.txt, replacing the whole file.
    ''' </summary>
    Public Sub saveCatchments()
        Dim catchmentLines As New List(Of String)

        For Each ratCatchment As clsDrainRationalData In rationalCatchments
            catchmentLines.Add(ratCatchment.makeString)
        Next

        File.WriteAllLines(ratCatchFIleName, catchmentLines.ToArray)

    End Sub

    Public Function ratCatchFIleName() As String
        Dim retval As String = folderName() & "RatCatch.txt"

        Return retval
    End Function

    ''' <summary>
    ''' Clears the list before checking for the file, so a missing file gives an empty list.
    ''' </summary>
    Public Sub readCatchments()
        rationalCatchments.Clear()

        If Not PBFileExists(ratCatchFIleName) Then Return


        Dim catchments() As String
        Dim catchline As String
        Dim splits() As String
        Dim splits2() As String
        Dim thecatchment As clsDrainRationalData

        catchments = File.ReadAllLines(ratCatchFIleName)

        For Each catchline In catchments
            splits = Split(catchline, "/*\", -1, CompareMethod.Text)
            splits2 = Split(splits(0), "-", -1, CompareMethod.Text)

            thecatchment = New clsDrainRationalData
            thecatchment.breakstring(splits(1))
            rationalCatchments.Add(thecatchment)

        Next

    End Sub
    ''' <summary>
    ''' Checks every pipe whose alignment accepts the point through checkOffsetSeg. It keeps the
    ''' pipe with the smallest absolute value returned in segno.
    ''' </summary>
    Public Function nearestPipe(point As Point3d, ByRef minOffset As Double, ByRef thepipe As clsDrainPipes) As Boolean
        Dim minoff As Double = 1.0E+30
        Dim minus As Double
        Dim segno As Double
        Dim retpipe As clsDrainPipes = Nothing
        Dim includedpoint As Boolean = False

        For Each drpipe As clsDrainPipes In pipes
            If drpipe.alignment.checkOffsetSeg(point.X, point.Y, minus, segno) Then
                If Math.Abs(segno) < minoff Then
                    minoff = Math.Abs(segno)
                    retpipe = drpipe
                    includedpoint = True
                End If
            End If
        Next


        ' When no alignment accepts the point, it returns False, thepipe is Nothing and minOffset
        ' is 1.0E+30.
        minOffset = minoff
        thepipe = retpipe
        Return includedpoint
    End Function


    ''' <summary>
    ''' Returns the plan distance to the closest pit, or 1.0E+30 when there are no pits.
    ''' </summary>
    Public Function nearestDist(point As Point3d) As Double
        Dim mindist As Double = 1.0E+30
        Dim dist As Double

        For Each pit As clsDrainPits In pits
            dist = myutility.distance(point.X, point.Y, pit.x, pit.y)
            If dist < mindist Then
                mindist = dist
            End If
        Next

        Return mindist

    End Function

    ''' <summary>
    ''' Finds loops by pruning. Pipes hanging off a pit with only one pipe are repeatedly marked as
    ''' branches, and whatever is left unmarked sits on or between cycles. For example, a triangle
    ''' of three pipes with one dangling pipe leaves the three triangle pipes in loops.
    ''' </summary>
    Public Function findloops(ByRef useraction As UserActionOnLoops, showMessage As Boolean) As Boolean
        Dim count As Integer
        Dim inte As Integer
        createNodeList()

        For Each pipe As clsDrainPipes In pipes
            pipe.isBranch = False
        Next

        ' Each productive pass marks at least one pipe, so the pass count is capped at pipes.Count
        ' + 1 to make sure the loop ends.
        count = pipes.Count
        inte = 0
        While removeBranches()
            inte = inte + 1
            If inte > count Then
                Exit While
            End If
        End While

        loops = New List(Of clsDrainPipes)
        For Each pipe As clsDrainPipes In pipes
            If Not pipe.isBranch Then
                loops.Add(pipe)
            End If
        Next

        ' Pruning removed entries from nodeIncomingPipeList, so it is rebuilt before returning
        ' here and in the no-loop branch. In the branch that highlights and asks the user, it is
        ' left pruned.
        If showMessage = False Then
            createNodeList()
            If loops.Count > 0 Then
                useraction = UserActionOnLoops.loopfoundNoMessage
                Return True
            Else
                useraction = UserActionOnLoops.noLoopsFound
                Return False
            End If
        End If

        If loops.Count > 0 Then
            highlightBranches(loops, True, True)

            Dim info1 As String = gettext(-9999, "This network has at least 1 loop. Create the network with loop(s)?")
            Dim anUOM As MsgBoxResult = yesNoMessage(info1)
            If anUOM = MsgBoxResult.Yes Then
                useraction = UserActionOnLoops.allowloop
            Else
                useraction = UserActionOnLoops.doNOTallowLoops
            End If
            Return True
        Else
            createNodeList()
            useraction = UserActionOnLoops.noLoopsFound
            Return False
        End If

    End Function
    ''' <summary>
    ''' Makes one pruning pass. A pipe is pruned from its upstream end first, and from its
    ''' downstream end only if that fails. Removals take effect at once, so later pipes in the same
    ''' pass can cascade.
    ''' </summary>
    Public Function removeBranches() As Boolean
        Dim us As clsDrainNodePipes
        Dim anyfound As Boolean = False

        For Each pipe As clsDrainPipes In pipes
            If pipe.isBranch Then Continue For

            If checkPitsOnNodes(pipe, pipe.us2Pit, pipe.ds1Pit) Then
                anyfound = True
            ElseIf checkPitsOnNodes(pipe, pipe.ds1Pit, pipe.us2Pit) Then
                anyfound = True
            End If


        Next

        Return anyfound

    End Function

    ''' <summary>
    ''' Prunes only when pit1 has exactly one listed pipe. Its node is removed and the pipe is
    ''' marked as a branch.
    ''' </summary>
    Public Function checkPitsOnNodes(pipe As clsDrainPipes, pit1 As clsDrainPits, pit2 As clsDrainPits) As Boolean
        Dim stop1 As Boolean = False
        Dim nodelist As clsDrainNodePipes

        If nodeIncomingPipeList.ContainsKey(pit1.globalPitID) Then
            nodelist = nodeIncomingPipeList.Item(pit1.globalPitID)
            If nodelist.incomingPipes.Count = 1 Then
                nodeIncomingPipeList.Remove(pit1.globalPitID)
                pipe.isBranch = True
                stop1 = True
                ' Taking the pipe out of the far pit's list can leave that pit with one pipe,
                ' which lets the next pass prune further along the chain.
                If nodeIncomingPipeList.ContainsKey(pit2.globalPitID) Then
                    nodelist = nodeIncomingPipeList.Item(pit2.globalPitID)
                    nodelist.incomingPipes.Remove(pipe)
                End If
            End If
        End If


        Return stop1

    End Function

    ''' <summary>
    ''' Gives pipes IDs 1 to n in list order, then renumbers pits so that each pit object shared by
    ''' several pipes gets only one number.
    ''' </summary>
    Public Sub renumber()
        For i1 = 0 To pipes.Count - 1
            pipes(i1).globalPipeID = i1 + 1

            'remove current pit data
            pipes(i1).ds1Pit.globalPitID = -1
            ' Every pit is reset before any is numbered. Because of that, the second loop's <=0
            ' test numbers a shared pit only the first time it is met.
            pipes(i1).us2Pit.globalPitID = -1

        Next


        ' The pit counter restarts at zero, so getnextPit begins a fresh sequence.
        counters.pipecounter = pipes.Count
        counters.pitcounter = 0

        'assign new pit data
        For i1 = 0 To pipes.Count - 1
            If pipes(i1).ds1Pit.globalPitID <= 0 Then pipes(i1).ds1Pit.globalPitID = getnextPit
            If pipes(i1).us2Pit.globalPitID <= 0 Then pipes(i1).us2Pit.globalPitID = getnextPit
        Next

        ' These lookups are keyed by pit or pipe number, so they must be rebuilt after
        ' renumbering.
        createpitlist()
        createPitsByCoordsDictionary()
        createPipeListDict()
    End Sub
    ''' <summary>
    ''' Builds the pit lookups first, then runs the pipe checks, then the node list, and finally the
    ''' spatial pipe index.
    ''' </summary>
    Public Sub createAllDictionaries()
        createpitlist()
        createPitsByCoordsDictionary()
        createPipeListDict()
        checkUSPipeList()
        checkPipeDict()
        createNodeList()
        buildPipeIndex(5.0#, 1.0#)
    End Sub


    ''' <summary>
    ''' Builds the network from the picked pipe. Returns False when the pipe is not found, or when
    ''' arrangeNetwork rejects an outlet that has more than one pipe.
    ''' </summary>
    Public Function createnetBranchingNetwork(pickedobject As String, pickedpoint As Point3d, updateNetWork As Boolean, tempNetwork As Boolean) As Boolean
        Dim adrainfirst As clsDrainPipes
        Dim errortext As String


        'first find the pipe with the lineID of pickedobject
        adrainfirst = findfirst(pipes, pickedobject, pickedpoint)
        If adrainfirst Is Nothing Then
            errortext = "Error.  Unable to locate starting pipe"
            MsgBox(errortext, , "Civil Site Design")
            Return False
        End If

        networkUP = New List(Of clsDrainPipes)
        If Not arrangeNetwork(pipes, adrainfirst, networkUP) Then Return False

        ' arrangeNetwork adds each pipe only after all pipes upstream of it, so reversing the list
        ' puts the picked outlet pipe at index 0.
        pipes = networkUP
        pipes.Reverse()
        networkUP = New List(Of clsDrainPipes)

        ' Only pits flagged during arrangeNetwork are kept, which drops pits the walk never
        ' reached.
        removeUnusedpits(pits)

        renumber()

        createNodeList()

        'update spatial dictionary
        dsPitNum.text = CStr(pipes(0).ds1Pit.globalPitID)

        ' Records the outlet pit's new number once renumbering has finished.
        Return True

    End Function

    ''' <summary>
    ''' Replaces each pipe's pit references with the instances in pitListByNumber that have the same
    ''' number, so pipes that share a number share one pit object. createpitlist must run first.
    ''' </summary>
    Sub assignStoredPitsToPipes()
        Dim dspitNumber As Integer

        For Each drainPipe As clsDrainPipes In pipes
            dspitNumber = drainPipe.ds1Pit.globalPitID
            drainPipe.ds1Pit = pitListByNumber.Item(dspitNumber)

            dspitNumber = drainPipe.us2Pit.globalPitID
            drainPipe.us2Pit = pitListByNumber.Item(dspitNumber)
        Next

    End Sub

    ''' <summary>
    ''' Asks each pipe to build its own profile.
    ''' </summary>
    Sub createpipeprofiles()
        For Each drainPipe As clsDrainPipes In pipes
            drainPipe.createProfile()
        Next
    End Sub

    ''' <summary>
    ''' This assumes pipes(i) is connected to pipes(i-1) - UD network
    ''' The profile creating process banks on this
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub createpipealignments()

        ' Asks each pipe to build its own alignment.
        For Each drainPipe As clsDrainPipes In pipes
            drainPipe.createalignment()
        Next

    End Sub
    ''' <summary>
    ''' Numbers only pits with a negative ID. Unlike renumber, it leaves an ID of zero unchanged.
    ''' </summary>
    Public Sub assignPermanentNumberToPits()
        For Each pipe1 As clsDrainPipes In pipes
            If pipe1.ds1Pit.globalPitID < 0 Then pipe1.ds1Pit.globalPitID = getnextPit()
            If pipe1.us2Pit.globalPitID < 0 Then pipe1.us2Pit.globalPitID = getnextPit()
        Next

    End Sub

    Public Sub createpitlist()

        pitListByNumber.Clear()

        For Each drpit As clsDrainPits In pits
            ' The first pit with a given number is kept, and later pits with the same number are
            ' ignored.
            If Not pitListByNumber.ContainsKey(drpit.globalPitID) Then pitListByNumber.Add(drpit.globalPitID, drpit)
        Next

    End Sub

    ''' <summary>
    ''' Replaces the caller's list with a new list of the flagged pits, keeping their order.
    ''' </summary>
    Public Sub removeUnusedpits(ByRef pitlist As List(Of clsDrainPits))
        Dim newlist As New List(Of clsDrainPits)

        For Each drpit As clsDrainPits In pitlist
            If drpit.usedInNetwork Then newlist.Add(drpit)

        Next

        pitlist = newlist

    End Sub

    ''' <summary>
    ''' Looks up the outlet pit of pipes(0) in the node list and fails if more than one pipe is
    ''' listed there.
    ''' </summary>
    Function singlePipeAtOutlet() As Boolean
        Dim nodelist As New Dictionary(Of Integer, keeplist)
        Dim dsnode As clsDrainPits
        Dim errordata As String

        dsnode = pipes(0).ds1Pit
        Dim prodelayer As clsDrainNodePipes = nodeIncomingPipeList.Item(dsnode.globalPitID)
        If prodelayer.incomingPipes.Count > 1 Then
            errordata = "Error. End node is connected to more than 1 pipe"
            MsgBox(errordata, , "Civil Site Design")
            Return False
        End If

        Return True

    End Function

    Function isLooped() As Boolean
        Dim errordata As String


        ' A connected network without loops is a tree, so it has one more pit than pipes. For
        ' example, 4 pits and 3 pipes pass, while a triangle of 3 pits and 3 pipes is reported as
        ' looped.
        If pits.Count - pipes.Count <> 1 Then
            errordata = "Error. This network has a loop"
            MsgBox(errordata, , "Civil Site Design")
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Walks upstream depth first on a stack, starting from firstpipe. networkup is a shared list,
    ''' so pipes added here are seen by the caller.
    ''' </summary>
    Public Function arrangeNetwork(listOfPipes As List(Of clsDrainPipes), firstpipe As clsDrainPipes, networkup As List(Of clsDrainPipes)) As Boolean
        Dim errordata As String
        Dim inode As Integer
        Dim workingPipe As clsDrainPipes
        Dim usPipe As clsDrainPipes
        Dim pitlist As keeplist
        Dim checkstack As New Stack(Of clsDrainPipes)
        Dim nodelist As New Dictionary(Of Integer, keeplist)



        createTempDictionary(listOfPipes, nodelist)
        pitlist = nodelist.Item(firstpipe.ds1Pit.globalPitID)
        ' The downstream pit of the starting pipe must touch only that pipe.
        If pitlist.pipesWithNode.Count > 1 Then
            errordata = "Error. End node is connected to more than 1 pipe"
            MsgBox(errordata, , "Civil Site Design")
            Return False
        End If

        checkstack.Push(firstpipe)
        firstpipe.usedInNetwork = True

        While checkstack.Count <> 0

            ' The pipe on top of the stack stays there until returnPipe supplies no more pipes at
            ' its upstream pit. It is then popped and appended, so each pipe lands after
            ' everything upstream of it.
            inode = checkstack.Peek.us2Pit.globalPitID
            pitlist = nodelist.Item(inode)
            usPipe = pitlist.returnPipe(inode)

            ' Only pipes appended here, and their two pits, are flagged usedInNetwork.
            ' removeUnusedpits relies on those flags.
            If usPipe Is Nothing Then
                workingPipe = checkstack.Pop
                networkup.Add(workingPipe)
                workingPipe.usedInNetwork = True
                workingPipe.ds1Pit.usedInNetwork = True
                workingPipe.us2Pit.usedInNetwork = True
            Else
                checkstack.Push(usPipe)
            End If
        End While

        For Each pipe As clsDrainPipes In networkup

        Next

        Return True
    End Function

    ''' <summary>
    ''' Maps each pit number to the pipes at either end, so both ends of every pipe are listed. It
    ''' also clears every pipe's usedInNetwork flag.
    ''' </summary>
    Private Sub createTempDictionary(listOfPipes As List(Of clsDrainPipes), pitdict As Dictionary(Of Integer, keeplist))
        Dim pitlist As keeplist

        For Each drPipe As clsDrainPipes In listOfPipes

            drPipe.usedInNetwork = False

            'addpit1
            If pitdict.ContainsKey(drPipe.ds1Pit.globalPitID) Then
                pitlist = pitdict.Item(drPipe.ds1Pit.globalPitID)
                pitlist.pipesWithNode.Add(drPipe)
            Else
                pitlist = New keeplist
                pitlist.pipesWithNode.Add(drPipe)
                pitlist.pitno = drPipe.ds1Pit.globalPitID
                pitdict.Add(drPipe.ds1Pit.globalPitID, pitlist)
            End If


            'addpit2
            If pitdict.ContainsKey(drPipe.us2Pit.globalPitID) Then
                pitlist = pitdict.Item(drPipe.us2Pit.globalPitID)
                pitlist.pipesWithNode.Add(drPipe)
            Else
                pitlist = New keeplist
                pitlist.pipesWithNode.Add(drPipe)
                pitlist.pitno = drPipe.us2Pit.globalPitID
                pitdict.Add(drPipe.us2Pit.globalPitID, pitlist)
            End If

        Next

    End Sub
    ''' <summary>
    ''' Returns the pipe whose entity handle matches the pick. If the picked point is not strictly
    ''' nearer the downstream pit, the pits are swapped so the downstream pit lies at the pick.
    ''' </summary>
    Public Function findfirst(listOfPipes As List(Of clsDrainPipes), pickedobject As String, pickedpoint As Point3d) As clsDrainPipes
        For Each drPipe As clsDrainPipes In listOfPipes
            If drPipe.autocadData.entityHandle = pickedobject Then
                findfirst = drPipe

                Dim dist1 As Double = myutility.distance(drPipe.ds1Pit.x, drPipe.ds1Pit.y, pickedpoint.X, pickedpoint.Y)
                Dim distancetoans As Double = myutility.distance(drPipe.us2Pit.x, drPipe.us2Pit.y, pickedpoint.X, pickedpoint.Y)

                ' For example, with the downstream pit at (0,0), the upstream pit at (10,0) and a
                ' pick at (9,0), the distances are 9 and 1, so the pits are swapped. A tie also
                ' swaps.
                If dist1 < distancetoans Then Exit Function

                drPipe.pitSwap()

                Exit Function

            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Builds the handle dictionary only when it is empty, so it does not reflect pipes added later
    ''' until it is cleared.
    ''' </summary>
    Public Sub checkPipeDict()
        'if no pipes exist in the dictionary, build one
        If pipeDict.Count = 0 Then buildPipes()
    End Sub

    ''' <summary>
    ''' Keys each pipe by its entity handle and skips blank handles. Dictionary.Add throws on a
    ''' repeated handle, so handles must be unique.
    ''' </summary>
    Public Sub buildPipes()

        pipeDict.Clear()
        For Each pipe1 As clsDrainPipes In pipes
            If Trim(pipe1.autocadData.entityHandle) <> "" Then pipeDict.Add(pipe1.autocadData.entityHandle, pipe1)
        Next
    End Sub

    'add all connected pipes to the network
    Public Sub createNetworkWATERSUPPLY(dlayer As String, pickedObj As String)
        ' Collects every entity on the given layer in model space and reads each one inside a
        ' single read transaction.
        Dim selset As SelectionSet
        Dim objectIdcoll As Teigha.DatabaseServices.ObjectIdCollection

        layer = dlayer

        ' A new network gets a GUID, which deletepitsonscreen uses to build its annotation key.
        If Trim(networkGUID.text) = "" Then networkGUID.text = Guid.NewGuid.ToString
        checkPipeDict()

        selset = selectionSetModelSpace(layer)

        objectIdcoll = New Teigha.DatabaseServices.ObjectIdCollection(selset.GetObjectIds)

        Dim entyt As Entity
        Dim pline As Polyline, aline As Line, arc As Arc
        Dim alwpoly As AcadLWPolyline, alin As AcadLine, anarc As AcadArc
        Dim ignoremodifierclas As New clsIgnoreObjectModify

        Dim pipedata As clsDrainPipes
        Dim pitstart As clsDrainPits, pitend As clsDrainPits


        Using tr1 As Transaction = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction

            For Each anObjID As ObjectId In objectIdcoll
                entyt = tr1.GetObject(anObjID, OpenMode.ForRead)

                ' Entities are matched on the upper-cased name of their managed type. Each LINE
                ' becomes a pipe from its start point to its end point, carrying its handle and
                ' length.
                Select Case UCase(entyt.GetType.Name)
                    Case "POLYLINE"
                    Case "LINE"
                        aline = entyt
                        alin = aline.AcadObject
                        addPipe(aline.StartPoint, aline.EndPoint, alin.Handle, aline.Length, pipesEnumNewEntities.line, True)
                    Case "ARC"

                End Select

            Next

            tr1.Commit()
        End Using

        ignoremodifierclas.resetIgnoreSetting()

        ' The pit list is rebuilt before the node list. connectionTest follows the same order.
        createpitlist()
        createNodeList()


    End Sub

    ''' <summary>
    ''' Given a pipe and a one of its pits returns the connected pits
    ''' </summary>
    ''' <param name="testPipe"></param>
    ''' <param name="testPit"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function connectionTest(testPipe As clsDrainPipes, testPit As clsDrainPits) As List(Of clsDrainPits)

        ' Returns the pits reached from testPit without crossing testPipe, meaning the pits on
        ' testPit's side of that pipe. It returns Nothing if testPit is not one of the pipe's
        ' ends.
        Dim errortext As String
        Dim apit As clsDrainNodePipes, bpit As clsDrainNodePipes
        Dim allList As List(Of Integer)

        'first check the test pit is in the test pipe
        If testPit.globalPitID <> testPipe.ds1Pit.globalPitID And testPit.globalPitID <> testPipe.us2Pit.globalPitID Then
            errortext = GetText(-9999, "Error. Pit is not contained in the pipe")
            okMessage(errortext)
            Return Nothing
        End If

        createpitlist()
        createNodeList()
        ' Every node's visited flag is cleared before the walk, so it starts from a clean state.
        setNodelistNoVisitors()
        Dim checkPipe As clsDrainPipes = testPipe
        Dim checkstack As New Stack(Of Integer)
        checkstack.Push(testPit.globalPitID)
        Dim inode As Integer
        While checkstack.Count <> 0

            inode = checkstack.Pop
            apit = nodeIncomingPipeList.Item(inode)
            ' A pit can be pushed more than once before it is visited. This check on pop makes
            ' sure each pit is expanded only once.
            If apit.visited = True Then
            Else
                apit.visited = True
                For Each y As clsDrainPipes In apit.incomingPipes
                    ' The test pipe is skipped by matching globalPipeID, so pipe numbers must be
                    ' unique. For example, in a chain P1–A–P2–B–P3 tested with pipe B at P2, the
                    ' walk reaches P1 and P2 only.
                    If y.globalPipeID <> checkPipe.globalPipeID Then

                        'check US pit on this pipe
                        bpit = nodeIncomingPipeList.Item(y.ds1Pit.globalPitID)
                        If Not bpit.visited Then checkstack.Push(y.ds1Pit.globalPitID)

                        'check DS pit on this pipe
                        bpit = nodeIncomingPipeList.Item(y.us2Pit.globalPitID)
                        If Not bpit.visited Then checkstack.Push(y.us2Pit.globalPitID)

                    End If
                Next
            End If
        End While

        ' findUSEDitems supplies the pit numbers, and each one is then looked up in
        ' pitListByNumber.
        allList = findUSEDitems()

        Dim alist As New List(Of clsDrainPits)

        For Each thenumber As Integer In allList
            Dim yyp As clsDrainPits = pitListByNumber.Item(thenumber)
            alist.Add(yyp)
        Next

        Return alist

    End Function

    Public Sub highlightPipesInPitList(pitlist As List(Of clsDrainPits), update As Boolean)

        ' Highlights the pipes whose two ends are both in pitlist and redraws only when update is
        ' True.
        Dim thepipelist As List(Of clsDrainPipes) = pipelistFromPits(pitlist)

        highlightBranches(thepipelist, True, False)

        If update = True Then
            SetUpdateFlag()
            updateDrawing()
        End If

    End Sub

    ''' <summary>
    ''' Overwrites every pit's usedInNetwork flag, first clearing them all and then setting only the
    ''' pits in pitlist. Anything relying on flags from arrangeNetwork loses them.
    ''' </summary>
    Public Function pipelistFromPits(pitlist As List(Of clsDrainPits)) As List(Of clsDrainPipes)
        For Each drPit As clsDrainPits In pits
            drPit.usedInNetwork = False
        Next

        For Each drPit As clsDrainPits In pitlist
            drPit.usedInNetwork = True
        Next

        Dim thepipelist As List(Of clsDrainPipes) = New List(Of clsDrainPipes)

        For Each drainPipe As clsDrainPipes In pipes

            ' A pipe is returned only when both of its pits are in pitlist, so pipes at the edge
            ' of the set are left out.
            If drainPipe.ds1Pit.usedInNetwork And drainPipe.us2Pit.usedInNetwork Then
                thepipelist.Add(drainPipe)
            End If
        Next

        Return thepipelist

    End Function
End Class

' Builds and updates a drainage network of pits (nodes) and pipes, either from linework found in
' the drawing or from a list of points, and holds the network's form settings. A pit is found or
' made through a key built from its X and Y rounded to 3 decimals, so pipe ends at the same
' rounded point share one pit. Each pipe links a ds1Pit to a us2Pit, and pit and pipe IDs come
' from shared counters, with negative IDs given to temporary pits. somePipesAreDisconnected needs
' the node lists built first; it walks the network from one pipe and can prune pits and pipes it
' does not reach. Settings sit in formSettings, whose order set in New is the position order that
' saveGUID writes and breakGUID reads.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teigha.Geometry
Imports System.Text
Imports System.Math
Imports ardEnums50
Imports Teigha.DatabaseServices
Imports ardAssemblyOne

Partial Public Class clsDrainNetwork1
    Implements IGenericDraw
    '====================================================================================
    Public Function somePipesAreDisconnected(ByVal selectedItem As String) As pipesEnumNew
        'Runs at start of checknetwork.
        '   creates pit and node lists
        '   then checks that all pipes in found linework are connected to the NETWORK
        '   consequently the network array has to be created before hand. 
        createpitlist()
        ' createNodeList fills nodeIncomingPipeList, which the walk below looks up by pit ID, so
        ' it must be built before the walk.
        createNodeList()
        ' Clears every visited flag so that marks left by an earlier walk do not make pits look
        ' reached.
        setNodelistNoVisitors()

        ' selectedItem is looked up as a key of pipeDict, which addPipe fills by entity handle. An
        ' unknown key returns startError before any list is changed.
        If pipeDict.ContainsKey(selectedItem) = False Then
            Dim errorMessage As String = "Error.  Initial entity not in pipe list"
            MsgBox(errorMessage, vbOKOnly, "Civil Site Design")
            Return pipesEnumNew.startError
        End If


        Dim startPipe As clsDrainPipes = pipeDict(selectedItem)
        Dim theStack As New Stack(Of Integer)
        ' Depth-first walk with an explicit stack of pit IDs, seeded with the start pipe's
        ' downstream pit. A pit can be pushed more than once before it is popped, so the visited
        ' check at pop time skips repeats.
        theStack.Push(startPipe.ds1Pit.globalPitID)

        While theStack.Count <> 0
            Dim thisPitNumber As Integer = theStack.Pop
            Dim nodepipes As clsDrainNodePipes = nodeIncomingPipeList(thisPitNumber)
            If nodepipes.visited = True Then Continue While
            nodepipes.visited = True
            ' Both end pits of each listed pipe are pushed, so the walk crosses a pipe whichever
            ' end it was listed from. Every pit ID met must have an entry in nodeIncomingPipeList.
            ' Example: pipes 1-2 and 2-3 with a separate pipe 7-8, starting on 1-2, mark pits 1, 2
            ' and 3, and leave 7 and 8 unvisited.
            For Each inP As clsDrainPipes In nodepipes.incomingPipes
                Dim thispit As clsDrainNodePipes = nodeIncomingPipeList(inP.ds1Pit.globalPitID)
                If thispit.visited = False Then theStack.Push(inP.ds1Pit.globalPitID)

                thispit = nodeIncomingPipeList(inP.us2Pit.globalPitID)
                If thispit.visited = False Then theStack.Push(inP.us2Pit.globalPitID)
            Next
        End While


        'lists visited and unvisited items
        '   these are identified by pitnumbers
        '   that have not been visited.

        Dim unused As List(Of Integer) = findunuseditems()

        ' Any unreached pit counts as disconnected. OK keeps only the reached part of the network
        ' and Cancel returns startABort with the lists unchanged.
        If unused.Count > 0 Then
            Dim myuserResult As MsgBoxResult = MsgBox("Error. There are disconnected objects. OK to continue, Cancel to exit", MsgBoxStyle.OkCancel, "Civil Site Design")


            If myuserResult = vbOK Then
                ' Every pit is marked as used first, then the flag is cleared for each unreached
                ' ID, so usedInNetwork reflects only this walk.
                For Each lwPit As clsDrainPits In pits
                    lwPit.usedInNetwork = True
                Next
                For Each uPit As Integer In unused
                    ' pitListByNumber comes from createpitlist at the start, and the unreached IDs
                    ' come from nodeIncomingPipeList, so each must be present in both.
                    Dim myPit As clsDrainPits = pitListByNumber(uPit)
                    myPit.usedInNetwork = False
                Next
                '   this removes redundant items from the network
                '   pits
                Dim newPitlist As New List(Of clsDrainPits)
                For Each lwpit As clsDrainPits In pits
                    If lwpit.usedInNetwork = True Then
                        newPitlist.Add(lwpit)
                    End If
                Next
                pits = newPitlist
                'pipes
                Dim newPipeList As New List(Of clsDrainPipes)
                ' A pipe is dropped if either of its end pits was dropped, so no kept pipe points
                ' at a removed pit. Example: a pipe between kept pit 4 and removed pit 9 is
                ' excluded.
                For Each ks As clsDrainPipes In pipes
                    If ks.ds1Pit.usedInNetwork = False Or ks.us2Pit.usedInNetwork = False Then
                        'exclude
                    Else
                        newPipeList.Add(ks)
                    End If
                Next
                pipes = newPipeList
                '   recreate dictionaries
                createpitlist()
                createPitsByCoordsDictionary()
                createPipeListDict()

            Else
                Return pipesEnumNew.startABort
            End If
        End If
        Return pipesEnumNew.startContinue
    End Function
    '====================================================================================
    Public Sub deletePipesLineWorkByHandle()
        'this deletes the pipe line work.

        Dim MyMessage As String = "Do you wish to delete the existing linework?"

        ' Only Yes deletes anything. Any other answer leaves the drawing as it is.
        Dim response As MsgBoxResult = MsgBox(MyMessage, MsgBoxStyle.YesNo, "Civil Site Design")
        If response = vbYes Then
            Dim clslistErase As New List(Of ObjectId)
            Dim entityId As ObjectId
            ' Each pipe's stored handle is resolved to an ObjectId, and handles that do not
            ' resolve are skipped. The collected ids are erased in one deleteEntity call after the
            ' loop, and the pipes list itself is left unchanged.
            For Each myPipe As clsDrainPipes In pipes
                'the collection is by object handle. a potential for duplicates but unlikely

                If clsACW.getObjIDFromHandle(myPipe.autocadData.entityHandle, entityId) Then
                    clslistErase.Add(entityId)
                End If
            Next
            clsACW.deleteEntity(clslistErase)
        End If

    End Sub
    '====================================================================================
    Public Function findunuseditems() As List(Of Integer)
        'creates a list of nodes that have not been visited
        Dim re As New List(Of Integer)
        ' Reads the flags left by the last walk, so the result is only meaningful after the
        ' traversal. Right after setNodelistNoVisitors it returns every node. It returns
        ' node.globalPitID rather than the dictionary key.
        For Each kvp As KeyValuePair(Of Integer, clsDrainNodePipes) In nodeIncomingPipeList
            If kvp.Value.visited = False Then
                re.Add(kvp.Value.node.globalPitID)
            End If
        Next
        Return re
    End Function
    '====================================================================================
    Public Function findUSEDitems() As List(Of Integer)
        'creates a list of nodes that have been visited
        Dim re As New List(Of Integer)
        ' The complement of findunuseditems: between them, every node in nodeIncomingPipeList is
        ' listed exactly once.
        For Each kvp As KeyValuePair(Of Integer, clsDrainNodePipes) In nodeIncomingPipeList
            If kvp.Value.visited = True Then
                re.Add(kvp.Value.node.globalPitID)
            End If
        Next
        Return re
    End Function
    '====================================================================================
    Public Sub setNodelistNoVisitors()
        ' Must run before each new walk, because the walk treats any node that is already marked
        ' as done.
        For Each nodelist As KeyValuePair(Of Integer, clsDrainNodePipes) In nodeIncomingPipeList
            nodelist.Value.visited = False
        Next
    End Sub
    '====================================================================================
    Public Sub createservice(ByVal IPS As List(Of clsPolyGeometryIP), ByVal setting As String)
        ' Only X and Y are copied from each vertex, so Z keeps the clsXyzPoint default when the
        ' list reaches creatservice.
        Dim the3dlist As New cls3DCoordinateList0
        For Each ip As clsPolyGeometryIP In IPS
            Dim myPt3d As New clsXyzPoint
            myPt3d.x = ip.x
            myPt3d.y = ip.y
            the3dlist.coords.Add(myPt3d)
        Next
        Call creatservice(the3dlist, setting)
    End Sub
    '====================================================================================
    Public Sub creatservice(ByVal the3dlist As cls3DCoordinateList0, ByVal setting As String)
        'creates the service centreline

        'create nodes
        For item As Integer = 0 To the3dlist.coords.Count - 1
            ' addNode reuses a pit already at the same rounded XY, and new pits get permanent IDs
            ' from getnextPit.
            addNode(the3dlist.coords.Item(item).x, the3dlist.coords.Item(item).y, False)
        Next item

        dsPitNum.text = "1" 'this pit becomes the overall downstream pit

        Dim thisPit As clsDrainPits
        Dim nextPit As clsDrainPits

        For item As Integer = 0 To the3dlist.coords.Count - 2
            ' Assumes that index item in pits is the pit for vertex item. This holds when pits was
            ' empty before and no two vertices round to the same key.
            thisPit = pits.Item(item)
            nextPit = pits.Item(item + 1)
            Dim myPipe As New clsDrainPipes
            myPipe.network = Me
            ' Each pair of consecutive vertices becomes one pipe, running from vertex i
            ' (downstream) to vertex i+1 (upstream). For example, 4 vertices give 3 pipes.
            myPipe.globalPipeID = getnextpipe()
            myPipe.autocadData.entitytype = pipesEnumNewEntities.line
            myPipe.autocadData.entityHandle = ""
            myPipe.ds1Pit = thisPit
            myPipe.us2Pit = nextPit
            myPipe.pipeFamily = cboDefaultClass.text
            myPipe.pipeSize = cboDefaultSize.text
            ' Class and size are assigned before the alignment and profile are made, so
            ' actualPipe.cover5 and the profile levels are ready for the default case below.
            myPipe.assignPipeClassandSize()
            myPipe.createalignment()
            myPipe.createProfile()

            ' The setting chooses which level the vertex Z sets at both ends, and it hard-locks
            ' both ends. The comparison ignores case because of UCase.
            Select Case UCase(setting)
                Case "TOP"
                    myPipe.ds1PipeLevels.TopLevel = the3dlist.coords.Item(item).z
                    myPipe.ds1PipeLevels.lock = pipelock.HardLock
                    myPipe.us2PipeLevels.TopLevel = the3dlist.coords.Item(item + 1).z
                    myPipe.us2PipeLevels.lock = pipelock.HardLock
                Case "INVERT"
                    myPipe.ds1PipeLevels.InvertLevel = the3dlist.coords.Item(item).z
                    myPipe.ds1PipeLevels.lock = pipelock.HardLock
                    myPipe.us2PipeLevels.InvertLevel = the3dlist.coords.Item(item + 1).z
                    myPipe.us2PipeLevels.lock = pipelock.HardLock
                Case "BOTTOM"
                    myPipe.ds1PipeLevels.BottomLevel = the3dlist.coords.Item(item).z
                    myPipe.ds1PipeLevels.lock = pipelock.HardLock
                    myPipe.us2PipeLevels.BottomLevel = the3dlist.coords.Item(item + 1).z
                    myPipe.us2PipeLevels.lock = pipelock.HardLock
                Case "OBVERT"
                    myPipe.ds1PipeLevels.ObvertLevel = the3dlist.coords.Item(item).z
                    myPipe.ds1PipeLevels.lock = pipelock.HardLock
                    myPipe.us2PipeLevels.ObvertLevel = the3dlist.coords.Item(item + 1).z
                    myPipe.us2PipeLevels.lock = pipelock.HardLock

                ' GRADE sets no level here. The pipes are graded after the dictionaries are built.
                Case "GRADE"
                ' Any other setting, blank included, puts the top of pipe at the profile level
                ' minus cover. Example: a dsProfileLevel of 50.00 with cover5 of 1.20 gives a
                ' TopLevel of 48.80.
                Case Else
                    myPipe.ds1PipeLevels.TopLevel = myPipe.dsProfileLevel - myPipe.actualPipe.cover5
                    myPipe.ds1PipeLevels.lock = pipelock.HardLock
                    myPipe.us2PipeLevels.TopLevel = myPipe.usProfileLevel - myPipe.actualPipe.cover5
                    myPipe.us2PipeLevels.lock = pipelock.HardLock
            End Select


            pipes.Add(myPipe)
        Next item
        ' The dictionaries are built once, after all pipes exist, so gradePipes and the drawing
        ' see the complete network.
        createAllDictionaries()
        If UCase(setting) = "GRADE" Then
            gradePipes()
        End If

        drawNodesAndPipes(True)
        save()
    End Sub
    '====================================================================================
    Public Sub addPipe(ByVal startPoint As Point3d, ByVal endPoint As Point3d, ByVal comHandle As String,
                    ByVal length As Double, ByVal entitytype As pipesEnumNewEntities, ByVal setepanetFlag As Boolean)
        'the pipes dictionary should already be complete.

        Dim pipe1 As clsDrainPipes

        ' A known handle keeps its existing pipe and ID. The pipe's ends are re-pointed to the
        ' pits at the current end coordinates, so a moved end attaches to whichever pit is at the
        ' new rounded XY.
        If pipeDict.ContainsKey(comHandle) Then
            pipe1 = pipeDict(comHandle)
            pipe1.foundInDrawing = True
            pipe1.ch.length = length
            'The nodes may have been moved or resized;
            '   consequently if the entity is still in the network then the nodes may have to be resized.
            pipe1.ds1Pit = addNode(startPoint.X, startPoint.Y, False)
            pipe1.us2Pit = addNode(endPoint.X, endPoint.Y, False)
        Else
            'new pipe
            '   find nodes
            Dim pit1 As clsDrainPits = addNode(startPoint.X, startPoint.Y, False)
            Dim pit2 As clsDrainPits = addNode(endPoint.X, endPoint.Y, False)
            ' For a new handle, an existing pipe between the same two pits is reused when findPipe
            ' finds one. Otherwise a fresh pipe with the next permanent ID is added. In both cases
            ' the handle is then registered in pipeDict.
            If findPipe(pit1.globalPitID, pit2.globalPitID, pipe1) Then

            Else
                pipe1 = New clsDrainPipes
                pipe1.network = Me
                pipes.Add(pipe1)

                pipe1.globalPipeID = getnextpipe()
                pipe1.ds1Pit = pit1
                pipe1.us2Pit = pit2
            End If
            pipe1.foundInDrawing = True
            pipe1.autocadData.entitytype = entitytype
            pipe1.autocadData.entityHandle = comHandle
            pipeDict.Add(comHandle, pipe1)
            pipe1.ch.length = length
            pipe1.autocadData.entityHandle = comHandle

            pipe1.createalignment()
            ' The string "1" is what marks the pipe as EPANet.
            If setepanetFlag = True Then pipe1.isEPANet = "1"
        End If
    End Sub
    '====================================================================================
    Public Sub interpolateWSLevels()
        'a design surface has to be selected.
        Dim degsurfNum As Integer = zdat.mysurface.findSurface(cboDesignSurface.text)
500:
        ' A result of 0 means no surface was found. If the chosen name still matches no surface,
        ' the command ends.
        If degsurfNum = 0 Then
            ' The dialog leaves the chosen name in gPb.surfaceName, which is copied into the
            ' setting before the lookup is retried.
            Dim frm As New frmSelectSurface
            frm.UserForm_Initialize()
            frm.Text = "Select default surface"
            Bricscad.ApplicationServices.Application.ShowModalDialog(frm)
            cboDesignSurface.text = gPb.surfaceName
            degsurfNum = zdat.mysurface.findSurface(cboDesignSurface.text)
            ' When the retry finds a surface, GoTo 500 rechecks the now non-zero number and
            ' carries on. When it finds none, the command ends.
            If degsurfNum = 0 Then Exit Sub
            GoTo 500
        End If
        For Each myPit As clsDrainPits In pits
            ' Only pits whose level is exactly 0 are filled. A failure from getHeight is swallowed
            ' and leaves that pit at 0.
            If myPit.DTMSurfaceLevel = 0 Then
                Try
                    myPit.DTMSurfaceLevel = zdat.mysurface.getHeight(degsurfNum, myPit.x, myPit.y)
                Catch ex As Exception
                End Try
            End If
        Next
        For Each mypipe As clsDrainPipes In pipes
            ' A pipe with no family or size gets one from the pipe tables before actualPipe
            ' dimensions are read.
            If Trim(mypipe.pipeFamily) = "" Or mypipe.pipeSize = "" Then
                drawingData.pipeTables.getAnyPipe(mypipe)
            End If
            ' The depth from the surface to the invert is cover plus top wall plus internal
            ' diameter. For example, 1.20 + 0.05 + 0.30 = 1.55, so a surface level of 50.00 gives
            ' an invert of 48.45.
            Dim CentreLineToInverTDepth As Double = mypipe.actualPipe.cover5 + mypipe.actualPipe.topwallthicknessD + mypipe.actualPipe.internalDiameter3

            ' An invert level larger than 1e8 in size is treated as unset. Levels that were
            ' already set are kept here, and graded again from the surface below.
            If Math.Abs(mypipe.ds1PipeLevels.InvertLevel) > 100000000 Then
                ' Each end uses its own pit's surface level with the same depth. Example: with a
                ' depth of 1.55, ds ground 50.00 and us ground 51.00 give inverts of 48.45 and
                ' 49.45.
                mypipe.ds1PipeLevels.InvertLevel = mypipe.ds1Pit.DTMSurfaceLevel - CentreLineToInverTDepth
            End If
            If Math.Abs(mypipe.us2PipeLevels.InvertLevel) > 100000000 Then
                mypipe.us2PipeLevels.InvertLevel = mypipe.us2Pit.DTMSurfaceLevel - CentreLineToInverTDepth
            End If

        Next
        ' Reading the network graded its pipes against the ground of a network without a surface:
        ' their profiles and inverts are made again from the surface, as the next read makes them.
        createpipeprofiles()
        ' Grading runs after the profiles are rebuilt, so it works from the new profiles.
        gradePipes()
    End Sub
    '====================================================================================
    Public Function addNode(ByVal x As Double, ByVal y As Double, ByVal isTemporary As Boolean) As clsDrainPits
        'this creates a new pit after checking that there is not a similar pit

        Dim myPit As clsDrainPits = findPitByXYKey(x, y)

        ' A pit is made only when none exists at the rounded coordinate. Otherwise the existing
        ' pit is returned unchanged and isTemporary has no effect. Temporary pits get negative IDs
        ' from nextPitTemp and others get counter IDs.
        If myPit Is Nothing Then
            myPit = New clsDrainPits
            If isTemporary Then
                myPit.globalPitID = nextPitTemp()
            Else
                myPit.globalPitID = getnextPit()
            End If
            myPit.x = x
            myPit.y = y
            ' Registering the pit under its key and in pits makes later calls at the same rounded
            ' XY return this pit.
            addPitToCoords(myPit)

            pits.Add(myPit)
            myPit.network = Me
        End If
        Return myPit
    End Function
    '====================================================================================
    Public Sub createPitsByCoordsDictionary()
        'this creates the dictionary of pits used to store coordinates
        pitsbycoords.Clear()
        ' When two pits share a rounded key, the first one in pits keeps the key, because
        ' addPitToCoords ignores later duplicates.
        For Each myPit As clsDrainPits In pits
            addPitToCoords(myPit)
        Next
    End Sub
    '====================================================================================
    Public Sub createPitsAndPipes(ByVal objects As List(Of clsLinePipe), ByVal updateNetwork As Boolean)
        'this creates or updates pits and pipes.
        '   if updating the network then a dictionary of objects has to be created for the pipes.
        '   the pipe and pit dictionaries have to be updated as well.
        '   the nodes pit may be resized.
        '    the prevous network is input also.

        Dim pipehandleDict As New Dictionary(Of String, clsDrainPipes)
        ' A fresh build clears all pits and pipes. An update keeps them, re-indexes the pits by
        ' coordinates, clears their used flags and indexes the pipes by handle for matching.
        If updateNetwork = False Then
            pits.Clear()
            pipes.Clear()
            pitsbycoords.Clear() 'this refreshes the pit number given to each X-Y coord
        Else
            pitsbycoords.Clear()
            For Each lwPit As clsDrainPits In pits
                addPitToCoords(lwPit)
                lwPit.usedInNetwork = False
            Next
            For Each Lwpipe As clsDrainPipes In pipes
                Lwpipe.usedInNetwork = False
                Lwpipe.pipeReused = False
                ' Two existing pipes with the same handle make Dictionary.Add raise an exception
                ' here.
                pipehandleDict.Add(Lwpipe.autocadData.entityHandle, Lwpipe)
            Next
        End If

        ' Resets temporary numbering, so the first nextPitTemp call in this pass returns -2.
        tempPitNumbers = -1


        For Each lwObject As clsLinePipe In objects
            'for each sewer object found in the line search routines
            'find pit1
            Dim pit1 As clsDrainPits
            ' Pits made here always get temporary negative IDs, in both modes. Pits found by key
            ' keep the ID they already had.
            pit1 = findPitByXYKey(lwObject.startPt.x, lwObject.startPt.y)
            If pit1 Is Nothing Then
                'the 3D coordinate is first in the line sewers list
                pit1 = New clsDrainPits
                pit1.globalPitID = nextPitTemp()
                pit1.x = lwObject.startPt.x
                pit1.y = lwObject.startPt.y
                addPitToCoords(pit1)
                pits.Add(pit1)
                pit1.network = Me
            End If

            'find pit2
            Dim pit2 As clsDrainPits
            pit2 = findPitByXYKey(lwObject.endPt.x, lwObject.endPt.y)
            If pit2 Is Nothing Then
                'the 3D coordinate is first in the line sewers list
                pit2 = New clsDrainPits
                pit2.globalPitID = nextPitTemp()
                pit2.x = lwObject.endPt.x
                pit2.y = lwObject.endPt.y
                addPitToCoords(pit2)
                pits.Add(pit2)
                'end pit
                pit2.network = Me
            End If

            'find the pipe
            Dim thepipe1 As clsDrainPipes
            ' pipeReused is set True on every pipe matched or made in this pass. It serves as the
            ' "seen" flag for the pruning at the end.
            If updateNetwork = False Then
                'the pipe is new    
                thepipe1 = New clsDrainPipes(cboDefaultClass.text, cboDefaultSize.text)
                thepipe1.pipeReused = True
                thepipe1.globalPipeID = getnextpipe()
                pipes.Add(thepipe1)
            Else
                'need to 1st see if there is a match on object id - this comes through as a handle.
                'new linework around an old pit but the  old linework has not been assigned to it.
                'searches against the pipehandleDict

                If pipehandleDict.ContainsKey(lwObject.entityHandle) Then
                    'existing pipe
                    thepipe1 = pipehandleDict(lwObject.entityHandle)
                    ' A handle match reuses the existing pipe with its ID and levels. Only its
                    ' pits, drawing data and length are replaced below.
                    thepipe1.pipeReused = True
                Else
                    'pipe is new

                    thepipe1 = New clsDrainPipes(cboDefaultClass.text, cboDefaultSize.text)
                    thepipe1.pipeReused = True
                    thepipe1.globalPipeID = getnextpipe()
                    pipes.Add(thepipe1)
                End If
            End If

            'create
            thepipe1.ds1Pit = pit1
            thepipe1.us2Pit = pit2
            thepipe1.autocadData.entityHandle = lwObject.entityHandle
            ' The pipe's autocadData becomes the clsLinePipe object from the search itself, so its
            ' handle and entity type come from that object.
            thepipe1.autocadData = lwObject
            thepipe1.ch.length = lwObject.length
            thepipe1.network = Me
        Next

        ' In update mode, a pipe whose handle was not among the objects keeps pipeReused False and
        ' is dropped. Pits are not pruned here.
        If updateNetwork Then
            'eliminate pipes without a network object
            Dim newpipeLIst As New List(Of clsDrainPipes)
            For Each apipe As clsDrainPipes In pipes
                If apipe.pipeReused Then
                    newpipeLIst.Add(apipe)
                End If
            Next
            pipes = newpipeLIst
        End If
    End Sub
    '====================================================================================
    '====================================================================================
    Public Function getnextCatchment() As Integer
        ' Returns the counter after incrementing it, so consecutive calls give consecutive
        ' numbers.
        counters.catchmentCounter += 1
        Return counters.catchmentCounter
    End Function
    '====================================================================================
    Public Function nextPitTemp() As Integer
        'returns thenext pit number
        tempPitNumbers -= 1
        ' Counts downwards, so temporary pit IDs are negative and get more negative with each
        ' call.
        Return tempPitNumbers
    End Function
    '====================================================================================
    Public Function getnextPit() As Integer
        'returns thenext pit number
        counters.pitcounter += 1
        Return counters.pitcounter
    End Function
    '====================================================================================
    Public Function getnextpipe() As Integer
        'returns thenext pipe number
        counters.pipecounter += 1
        Return counters.pipecounter
    End Function
    '====================================================================================
    Public Sub addPitToCoords(ByVal thePit As clsDrainPits)
        'creatres a dictionary of pit numbers by coordinates
        'the key is a manufactured key using the x and y values
        Dim tolerance As Double = 0.001
        ' Builds the key by rounding to 3 decimals; Str writes a period decimal and Trim removes
        ' its leading space. Example: (100.12349, 200.5) gives "100.123-200.5". Points that round
        ' to the same values share one pit.
        Dim xs As Double = Round(thePit.x, 3)
        Dim ys As Double = Round(thePit.y, 3)
        Dim xyKey As String = Trim(Str(xs)) & "-" & Trim(Str(ys))
        ' The first pit registered under a key keeps it, and later pits with the same key are not
        ' added.
        If pitsbycoords.ContainsKey(xyKey) = False Then
            pitsbycoords.Add(xyKey, thePit)
        End If
    End Sub
    '====================================================================================
    Public Function findPitByXYKey(ByVal x As Double, ByVal y As Double) As clsDrainPits
        ' Must build exactly the same key as addPitToCoords and pitXYKey, so any change to the
        ' format has to be made in all three.
        Dim xs As Double = Round(x, 3)
        Dim ys As Double = Round(y, 3)
        Dim xyKey As String = Trim(Str(xs)) & "-" & Trim(Str(ys))
        ' Returns Nothing when no pit has this key, which callers use to decide to make a new pit.
        If pitsbycoords.ContainsKey(xyKey) Then
            Return pitsbycoords(xyKey)
        Else
            Return Nothing
        End If
    End Function
    '====================================================================================
    Public Function pitXYKey(thepit As clsDrainPits) As String
        'same key as the function above for a given pit
        Dim xs As Double = Round(thepit.x, 3)
        Dim ys As Double = Round(thepit.y, 3)
        Dim xyKey As String = Trim(Str(xs)) & "-" & Trim(Str(ys))
        Return xyKey
    End Function
    '====================================================================================
    Public Sub settype(ByVal selection As String)
        cboNetworkType.text = CStr(900)
    End Sub
    '====================================================================================
    Public Function containshandle(ByVal objecthandle As String) As Boolean
        'look for the handle in the pipes collection.
        For Each holdingPipe As clsDrainPipes In pipes
            ' Linear scan over all pipes. Option Compare Text makes this string equality ignore
            ' case.
            If holdingPipe.autocadData.entityHandle = objecthandle Then
                Return True
            End If
        Next
        Return False
    End Function
    '====================================================================================
    Public Function saveGUIDforNetworks() As String
        Dim bob As New Text.StringBuilder
        ' Writes the component count 2, the separator and then only the network GUID.
        bob.Append(2)
        bob.Append("/*\")  '<= joins the network properties to network and the length of this component
        appendItem(bob, networkGUID.text) 'the calculations are appended to this item
        Return bob.ToString
    End Function
    '====================================================================================
    Public Function saveGUID() As String
        Dim bob As New Text.StringBuilder

        bob.Append(2)
        bob.Append("/*\")  '<= joins the network properties to network and the length of this component
        ' Writes every setting in formSettings order. Numeric settings use the "G17" format so
        ' that the value read back is the same double.
        For Each frmSetting As clsDataStorage In formSettings
            If frmSetting.useValue Then
                appendItem(bob, CStr(frmSetting.Value.ToString("G17"))) 'the calculations are appended to this item
            Else
                appendItem(bob, frmSetting.text) 'the calculations are appended to this item
            End If
        Next
        Return bob.ToString
    End Function
    '====================================================================================
    Public Sub breakGUID(ByVal data As String)
        ' Matches by position: piece i goes to setting i. Missing trailing pieces leave the later
        ' settings unchanged, and extra pieces are ignored.
        Dim stuff As String() = Split(data, "|")
        Dim holdingFormSetting As clsDataStorage
        For i As Integer = 0 To formSettings.Count - 1
            holdingFormSetting = formSettings.Item(i)
            If i > UBound(stuff) Then
                'do nothing - the data being passed to us is deficient.
            Else
                formSettings.Item(i).textProp = stuff(i)
                If holdingFormSetting.useValue Then
                    ' Numeric settings are parsed with myUVal, and text settings are recomputed
                    ' with computeVal(0).
                    holdingFormSetting.Value = myUVal(stuff(i))
                Else
                    formSettings(i).computeVal(0)
                End If
            End If
        Next
    End Sub
    '====================================================================================
    Public Sub New()
        ' Creates the collections and one clsDataStorage per setting, then lists the settings in
        ' formSettings in a fixed order.
        specifiedFlows.parentNetwork = Me
        swmmCatchments = New List(Of clsDrainCatchmentSWMM)
        pipeListByNumber = New Dictionary(Of Integer, clsDrainPipes)
        exportInformation = New clsexporttoswmm
        profilePipes = New List(Of clsDrainPipes)
        pipeDict = New Dictionary(Of String, clsDrainPipes)
        exportToEPANET = New clsWaterexporttoepanet(Me)
        profiles = New clsWaterNetworkProfiles1(Me)
        pitFit = New Dictionary(Of String, clsPitList)

        txtsNetworkName = New clsDataStorage("txtsNetworkName", "", controltype.textbox)
        cboNetworkType = New clsDataStorage("cboNetworkType", "", controltype.combo)
        cboDefaultClass = New clsDataStorage("cboDefaultClass", "", controltype.combo)
        cboDefaultSize = New clsDataStorage("cboDefaultSize", "", controltype.combo)
        cboDesignSurface = New clsDataStorage("cboDesignSurface", "", controltype.combo)
        cboExistingSUrface = New clsDataStorage("cboExistingSUrface", "", controltype.combo)
        cboLocation = New clsDataStorage("cboLocation", "", controltype.combo)
        cboReturnPeriodMajor = New clsDataStorage("cboReturnPeriod", "", controltype.combo)
        cboReturnPeriodMinor = New clsDataStorage("cboReturnPeriodMinor", "", controltype.combo)
        ' networkNumber, networkGUID, hasLoop and dsPitNum are all named "z" and typed
        ' nonformItem, so they are told apart only by their position in formSettings.
        networkNumber = New clsDataStorage("z", "", controltype.nonformItem)
        networkGUID = New clsDataStorage("z", "", controltype.nonformItem)
        ' Each new instance gets a fresh GUID, which breakGUID can later overwrite with a stored
        ' one.
        networkGUID.text = Guid.NewGuid().ToString
        chkUseClass = New clsDataStorage("chkUseClass", "", controltype.check)
        chkUseName = New clsDataStorage("chkUseName", "", controltype.check)
        chkDrawSimple = New clsDataStorage("chkDrawSimple", "", controltype.check)
        txtdMinimumSlopePercen = New clsDataStorage("txtdMinimumSlopePercen", "", controltype.textbox)
        txtdMinDropm = New clsDataStorage("txtdMinDropm", "", controltype.textbox)
        txtdSumpm = New clsDataStorage("txtdSumpm", "", controltype.textbox)
        chkNumberNodes = New clsDataStorage("chkNumberNodes", "", controltype.check)
        chkPipes = New clsDataStorage("chkPipes", "", controltype.check)
        cboDrawingLayer = New clsDataStorage("cboDrawingLayer", "", controltype.combo)
        txtdNodeSize = New clsDataStorage("txtdNodeSize", "", controltype.textbox)
        cboNodeStyle = New clsDataStorage("cboNodeStyle", "", controltype.combo)
        txtdPipeSize = New clsDataStorage("txtdPipeSize", "", controltype.textbox)
        cboPipeStyle = New clsDataStorage("cboPipeStyle", "", controltype.combo)
        cbo_CATCH_Layer = New clsDataStorage("cbo_CATCH_Layer", "", controltype.combo)
        cbo_CATCH_Marker = New clsDataStorage("cbo_CATCH_Marker", "", controltype.combo)
        chkpipeclass = New clsDataStorage("chkpipeclass", "", controltype.check)
        chknetworkname = New clsDataStorage("chknetworkname", "", controltype.check)
        chkLoopPermitted = New clsDataStorage("chkLoopPermitted", "", controltype.check)
        hasLoop = New clsDataStorage("z", "", controltype.nonformItem)
        dsPitNum = New clsDataStorage("z", "", controltype.nonformItem)

        ' This order is the storage order. Inserting a setting in the middle shifts the position
        ' of every later setting in saved strings.
        formSettings = New List(Of clsDataStorage)
        formSettings.Add(txtsNetworkName)
        formSettings.Add(cboNetworkType)
        formSettings.Add(cboDefaultClass)
        formSettings.Add(cboDefaultSize)
        formSettings.Add(cboDesignSurface)
        formSettings.Add(cboExistingSUrface)
        formSettings.Add(cboLocation)
        formSettings.Add(cboReturnPeriodMajor)
        formSettings.Add(cboReturnPeriodMinor)
        formSettings.Add(networkNumber)
        formSettings.Add(networkGUID)
        formSettings.Add(chkUseClass)
        formSettings.Add(chkUseName)
        formSettings.Add(chkDrawSimple)
        formSettings.Add(txtdMinimumSlopePercen)
        formSettings.Add(txtdMinDropm)
        formSettings.Add(txtdSumpm)
        formSettings.Add(chkNumberNodes)
        formSettings.Add(chkPipes)
        formSettings.Add(cboDrawingLayer)
        formSettings.Add(txtdNodeSize)
        formSettings.Add(cboNodeStyle)
        formSettings.Add(txtdPipeSize)
        formSettings.Add(cboPipeStyle)
        formSettings.Add(cbo_CATCH_Layer)
        formSettings.Add(cbo_CATCH_Marker)
        formSettings.Add(chkpipeclass)
        formSettings.Add(chknetworkname)
        formSettings.Add(chkLoopPermitted)
        formSettings.Add(hasLoop)
        formSettings.Add(dsPitNum)

        VGESettings = New clsDynamicVGESettings
        vgeDepths = New clsVGEDpeths1
        vgeSUrfaces = New clsVGESurface1
    End Sub
    '====================================================================================
    Public Sub createPipeListDict()
        'creates the dictionary of pipes by pipe number
        pipeListByNumber.Clear()
        For Each myPipe As clsDrainPipes In pipes
            ' When two pipes share an ID, the first one in pipes is kept and the rest are skipped.
            If pipeListByNumber.ContainsKey(myPipe.globalPipeID) = False Then
                pipeListByNumber.Add(myPipe.globalPipeID, myPipe)
            End If
        Next
    End Sub
    '====================================================================================
    Public Sub createdefaultlevels()
        'sets invert levels for pipes that have no level yet
        Dim lastPVI As Integer
        ' An invert larger than 1e22 in size counts as unset. With at least two PVIs, each end
        ' goes 1 below the PVI at that end, otherwise it is set to 100. Example: PVIs running from
        ' 52.0 to 53.5 give ds 51.0 and us 52.5.
        For Each myPipe As clsDrainPipes In pipes
            lastPVI = myPipe.profilePVIsDStoUS.Count - 1
            If Math.Abs(myPipe.ds1PipeLevels.InvertLevel) > 1.0E+22 Then
                If lastPVI > 0 Then
                    myPipe.ds1PipeLevels.InvertLevel = myPipe.profilePVIsDStoUS(0).elevation - 1
                Else
                    myPipe.ds1PipeLevels.InvertLevel = 100
                End If
            End If
            If Math.Abs(myPipe.us2PipeLevels.InvertLevel) > 1.0E+22 Then
                If lastPVI > 0 Then
                    myPipe.us2PipeLevels.InvertLevel = myPipe.profilePVIsDStoUS(lastPVI).elevation - 1
                Else
                    myPipe.us2PipeLevels.InvertLevel = 100
                End If
            End If
        Next
    End Sub
End Class

' Editing operations on a drain network that is held as lists of pits and pipes, with lookup
' dictionaries rebuilt from those lists. The operations are tracing between pits, merging in
' foreign pipes or another network, re-rooting at a new outlet, deleting pipes or pits, moving
' nodes, drawing catchment markers, and assigning and grouping fittings. Most edits change `pits`
' and `pipes` first and then call `createAllDictionaries`, `drawNodesAndPipes` and `save` in that
' order, so `pitListByNumber`, `pipeListByNumber` and `nodeIncomingPipeList` are only current
' after the rebuild. Each path search builds a new Dijkstra.NET graph, and a pit's
' `routeListLocation` is its graph index. `Option Compare Text` makes the string comparisons here
' case-insensitive.
Option Compare Text
Imports Bricscad.ApplicationServices
Imports BricscadDb
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports Teigha.Geometry
Imports GrxCAD.DatabaseServices
Imports GrxCAD.EditorInput
Imports GrxCAD.Geometry
Imports GrxCAD.ApplicationServices
Imports System.Environment
Imports System.IO
Imports System.Data.OleDb
Imports torriRia.FileHelpers
Imports torriRia.modStandardRoutines
Imports torriRia.ytestRoutineMod1
Imports torriRia.modPublics
Imports Encoding = System.Text.Encoding
Imports Dijkstra.NET.Model
Imports Dijkstra.NET.ShortestPath
Imports Dijkstra.NET.Extensions
Imports Dijkstra.NET.Contract
Partial Public Class clsDrainNetwork1
    Implements IGenericDraw

    ''' <summary>
    ''' Returns the pits on the shortest route between two pits, one profile entry per pit with only
    ''' `pit1No` set. Every pit's `routeListLocation` is overwritten with its index in `pitlist`,
    ''' which is also the order the pits are added to the graph.
    ''' </summary>
    Public Function fillpath(startNode As clsDrainPits, endNode As clsDrainPits, checkPipeFlag As Boolean) As List(Of clsWaterNetworkProfileSequence)
        Dim pitlist As New List(Of clsDrainPits)
        For Each apit In pits
            pitlist.Add(apit)
            apit.routeListLocation = pitlist.Count - 1
        Next
        Dim g As New Dijkstra.NET.Model.Graph(Of clsDrainPits, String)
        For Each avert In pitlist
            g.AddNode(avert)
        Next
        Dim dist As Integer

        For Each apipe In pipes
            If (checkPipeFlag = True) AndAlso (apipe.omitfromJoining = True) Then
                Continue For
            Else
                ' The Double length is multiplied by 1000 and rounded into an Integer weight, so
                ' three decimals survive: a length of 12.3456 gives 12346.
                dist = apipe.ch.length * 1000
                ' Each pipe is connected in both directions, so the search ignores flow direction.
                ' With `checkPipeFlag` set, pipes marked `omitfromJoining` are left out of the
                ' graph.
                g.Connect(apipe.ds1Pit.routeListLocation, apipe.us2Pit.routeListLocation, dist, "A")
                g.Connect(apipe.us2Pit.routeListLocation, apipe.ds1Pit.routeListLocation, dist, "A")
            End If
        Next
        Dim solver As New Dijkstra.NET.ShortestPath.Dijkstra(Of clsDrainPits, String)(g)
        Dim result As IShortestPathResult

        result = solver.Process(startNode.routeListLocation, endNode.routeListLocation)
        Dim path As IEnumerable(Of UInteger)
        path = result.GetPath()
        Dim profile0 As New List(Of clsWaterNetworkProfileSequence)
        Dim profile1 As clsWaterNetworkProfileSequence

        For Each n In path
            profile1 = New clsWaterNetworkProfileSequence
            profile1.pit1No = pitlist.Item(n).globalPitID
            profile0.Add(profile1)
        Next
        Return profile0

    End Function

    ''' <summary>
    ''' `Val` gives 0 for non-numeric combo text, so that text maps to enum value 0.
    ''' </summary>
    Function networkTypeInEnglish() As String
        Dim networkType As pipesEnumNew
        networkType = Val(cboNetworkType.text)
        Return clsACW.returnNetworkType(networkType)

    End Function
    Public Function splitpipe(thePipe As clsDrainPipes, distfromDs As Double) As Boolean

    End Function
    ''' <summary>
    ''' Adopts pipes from elsewhere. Each end pit other than `oldpit` gets a fresh number and joins
    ''' this network. Ends still carrying `oldpit`'s number are moved onto `attachpit`. Every pipe
    ''' then gets a new pipe number and a regenerated alignment and profile.
    ''' </summary>
    Public Sub merge(oldpipes As List(Of clsDrainPipes), oldpit As clsDrainPits, attachpit As clsDrainPits)
        For Each apipe In oldpipes
            ' Marking with -1 keeps `oldpit`'s number on its ends, so the rewiring loop can still
            ' find them.
            If Not apipe.ds1Pit.globalPitID = oldpit.globalPitID Then
                apipe.ds1Pit.globalPitID = -1
            End If
            If Not apipe.us2Pit.globalPitID = oldpit.globalPitID Then
                apipe.us2Pit.globalPitID = -1
            End If
        Next
        createpitlist()
        For Each apipe In oldpipes
            ' A pit shared by two pipes is renumbered only once: after the first pipe assigns its
            ' number, the second pipe no longer sees -1, so the pit is not added twice.
            If apipe.ds1Pit.globalPitID = -1 Then
                apipe.ds1Pit.globalPitID = getnextPit()
                Me.pitListByNumber.Add(apipe.ds1Pit.globalPitID, apipe.ds1Pit)
                Me.pits.Add(apipe.ds1Pit)
            End If
            If apipe.us2Pit.globalPitID = -1 Then
                apipe.us2Pit.globalPitID = getnextPit()
                Me.pitListByNumber.Add(apipe.us2Pit.globalPitID, apipe.us2Pit)
                Me.pits.Add(apipe.us2Pit)
            End If
        Next
        For Each apipe In oldpipes
            ' Rewiring comes after renumbering, so only ends still carrying oldpit's number that
            ' were not renumbered into this network are moved onto attachpit.
            If apipe.ds1Pit.globalPitID = oldpit.globalPitID AndAlso Not Me.pits.Contains(apipe.ds1Pit) Then
                apipe.ds1Pit = attachpit
            End If
            If apipe.us2Pit.globalPitID = oldpit.globalPitID AndAlso Not Me.pits.Contains(apipe.us2Pit) Then
                apipe.us2Pit = attachpit
            End If
            apipe.globalPipeID = getnextpipe()
            apipe.createalignment()
            apipe.createProfile()
            pipes.Add(apipe)
        Next
        createAllDictionaries()
        drawNodesAndPipes(True)
        save()


    End Sub
    ''' <summary>
    ''' Same as the pipe-list overload, but takes the whole pit list of `oldnetwork`. Its `oldpit`
    ''' entry is replaced in that list by `attachpit` instead of being added here. Every other pit
    ''' is renumbered and appended to `Me.pits`.
    ''' </summary>
    Public Sub merge(oldnetwork As clsDrainNetwork1, oldpit As clsDrainPits, attachpit As clsDrainPits)
        For apipenumber = 0 To oldnetwork.pits.Count - 1
            If oldnetwork.pits(apipenumber).globalPitID = oldpit.globalPitID Then
                oldnetwork.pits(apipenumber) = attachpit
            Else
                oldnetwork.pits(apipenumber).globalPitID = getnextPit()
                Me.pits.Add(oldnetwork.pits(apipenumber))
            End If

        Next
        For Each apipe In oldnetwork.pipes
            ' Only ends that still hold `oldpit`'s number and were not adopted into `Me.pits` are
            ' moved to `attachpit`.
            If apipe.ds1Pit.globalPitID = oldpit.globalPitID AndAlso Not Me.pits.Contains(apipe.ds1Pit) Then
                apipe.ds1Pit = attachpit
            End If
            If apipe.us2Pit.globalPitID = oldpit.globalPitID AndAlso Not Me.pits.Contains(apipe.us2Pit) Then
                apipe.us2Pit = attachpit
            End If
            apipe.globalPipeID = getnextpipe()
            Me.pipes.Add(apipe)
            apipe.createalignment()
            apipe.createProfile()

        Next
        createAllDictionaries()
        drawNodesAndPipes(True)
        save()
    End Sub
    ''' <summary>
    ''' Re-roots the network at `outletNode`. The node must have at most one pipe in
    ''' `incomingPipes`, which, as `listOfPipesAbove` shows, also holds the node's `outpipe`. A node
    ''' absent from `nodeIncomingPipeList` is reported and nothing changes.
    ''' </summary>
    Public Sub newoutlet(outletNode As clsDrainPits)
        Dim errormessage As String
        If nodeIncomingPipeList.ContainsKey(outletNode.globalPitID) Then
            Dim anodeN As clsDrainNodePipes
            anodeN = nodeIncomingPipeList.Item(outletNode.globalPitID)
            If anodeN.incomingPipes.Count > 1 Then
                errormessage = gettext(-9999, "Error. There is more than 1 pipe from this node. Node number")
                errormessage = errormessage & " " & outletNode.globalPitID
                okMessage(errormessage)
                Exit Sub
            End If
            Dim anOutPipeN As clsDrainPipes
            anOutPipeN = anodeN.incomingPipes.Item(0)
            ' The pipe is flipped when the outlet sits at its `us2Pit` end, so the outlet becomes
            ' the `ds1Pit` of the starting pipe passed to `arrangeNetwork`.
            If anOutPipeN.us2Pit.globalPitID = outletNode.globalPitID Then
                anOutPipeN.pitSwap()
            End If
            networkUP = New List(Of clsDrainPipes)
            If arrangeNetwork(pipes, anOutPipeN, networkUP) = False Then
                errormessage = gettext(-9999, "Error. Remake of network did not work")
                errormessage = errormessage & " " & outletNode.globalPitID
                okMessage(errormessage)
                Exit Sub
            End If
            ' `networkUP` is replaced by a new list after it is handed to `Me.pipes`, so the field
            ' and the pipe list are not the same object. The order `arrangeNetwork` produced is
            ' then reversed before the dictionaries are rebuilt.
            Me.pipes = networkUP
            networkUP = New List(Of clsDrainPipes)
            Me.pipes.Reverse()
            createAllDictionaries()
        Else
            errormessage = gettext(-9999, "Error. Node not found")
            errormessage = errormessage & " " & outletNode.globalPitID
            okMessage(errormessage)
            Exit Sub
        End If
        drawNodesAndPipes(True)
        save()
    End Sub
    ''' <summary>
    ''' Deletes a pipe, widening the deletion to upstream pipes or a whole side branch when the user
    ''' confirms. `apitlist` comes from `connectionTest` at the `ds1Pit` end and `dslist` from the
    ''' `us2Pit` end.
    ''' </summary>
    Public Sub deletePipe(pipeToDelete As clsDrainPipes, update As Boolean)
        Dim message As String

        Dim apitlist As List(Of clsDrainPits)
        Dim templist As List(Of clsDrainPipes)
        templist = Nothing
        apitlist = connectionTest(pipeToDelete, pipeToDelete.ds1Pit)
        Dim dslist As List(Of clsDrainPits)

        dslist = connectionTest(pipeToDelete, pipeToDelete.us2Pit)

        ' A pipe touching the pit numbered in `dsPitNum` is refused at either end, before anything
        ' is changed or saved.
        If (pipeToDelete.ds1Pit.globalPitID = Val(dsPitNum.text)) Then
            message = gettext(-9999, "Error.  Cannot delete DS node. Use New Outlet first")
            okMessage(message)
            Exit Sub
        End If
        If (pipeToDelete.us2Pit.globalPitID = Val(dsPitNum.text)) Then
            message = gettext(-9999, "Error.  Cannot delete DS node. Use New Outlet first")
            okMessage(message)
            Exit Sub
        End If
        Dim firstOrLast As Boolean
        firstOrLast = False
        ' Only the pipe itself is deleted when either end's list has a single pit, or when
        ' `apitlist` covers every pit in the network.
        If (apitlist.Count = 1) Or (dslist.Count = 1) Then
            firstOrLast = True
        End If
        If apitlist.Count = pits.Count Then
            firstOrLast = True
        End If

        If firstOrLast Then
            templist = New List(Of clsDrainPipes)
            templist.Add(pipeToDelete)
            deletepipesGeneric(templist)
            GoTo final
        End If
        ' In a branching network, everything upstream of the pipe is collected and highlighted.
        ' The user is asked only when that list is non-empty. Cancelling clears the highlight and
        ' exits without saving or redrawing.
        If Me.networkIsBranching() Then

            templist = listOfPipesAbove(pipeToDelete)
            highlightBranches(templist, True, True)
            templist.Add(pipeToDelete)
            If templist.Count > 1 Then
                message = gettext(-9999, "The selected pipe has upstream pipes. Do you want to delete all the pipes?")
                Dim form1 As New frmZoomPanQuestion
                form1.Label1.Text = message
                form1.extents = pitExtents(dslist)
                If Bricscad.ApplicationServices.Application.ShowModalDialog(form1) = System.Windows.Forms.DialogResult.OK Then
                Else
                    highlightBranches(Nothing, False, False)
                    Exit Sub
                End If
            End If
            deletepipesGeneric(templist)

        Else
            ' Otherwise the user is asked about the `apitlist` side first, then about the `dslist`
            ' side. If both are declined, nothing is deleted, but the code still falls through to
            ' save and redraw.
            message = gettext(-9999, "There is a branch connected to this pipe.  Do you wish to delete the branch?")
            highlightPipesInPitList(apitlist, True)
            Dim form1 As New frmZoomPanQuestion
            form1.Label1.Text = message
            form1.extents = pitExtents(apitlist)
            If Bricscad.ApplicationServices.Application.ShowModalDialog(form1) = System.Windows.Forms.DialogResult.OK Then
                templist = pipelistFromPits(apitlist)
                templist.Add(pipeToDelete)
                deletepipesGeneric(templist)
            Else
                highlightPipesInPitList(dslist, True)
                Dim form2 As New frmZoomPanQuestion
                form2.Label1.Text = message
                form2.extents = pitExtents(dslist)
                If Bricscad.ApplicationServices.Application.ShowModalDialog(form2) = System.Windows.Forms.DialogResult.OK Then
                    templist = pipelistFromPits(dslist)
                    templist.Add(pipeToDelete)
                    deletepipesGeneric(templist)
                End If
            End If

        End If

' Every path that deletes something reaches here. `update` controls both the redraw and whether
' the drawing refresh is forced.
final:
        save()
        highlightBranches(Nothing, False, False)
        drawNodesAndPipes(update)
        If Not update = False Then
            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
        End If

    End Sub
    ''' <summary>
    ''' Bounding box of the given pits, built up point by point through `checkxy`, used as the zoom
    ''' extents for the question dialogs.
    ''' </summary>
    Function pitExtents(pitlist As List(Of clsDrainPits)) As clsMaxMin
        Dim maxmin As New clsMaxMin
        For Each apit In pitlist
            maxmin.checkxy(apit.x, apit.y)
        Next
        Return maxmin
    End Function
    ''' <summary>
    ''' Removes the listed pipes by pipe number, then keeps only the pits still touched by a
    ''' remaining pipe. For example, deleting the only pipe into a dead-end pit also drops that pit,
    ''' and deleting every pipe leaves no pits.
    ''' </summary>
    Public Sub deletepipesGeneric(templist As List(Of clsDrainPipes))
        createPipeListDict()
        Dim pitlist As List(Of clsDrainPits)
        For Each apit In Me.pits
            apit.usedInNetwork = False
        Next

        For Each apipe In templist
            If Me.pipeListByNumber.ContainsKey(apipe.globalPipeID) Then
                pipeListByNumber.Remove((apipe.globalPipeID))
            End If
        Next
        ' `pipes` is rebuilt from `pipeListByNumber`, so its order follows the dictionary's
        ' enumeration, not the previous list order.
        pipes.Clear()
        For Each kvp In pipeListByNumber
            pipes.Add(kvp.Value)
        Next
        For Each apipe In pipes
            apipe.ds1Pit.usedInNetwork = True
            apipe.us2Pit.usedInNetwork = True
        Next
        pitlist = New List(Of clsDrainPits)
        pitlist.Capacity = pits.Count
        For Each apit In pits
            If apit.usedInNetwork = True Then
                pitlist.Add(apit)
            End If
        Next
        pits = pitlist
        createAllDictionaries()

    End Sub
    ''' <summary>
    ''' Refills `pits` and `pipes` from the two number dictionaries, so the dictionaries decide both
    ''' the content and the order.
    ''' </summary>
    Public Sub turndictionaryinlists()
        Me.pits.Clear()
        For Each kvp In pitListByNumber
            pits.Add(kvp.Value)
        Next
        pipes.Clear()
        For Each kvp In pipeListByNumber
            pipes.Add(kvp.Value)
        Next
    End Sub
    ''' <summary>
    ''' Depth-first walk upstream from the pipe's `us2Pit`. At each pit, every pipe except that
    ''' node's `outpipe` is pushed, then the walk continues from the popped pipe's `us2Pit`. The
    ''' starting pipe is not included, and every pit reached must have an entry in
    ''' `nodeIncomingPipeList`.
    ''' </summary>
    Public Function listOfPipesAbove(apipe As clsDrainPipes) As List(Of clsDrainPipes)

        Dim listofPipes As New List(Of clsDrainPipes)
        Dim pitC As clsDrainPits
        pitC = apipe.us2Pit
        Dim pipeStack As Stack(Of clsDrainPipes)
        pipeStack = New Stack(Of clsDrainPipes)
        Dim anodeN As clsDrainNodePipes
        anodeN = nodeIncomingPipeList.Item(pitC.globalPitID)
        Dim anOutPipeN As clsDrainPipes
        For Each thepipe In anodeN.incomingPipes
            If thepipe.globalPipeID <> anodeN.outpipe.globalPipeID Then
                pipeStack.Push(thepipe)
            End If
        Next
        Do While pipeStack.Count <> 0
            anOutPipeN = pipeStack.Pop
            listofPipes.Add(anOutPipeN)
            anodeN = nodeIncomingPipeList.Item(anOutPipeN.us2Pit.globalPitID)
            For Each thepipe In anodeN.incomingPipes
                If thepipe.globalPipeID <> anodeN.outpipe.globalPipeID Then
                    pipeStack.Push(thepipe)
                End If
            Next
        Loop
        Return listofPipes

    End Function
    ''' <summary>
    ''' Shortest route between the two ends of `checkPipe`. With `checkPipeFlag` set, only that pipe
    ''' is left out, so a returned path shows a second route joining its ends. Without the flag, the
    ''' pipe's own edge stays in the graph.
    ''' </summary>
    Public Function findloop(checkPipe As clsDrainPipes, checkPipeFlag As Boolean) As List(Of clsWaterNetworkProfileSequence)
        Dim pitlist As New List(Of clsDrainPits)
        Dim startNode As clsDrainPits
        startNode = checkPipe.ds1Pit
        Dim endNode As clsDrainPits
        endNode = checkPipe.us2Pit
        For Each apit In pits
            pitlist.Add(apit)
            apit.routeListLocation = pitlist.Count - 1
        Next
        Dim g As New Dijkstra.NET.Model.Graph(Of clsDrainPits, String)
        For Each avert In pitlist
            g.AddNode(avert)
        Next
        Dim dist As Integer

        For Each apipe In pipes
            If (checkPipeFlag = True) AndAlso (apipe.globalPipeID = checkPipe.globalPipeID) Then
                Continue For
            Else
                dist = apipe.ch.length * 1000
                g.Connect(apipe.ds1Pit.routeListLocation, apipe.us2Pit.routeListLocation, dist, "A")
                g.Connect(apipe.us2Pit.routeListLocation, apipe.ds1Pit.routeListLocation, dist, "A")
            End If
        Next
        Dim solver As New Dijkstra.NET.ShortestPath.Dijkstra(Of clsDrainPits, String)(g)
        Dim result As IShortestPathResult

        result = solver.Process(startNode.routeListLocation, endNode.routeListLocation)
        Dim path As IEnumerable(Of UInteger)
        path = result.GetPath()
        Dim profile0 As New List(Of clsWaterNetworkProfileSequence)
        Dim profile1 As clsWaterNetworkProfileSequence

        For Each n In path
            profile1 = New clsWaterNetworkProfileSequence
            profile1.pit1No = pitlist.Item(n).globalPitID
            profile0.Add(profile1)
        Next
        Return profile0


    End Function

    ''' <summary>
    ''' Removes a pit, either with its single pipe or by joining its two pipes into one. A pit with
    ''' more than one entry in `incomingPipes` is refused, and an unknown pit is reported.
    ''' </summary>
    Public Sub deletePit(pitToDelete As clsDrainPits)
        If nodeIncomingPipeList.ContainsKey(pitToDelete.globalPitID) Then
            Dim anodeN As clsDrainNodePipes
            anodeN = nodeIncomingPipeList.Item(pitToDelete.globalPitID)
            If anodeN.incomingPipes.Count > 1 Then
                Dim errormessage As String
                errormessage = gettext(-9999, "Error. There is more than 1 pipe from this node. Node number")
                errormessage = errormessage & " " & pitToDelete.globalPitID
                okMessage(errormessage)
                Exit Sub
            End If
            If anodeN.incomingPipes.Count = 1 Then
                Dim anOutPipeN As clsDrainPipes
                anOutPipeN = anodeN.incomingPipes.Item(0)
                Me.pits.Remove(pitToDelete)
                Me.pipes.Remove(anOutPipeN)
            Else
                Dim apipe1 As clsDrainPipes
                Dim apipe2 As clsDrainPipes
                apipe1 = anodeN.incomingPipes.Item(0)
                apipe2 = anodeN.incomingPipes.Item(1)
                Dim connectPit As clsDrainPits

                ' `connectPit` is the far end of `apipe1`. `apipe2`'s end at the deleted pit is
                ' moved onto it, and `apipe1` is then dropped, so `apipe2` spans both former
                ' pipes.
                If apipe1.us2Pit.globalPitID = pitToDelete.globalPitID Then
                    connectPit = apipe1.ds1Pit
                Else
                    connectPit = apipe1.us2Pit

                End If
                If apipe2.us2Pit.globalPitID = pitToDelete.globalPitID Then
                    apipe2.us2Pit = connectPit
                Else
                    apipe2.ds1Pit = connectPit
                End If
                Me.pits.Remove(pitToDelete)
                Me.pipes.Remove(apipe1)
            End If
            createAllDictionaries()
        Else
            Dim errormessage As String
            errormessage = gettext(-9999, "Error. Node not found")
            errormessage = errormessage & " " & pitToDelete.globalPitID
            okMessage(errormessage)
            Exit Sub
        End If
        drawNodesAndPipes(True)
        save()

    End Sub
    ''' <summary>
    ''' Any positive number in `dsPitNum` counts as branching; blank or "0" text gives False.
    ''' </summary>
    Public Function networkIsBranching() As Boolean
        If Val(dsPitNum.text) > 0 Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Builds, without drawing, a leader polyline from the pit to the catchment polyline's
    ''' centroid, plus a marker block at that point. If the polyline is not found, the point is the
    ''' pit offset by 5 in x and y. An unknown pit yields an empty collection with no `setOutXData`
    ''' key.
    ''' </summary>
    Public Sub drawSymbol(ByRef objects As clsMyObjectCollection, catchment As clsDrainRationalData)
        objects = New clsMyObjectCollection
        objects.updateBlock = True
        objects.updatePolyLines = True
        Dim apit As clsDrainPits
        Dim apitid As Integer
        Dim x1 As Double
        Dim y1 As Double
        apitid = Val(catchment.globalPitID)
        If Me.pitListByNumber.ContainsKey(apitid) = False Then
            GoTo endsub
        End If
        apit = pitListByNumber.Item(apitid)
        Dim thepoly As BricscadDb.AcadLWPolyline
        If clsACW.returnLWPoly(catchment.polyID, thepoly) = True Then
            modStandardRoutines.polycentroid(thepoly, x1, y1)
        Else
            x1 = apit.x + 5
            y1 = apit.y + 5
        End If
        Dim apline As clsAutocadPolyLine
        apline = New clsAutocadPolyLine
        objects.polylines.Add(apline)
        apline.addNextPoint(apit.x, apit.y)
        apline.addNextPoint(x1, y1)
        apline.polyLineLayer = Me.cbo_CATCH_Layer.text


        Dim anXYData As clsAutocadBlock
        anXYData = New clsAutocadBlock
        anXYData.x = x1
        anXYData.y = y1
        anXYData.name = Me.cbo_CATCH_Marker.text
        anXYData.blockLayer = Me.cbo_CATCH_Layer.text
        objects.blocks.Add(anXYData)
        ' The key "DCAT|" + network GUID + "|" + catchment number is how cached entities are
        ' matched to catchments later.
        objects.setOutXData = "DCAT|" & networkGUID.text & "|" & catchment.catchmentNumber
endsub:
    End Sub
    ''' <summary>
    ''' Redraws every catchment marker of this network. `allsetout` starts as all cached
    ''' "DCAT|guid|" entries. Each key redrawn is removed from it, so only stale keys remain to be
    ''' deleted. For example, if catchment 7 no longer has a pit, its key is left in `allsetout` and
    ''' is deleted after drawing.
    ''' </summary>
    Public Sub drawallCATCHsymbols()
        Dim allsetout As Dictionary(Of String, clsAutocadARDApplication)
        allsetout = zdat.myCache.matchKeyListAlignAnnotate("DCAT|" & Me.networkGUID.text & "|")
        clsACW.addLayer(cbo_CATCH_Layer.text)
        Dim setout6 As List(Of clsMyObjectCollection)
        setout6 = New List(Of clsMyObjectCollection)
        Dim objects As clsMyObjectCollection
        Dim apit As clsDrainPits


        For Each catchment In rationalCatchments
            If pitListByNumber.ContainsKey(catchment.globalPitID) Then
                apit = pitListByNumber.Item(catchment.globalPitID)
                drawSymbol(objects, catchment)
                setout6.Add(objects)
            End If

        Next
        For Each setobj In setout6
            If Not Trim(setobj.setOutXData) = "" Then
                If allsetout.ContainsKey(setobj.setOutXData) Then
                    allsetout.Remove(setobj.setOutXData)
                End If
            End If

        Next
        zdat.myCache.drawSetOutObjects(setout6)
        zdat.myCache.deleteKey((allsetout))
        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()

    End Sub
    ''' <summary>
    ''' Draws one catchment marker and adds it to the cache under its `setOutXData` key.
    ''' </summary>
    Public Sub drawSymbol(catchment As clsDrainRationalData)

        clsACW.addLayer(Me.cbo_CATCH_Layer.text)
        Dim objects As clsMyObjectCollection
        drawSymbol(objects, catchment)
        zdat.myCache.addEntities((objects.setOutXData), False, Teigha.DatabaseServices.LineWeight.LineWeight000, objects)

        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()

    End Sub
    ''' <summary>
    ''' Re-sorts each fitting-prefix group; it depends on `displaySortNumber` already being set, as
    ''' `orderbyprofiles` does.
    ''' </summary>
    Public Sub sortFittingLists()
        For Each vkp As KeyValuePair(Of String, clsPitList) In pitFit
            vkp.Value.sortbydisplay()

        Next

    End Sub

    ''' <summary>
    ''' Numbers pits for display. Pits in profiles whose `chkLabel` is "1" come first, in profile
    ''' order, with the first appearance winning. All other pits follow in list order. For example,
    ''' profiles (5,3) and (3,9) give 5→1, 3→2 and 9→3.
    ''' </summary>
    Public Sub orderbyprofiles()
        Dim pitcount As Integer
        Dim apit As clsDrainPits
        For Each apit1 In pits
            apit1.displaySortNumber = -1

        Next
        pitcount = 0
        For Each profile In profiles.profiles
            If profile.chkLabel = "1" Then
                For Each apitlabel In profile.profilePipes
                    ' `Item` throws if a profile names a pit missing from `pitListByNumber`.
                    apit = pitListByNumber.Item(apitlabel.pit1No)
                    If apit.displaySortNumber = -1 Then
                        pitcount = pitcount + 1
                        apit.displaySortNumber = pitcount
                    End If
                Next
            End If
        Next
        For Each apit1 In pits
            If apit1.displaySortNumber = -1 Then
                pitcount = pitcount + 1
                apit1.displaySortNumber = pitcount
            End If

        Next
        Me.sortFittingLists()

    End Sub
    ''' <summary>
    ''' Groups pits by fitting prefix, using the upper-cased prefix as the key, so "tb" and "TB"
    ''' share one group. The group keeps the first pit's spelling. Pits with no fitting or a blank
    ''' prefix are skipped, and each group is numbered after all pits are placed.
    ''' </summary>
    Public Sub fillTheFittingList()

        Dim pl As clsPitList
        Me.pitFit.Clear()

        For Each apit In pits
            If apit.fittingType IsNot Nothing Then
                If Not Trim(apit.fittingType.fittingPrefix) = "" Then
                    If Me.pitFit.ContainsKey(UCase(apit.fittingType.fittingPrefix)) Then
                        pl = pitFit.Item(UCase(apit.fittingType.fittingPrefix))
                    Else
                        pl = New clsPitList
                        pl.fittingPrefix = apit.fittingType.fittingPrefix
                        pitFit.Add(UCase(apit.fittingType.fittingPrefix), pl)
                    End If
                    pl.list.Add(apit)
                End If
            End If

        Next
        For Each kvp In Me.pitFit
            kvp.Value.number()
        Next
    End Sub

    ''' <summary>
    ''' Runs only when the network-type text compares numerically equal to 902. The node list is
    ''' rebuilt first, and each of pipe fittings 1–8 is checked before use.
    ''' </summary>
    Public Sub assignFittingsToNodes()
        If cboNetworkType.text <> 902 Then
            Exit Sub
        End If
        createNodeList()
        Dim apipefitlist As clsPipeforFittings1
        Dim pipelist As List(Of clsPipeforFittings1)
        Dim anXfitting As clsXFitting2
        Dim apit As clsDrainPits
        For fitno = 1 To 8
            drawingData.checkPipeFitting(fitno)
        Next
        apipefitlist = New clsPipeforFittings1
        Dim fittinglist As List(Of clsXFitting2)
        fittinglist = New List(Of clsXFitting2)
        For Each kvp As KeyValuePair(Of Integer, clsDrainNodePipes) In Me.nodeIncomingPipeList
            apit = kvp.Value.node
            ' Each node's fitting is cleared first, so a node that matches no candidate ends with
            ' no fitting.
            apit.fittingType = Nothing
            apipefitlist.fillList(kvp.Value)
            apipefitlist.computeTestPointsOnRealPipes()
            pipelist = apipefitlist.spawnLists()
            fittinglist.Clear()
            ' Candidates depend on how many pipes meet at the node: 1→1, 2→2, 3→3,5,6,7 tried in
            ' that order, and 4→4. Any other count gets none, and the first fitting whose
            ' `findAFitting` succeeds wins.
            Select Case kvp.Value.incomingPipes.Count
                Case 1
                    fittinglist.Add(drawingData.pipeFittings(1))
                Case 2
                    fittinglist.Add(drawingData.pipeFittings(2))
                Case 3
                    fittinglist.Add(drawingData.pipeFittings(3))
                    fittinglist.Add(drawingData.pipeFittings(5))
                    fittinglist.Add(drawingData.pipeFittings(6))
                    fittinglist.Add(drawingData.pipeFittings(7))


                Case 4
                    fittinglist.Add(drawingData.pipeFittings(4))

            End Select
            For Each anXfitting In fittinglist
                If anXfitting.findAFitting(pipelist, apit) Then
                    Exit For
                End If
            Next


        Next
        Me.fillTheFittingList()

    End Sub

    ''' <summary>
    ''' Each entry is a "|"-separated key whose third field is the pit number, so it needs at least
    ''' three fields. The pit takes the block position read from the cache. Its pipes and `outpipe`
    ''' regenerate their alignment and profile.
    ''' </summary>
    Public Sub movenodes(nodes As List(Of String))
        Dim anXYData As RoadsDrainsCommunicator.clsAutocadEntityReturn
        For Each nodedata In nodes
            Dim split6 As String()
            split6 = Split(nodedata, "|")
            zdat.myCache.returnXYBlock(nodedata, anXYData)
            Dim pitnumber As Integer
            pitnumber = Val(split6(2))
            Dim apit As clsDrainPits
            If Me.pitListByNumber.ContainsKey(pitnumber) Then
                apit = Me.pitListByNumber.Item(pitnumber)
                apit.x = anXYData.x
                apit.y = anXYData.y
                Dim anodeN As clsDrainNodePipes
                If Me.nodeIncomingPipeList.ContainsKey(pitnumber) Then
                    anodeN = Me.nodeIncomingPipeList.Item(pitnumber)
                    For Each ap As clsDrainPipes In anodeN.incomingPipes
                        ap.createalignment()
                        ap.createProfile()
                    Next
                    If Not anodeN.outpipe Is Nothing Then
                        anodeN.outpipe.createalignment()
                        anodeN.outpipe.createProfile()
                    End If
                End If
            End If

        Next
        drawNodesAndPipes(True)

    End Sub
    ''' <summary>
    ''' Reads profiles only when none are loaded, so repeated calls keep what is already in memory.
    ''' </summary>
    Public Sub checkProfilesRead()

        If profiles.profiles.Count = 0 Then
            profiles.read()
        End If

    End Sub
    ''' <summary>
    ''' Pipe levels are recomputed entirely by `gradePipes`.
    ''' </summary>
    Public Sub recomputePipeLevels()
        gradePipes()


    End Sub

End Class

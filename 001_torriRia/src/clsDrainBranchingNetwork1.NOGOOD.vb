' Holds one pipe network made of branches, each owning its pits, pipes and alignment, and turns it
' into flat lists, lookup dictionaries, flow results, drawing entities and export files.
' finaliseCreation gathers the branch pits and pipes into allPits and allpipes. For drainage
' networks it also reorders allpipes so every pipe follows the pipes draining into its upstream
' pit, and the rational flow sums, SWMM export and pipe sizing all walk that order. Pit flows must
' be computed before pipe flows, because each pipe sums the catchmentFlows entries that the pit
' pass creates. State lives in a per-network folder as Network.txt, Catchments.txt and one
' alignment file per branch, and Option Compare Text makes every string comparison here
' case-insensitive.
Option Compare Text
Imports System.IO
Imports Bricscad
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.Runtime
Imports BricscadDb
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

''' <summary>
''' Profile drawing goes through the IGenericDraw members draw and maxminProfile, both driven by
''' profilePipes and the running chainages that createprofilepipes gives them.
''' </summary>
Public Class clsDrainBranchingNetwork1NOGOOD
    Implements IGenericDraw
    ''' <summary>
    ''' Names the network's data subfolder in networkFolder and is appended to the drawing-cache
    ''' keys for highlights, catchment lines and pit labels, so each network's entities are kept
    ''' apart.
    ''' </summary>
    Public networkGUID As String
    Public name As String
    ''' <summary>
    ''' Compared against brPipesWaterNetwork to switch between water-network behaviour (EPANET ids,
    ''' pipes kept in branch order) and the drainage behaviour that reorders pipes in
    ''' finaliseCreation.
    ''' </summary>
    Public userType As String
    Public networkLayer As String
    ''' <summary>
    ''' These counters, with the ones below, are written by makestring and read back by breakstring
    ''' in the same order; each getNext method bumps one and saves at once.
    ''' </summary>
    Public lastBranchNumber As Integer
    Public lastPitNumber As Integer
    Public lastCatchmentNumber As Integer
    Public lastPipeNumber As Integer

    Public lastReservoirNumber As Integer
    Public lastTankNumber As Integer
    Public lastPumpNumber As Integer
    Public lastValveNumber As Integer

    ''' <summary>
    ''' Persisted with the counters in makestring and breakstring.
    ''' </summary>
    Public mainBranchNumber As Integer
    ''' <summary>
    ''' Only used here to tell apart the dump files written by dumpData.
    ''' </summary>
    Public networkNumber As Integer
    Public networkDesignData As clsnetworkSettings
    Public exportInformation As clsexporttoswmm
    Public exportToEPANET As clsexporttoepanet
    ''' <summary>
    ''' branches(0) is taken as the main branch by dspipe, isMainBranch, returnFirstPit and
    ''' adjustDSPit; save writes the branch numbers to Network.txt in this list's order.
    ''' </summary>
    Public branches As List(Of clsDrainBranch0)
    ''' <summary>
    ''' Rebuilt by finaliseCreation from every branch's pits except those with isPlaceHolder = "1";
    ''' New does not create it, so it is Nothing until then.
    ''' </summary>
    Public allPits As List(Of clsDrainPitOnBranch)
    ''' <summary>
    ''' Rebuilt by finaliseCreation; for drainage networks it ends upstream-first with the pipe into
    ''' the outlet pit last, which the SWMM outfall and the flow sums rely on.
    ''' </summary>
    Public allpipes As List(Of clsDrainPipeOnBranch)
    ''' <summary>
    ''' Pipes of one downstream run, ordered from the outlet upward with cumulative running
    ''' chainages, filled by createprofilepipes.
    ''' </summary>
    Public profilePipes As List(Of clsDrainPipeOnBranch)

    ''' <summary>
    ''' Every catchment read from Catchments.txt; the rational, SWMM and junction kinds are told
    ''' apart by FID or by type.
    ''' </summary>
    Public allCatch As List(Of iCatchment)
    ''' <summary>
    ''' Cache of rational catchments keyed by pit number, built by createRatCatch; the first
    ''' catchment on a pit wins.
    ''' </summary>
    Public ratCatch As Dictionary(Of Integer, clsDrainCatchmentRATIONALScreenData)
    ''' <summary>
    ''' Rational flow results keyed by createCatchmentPitKey, so one pit can hold separate entries
    ''' for several return periods.
    ''' </summary>
    Public catchmentFlows As Dictionary(Of String, clsDrainRational1)
    ''' <summary>
    ''' Maps each pit number to the pipes whose downstream end is that pit, that is, the pipes
    ''' flowing into it; built by createDSPitPipeList.
    ''' </summary>
    Public nodeIncomingPipeList As Dictionary(Of Integer, clsDrainPipeUSatNode)

    Public pitListByNumber As Dictionary(Of Integer, clsDrainPitOnBranch)

    ''' <summary>
    ''' Keyed by globalPipeNumber; setUpPipeListByNumber throws on a duplicate number.
    ''' </summary>
    Public pipeListByNumber As Dictionary(Of Integer, clsDrainPipeOnBranch)

    ''' <summary>
    ''' Keyed by upstream pit number, so it holds one outgoing pipe per pit; built lazily by
    ''' checkUSPipeList or by createDictionaries.
    ''' </summary>
    Public pipeListByUSPit As Dictionary(Of Integer, clsDrainPipeOnBranch)

    ''' <summary>
    ''' Keyed by coordinates rounded to three decimals, as built in addPitToCoords.
    ''' </summary>
    Public pitsByCoords As Dictionary(Of String, clsDrainPitOnBranch)

    ''' <summary>
    ''' Map extents set by addMap and read by addSymbols, so addMap must run first.
    ''' </summary>
    Dim SWMMextents As clsMaxMinXY
    ''' <summary>
    ''' Reset to an empty list by assignEpaNETIDs.
    ''' </summary>
    Dim curveNumbers As List(Of Integer)
    Public epaReservoirs As clsEPAReservoir1
    Public epaTanks As clsEPATANK1
    Public epaPumps As clsEPAPump1
    Public specifiedFlows As clsPitSpecifiedFlow2
    ''' <summary>
    ''' When True, save returns without writing Network.txt, which also stops the getNext counter
    ''' methods from persisting their new values.
    ''' </summary>
    Public ignoreSAVE As Boolean

    ''' <summary>
    ''' Needs allpipes, so finaliseCreation must have run first.
    ''' </summary>
    Public Sub clearPipeConnections()
        For Each pipe In allpipes
            pipe.connections.Clear()
        Next
    End Sub
    ''' <summary>
    ''' Returns the first pipe of the main branch; throws if there are no branches or that branch
    ''' has no pipes.
    ''' </summary>
    Public Function dspipe() As clsDrainPipeOnBranch
        Return branches(0).pipes(0)
    End Function


    ''' <summary>
    ''' Keeps existing entries but empties their subareas, so the pit pass can add each catchment
    ''' again without summing it twice; a new dictionary is made only when none exists.
    ''' </summary>
    Sub createCatchmentFlows()

        If catchmentFlows Is Nothing Then
            catchmentFlows = New Dictionary(Of String, clsDrainRational1)
        Else
            For Each item In catchmentFlows
                item.Value.subareas.Clear()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Looks up the rain table for the configured location and the return period and returns False,
    ''' computing nothing, when none is found. Otherwise pits are done before pipes, and both passes
    ''' write result files that are opened for display.
    ''' </summary>
    Function computeFlows(ByVal returnPeriod As String) As Boolean
        Dim rt As New clsRainTable1(False)
        Dim rtobj As clsRainTable00
        Dim response As String

        response = returnPeriod
        rtobj = rt.findGauge(drawingData.drainNOGOOD.npPipeSettings.cboLocation, response)
        If rtobj Is Nothing Then
            Return False
        Else

            computeRationalFlowsPits(response, True, rtobj, True)
            computeRationalFlowsPipes(response, rtobj, True)
            Return True

        End If

    End Function
    ''' <summary>
    ''' With createDictionary True the subareas are cleared first; with False each call adds another
    ''' subarea to every reused entry.
    ''' </summary>
    Sub computeRationalFlowsPits(ByVal returnPeriod As String, ByVal createDictionary As Boolean, ByVal rain As clsRainTable00, ByVal showresults As Boolean)

        If createDictionary Then
            createCatchmentFlows()
        End If
        computeRationalFlowsPits(returnPeriod, rain)
        If showresults Then
            writeoutinletcalcs(returnPeriod)
        End If
        Dim complete As Boolean = True
        While Not complete

            computeRationFlowForPitsBypass()
        End While

    End Sub
    ''' <summary>
    ''' Writes one row per pipe for the pipe's upstream pit, using the per-pit values in
    ''' thisPitratdATA; pits with no catchmentFlows entry for this return period are skipped. Each
    ''' number is right-aligned in 12 characters, and the file Inlets -&lt;return period&gt;.txt
    ''' goes in the network folder.
    ''' </summary>
    Sub writeoutinletcalcs(ByVal returnperiod As String)

        Dim output As New List(Of String)
        output.Add("     Node     Area      Eqyiv Area      C            Tc         RF          Flow       Spec Flow   Total")
        Dim pit As clsDrainPitOnBranch
        Dim keyForFullDictionary As String

        For Each pipe In allpipes
            pit = pipe.usPitObject2
            keyForFullDictionary = createCatchmentPitKey(pit.globalPitNumber, returnperiod)
            If catchmentFlows.ContainsKey(keyForFullDictionary) Then
                Dim pitFlow As clsDrainRational1 = catchmentFlows(keyForFullDictionary)
                Dim sb As New Text.StringBuilder
                sb.Append(Format(pit.globalPitNumber.ToString.PadLeft(8), ""))
                sb.Append(Format(pitFlow.thisPitratdATA.Area, "#####0.0000").PadLeft(12))
                sb.Append(Format(pitFlow.thisPitratdATA.equivArea, "#####0.0000").PadLeft(12))
                sb.Append(Format(pitFlow.thisPitratdATA.C, "#####0.00").PadLeft(12))
                sb.Append(Format(pitFlow.thisPitratdATA.Tc1_SubCat, "#####0.00").PadLeft(12))
                sb.Append(Format(pitFlow.thisPitratdATA.RF, "#####0.00").PadLeft(12))
                sb.Append(Format(pitFlow.thisPitratdATA.flow1_Q, "#####0.00").PadLeft(12))
                sb.Append(Format(pitFlow.thisPitratdATA.flow2_SpecifiedForPit, "#####0.00").PadLeft(12))
                sb.Append(Format(pitFlow.thisPitratdATA.flow99_Total, "#####0.00").PadLeft(12))
                output.Add(sb.ToString)
            End If
        Next
        ' Overwrites any earlier file for the same return period before showing it.
        Dim fileName As String = pbFixed(networkFolder()) & "Inlets -" & returnperiod & ".txt"
        System.IO.File.WriteAllLines(fileName, output.ToArray)
        displayFile(fileName)
    End Sub
    Sub computeRationFlowForPitsBypass()

    End Sub

    ''' <summary>
    ''' Creates or refreshes the catchmentFlows entry of each pipe's upstream pit for one return
    ''' period. The rational cache is reused as built, so catchments changed later are only seen
    ''' after createRatCatch(True).
    ''' </summary>
    Private Sub computeRationalFlowsPits(ByVal returnPeriod As String, ByVal rain As clsRainTable00)

        createRatCatch(False)
        Dim keyForFullDictionary As String
        Dim pit As clsDrainPitOnBranch
        Dim catchment As clsDrainCatchmentRATIONALScreenData
        Dim pitFlow As clsDrainRational1
        Dim upstream As clsDrainRational0

        Dim currentPipe As clsDrainPipeOnBranch
        Dim upstreamPit As clsDrainPitOnBranch
        Dim pitFlow2 As clsDrainRational1

        Dim upStreamPipeList As List(Of clsDrainPipeOnBranch)
        ' 2.7778 = 1000/3600  to get from m3 per seond to lt per second
        Dim rationalfactor As Double = zdat.myDefaults.defaultDub(2.7777777777777777, 1.0)
        Dim sPflow As clsPitSpecifiedFlow0
        ' find flows to pits... 
        Dim specificFlowRow As Integer = Me.specifiedFlows.returnReturnPeriodSpot(returnPeriod)
        Dim endPipe As Integer = allpipes.Count - 1
        For i = 0 To endPipe
            currentPipe = allpipes.Item(i)
            upstreamPit = currentPipe.usPitObject2
            keyForFullDictionary = createCatchmentPitKey(upstreamPit.globalPitNumber, returnPeriod)
            ' A pit with a rational catchment gets that catchment's area, C factor and time of
            ' concentration as a subarea of its entry, which is reused when present.
            If ratCatch.ContainsKey(upstreamPit.globalPitNumber) Then
                catchment = ratCatch(upstreamPit.globalPitNumber)
                If catchmentFlows.ContainsKey(keyForFullDictionary) Then
                    pitFlow = catchmentFlows(keyForFullDictionary)
                Else
                    pitFlow = New clsDrainRational1
                    pitFlow.pitNo = upstreamPit.globalPitNumber
                    pitFlow.rationalFactor = rationalfactor
                    catchmentFlows.Add(keyForFullDictionary, pitFlow)
                End If
                ' Example: area 0.5, C 0.8 and Tc 10 become one subarea; computePitFlows then
                ' combines it with the rain table and the pit's specified flow.
                pitFlow.addASubArea(catchment.Area, catchment.mcFactor, catchment.mtimeOfCOncentration)
                sPflow = specifiedFlows.returnSpecifiedFlow(upstreamPit.globalPitNumber, specificFlowRow)
                pitFlow.computePitFlows(rain, sPflow)
            Else
                ' create an EMPTY item for the CatchmentFlows: It can be used in the
                ' case of specified flow only or unknown area... 
                pitFlow = New clsDrainRational1
                pitFlow.pitNo = upstreamPit.globalPitNumber
                pitFlow.rationalFactor = rationalfactor
                ' Any earlier entry is discarded rather than cleared, so a pit whose catchment was
                ' removed keeps no old subareas.
                If catchmentFlows.ContainsKey(keyForFullDictionary) Then
                    catchmentFlows.Remove(keyForFullDictionary)

                End If
                catchmentFlows.Add(keyForFullDictionary, pitFlow)
                ' Zero area with C 1.0 and Tc 6.0 gives the entry a subarea that adds no catchment
                ' area, leaving the specified flow as the only input.
                pitFlow.addASubArea(0.0, 1.0, 6.0)
                sPflow = specifiedFlows.returnSpecifiedFlow(upstreamPit.globalPitNumber, specificFlowRow)
                pitFlow.computePitFlows(rain, sPflow)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Walks allpipes in its upstream-first order and, for each pipe, sums the upstream pit's own
    ''' flow with the totals already computed for the pipes entering that pit. Example: if pipes
    ''' from pits 4 and 3 both end at pit 2, their entries were totalled earlier in the loop and are
    ''' added into pit 2's total before the pipe leaving pit 2 gets its flow.
    ''' </summary>
    Sub computeRationalFlowsPipes(ByVal returnPeriod As String, ByVal rain As clsRainTable00, ByVal showResults As Boolean)
        Dim keyForFullDictionary As String


        Dim upstreamPit As clsDrainPitOnBranch
        Dim catchment As clsDrainCatchmentRATIONALScreenData
        Dim pitFlow As clsDrainRational1
        Dim upstream As clsDrainRational0

        Dim currentPipe As clsDrainPipeOnBranch
        Dim upstreamPit2 As clsDrainPitOnBranch
        Dim pitFlow2 As clsDrainRational1

        Dim endPipe As Integer = allpipes.Count - 1
        Dim currentpipeIndex As Integer
        Dim upStreamPipeList As clsDrainPipeUSatNode

        For currentpipeIndex = 0 To endPipe

            currentPipe = allpipes.Item(currentpipeIndex)

            upstreamPit = currentPipe.usPitObject2
            keyForFullDictionary = createCatchmentPitKey(upstreamPit.globalPitNumber, returnPeriod)
            ' When the pit has no entry a separate new object is used; it is not added to
            ' catchmentFlows, so later pipes cannot read it.
            If catchmentFlows.ContainsKey(keyForFullDictionary) Then
                pitFlow = catchmentFlows(keyForFullDictionary)

            Else
                pitFlow = New clsDrainRational1
            End If
            ' No incoming pipes means the pipe starts a run and only its own pit contributes.
            If nodeIncomingPipeList.ContainsKey(upstreamPit.globalPitNumber) Then
                upStreamPipeList = nodeIncomingPipeList(upstreamPit.globalPitNumber)
            Else
                upStreamPipeList = Nothing
            End If

            ' the additions from Upstream pits must be made from PITS
            ' to the firstpipe upstream... 
            ' the additions are not the addition of pipe specified flows but the
            ' addition fo the PIT UPSTREAM pipes... 
            ' one a particular pit can only have one pipeflow specified. 
            pitFlow.addUpUPSTREAMforPIPES(Nothing)
            If Not upStreamPipeList Is Nothing Then
                For Each ppipe In upStreamPipeList.incomingPipes
                    upstreamPit2 = ppipe.usPitObject2
                    keyForFullDictionary = createCatchmentPitKey(upstreamPit2.globalPitNumber, returnPeriod)
                    ' Direct lookup: the upstream pit of every incoming pipe must already have an
                    ' entry for this return period, which the pit pass gives to every pipe's
                    ' upstream pit.
                    pitFlow2 = catchmentFlows(keyForFullDictionary)
                    ' computepipeflowtime is called on the incoming total before that total is
                    ' added downstream.
                    pitFlow2.totalOfUSPitsForPipe.computepipeflowtime()
                    pitFlow.addUpUPSTREAMforPIPES(pitFlow2.totalOfUSPitsForPipe)

                Next
            End If
            ' completeAddUpUpstream, computeRainfallPipe and computePipeFlow run in this order on
            ' the summed values.
            pitFlow.completeAddUpUpstream()
            pitFlow.computeRainfallPipe(rain)
            pitFlow.computePipeFlow()
            Dim swmmPipe As clsDrainSWMMPipe = allpipes.Item(currentpipeIndex).pipeObject
            If Not swmmPipe Is Nothing Then
                ' An imported flow sets importFlagmaxFlow to 1, and then the computed total does
                ' not replace designFlow; pipes without a SWMM pipe object are left alone too.
                If swmmPipe.importFlagmaxFlow = 1 Then
                Else
                    allpipes.Item(currentpipeIndex).designFlow = pitFlow.totalOfUSPitsForPipe.flow99_Total
                End If
            End If

        Next
        If showResults Then
            writeoutPipecalcs(returnPeriod)
        End If
    End Sub
    ''' <summary>
    ''' Same layout as writeoutinletcalcs, but reports the accumulated totalOfUSPitsForPipe values,
    ''' including summed areas and the sum of specified flows at pits, in Pipes -&lt;return
    ''' period&gt;.txt.
    ''' </summary>
    Sub writeoutPipecalcs(ByVal returnperiod As String)

        Dim output As New List(Of String)
        output.Add("     Node     Area      Equiv Area   Sum Area   Sum Equiv       C            Tc         RF          Flow       Spec Flow  Sum Spec    Total")
        Dim pit As clsDrainPitOnBranch
        Dim keyForFullDictionary As String

        For Each pipe In allpipes
            pit = pipe.usPitObject2
            keyForFullDictionary = createCatchmentPitKey(pit.globalPitNumber, returnperiod)
            If catchmentFlows.ContainsKey(keyForFullDictionary) Then
                Dim pitFlow As clsDrainRational1 = catchmentFlows(keyForFullDictionary)
                Dim sb As New Text.StringBuilder
                sb.Append(Format(pit.globalPitNumber.ToString.PadLeft(8), ""))
                sb.Append(Format(pitFlow.totalOfUSPitsForPipe.Area, "#####0.0000").PadLeft(12))
                sb.Append(Format(pitFlow.totalOfUSPitsForPipe.equivArea, "#####0.0000").PadLeft(12))
                sb.Append(Format(pitFlow.totalOfUSPitsForPipe.totalArea, "#####0.0000").PadLeft(12))
                sb.Append(Format(pitFlow.totalOfUSPitsForPipe.totalEquivArea, "#####0.0000").PadLeft(12))
                sb.Append(Format(pitFlow.totalOfUSPitsForPipe.C, "#####0.00").PadLeft(12))
                sb.Append(Format(pitFlow.totalOfUSPitsForPipe.tcFinal99, "#####0.00").PadLeft(12))
                sb.Append(Format(pitFlow.totalOfUSPitsForPipe.RF, "#####0.00").PadLeft(12))
                sb.Append(Format(pitFlow.totalOfUSPitsForPipe.flow1_Q, "#####0.00").PadLeft(12))
                sb.Append(Format(pitFlow.totalOfUSPitsForPipe.flow3_SpecifiedForPipe, "#####0.00").PadLeft(12))
                sb.Append(Format(pitFlow.totalOfUSPitsForPipe.flow9_SumAtPitForPipes, "#####0.00").PadLeft(12))
                sb.Append(Format(pitFlow.totalOfUSPitsForPipe.flow99_Total, "#####0.00").PadLeft(12))
                output.Add(sb.ToString)
            End If
        Next
        Dim fileName As String = pbFixed(networkFolder()) & "Pipes -" & returnperiod & ".txt"
        System.IO.File.WriteAllLines(fileName, output.ToArray)
        displayFile(fileName)
    End Sub
    ''' <summary>
    ''' Example: pit 12 and return period "10" give the key "12-10".
    ''' </summary>
    Function createCatchmentPitKey(ByVal pitNo As Integer, ByVal returnPeriod As String) As String
        Return pitNo.ToString & "-" & returnPeriod
    End Function

    ''' <summary>
    ''' Builds the cache only when it is missing or clear is True. Only catchments whose FID is
    ''' RATCatchment35 are kept, and a second catchment on the same pit is ignored.
    ''' </summary>
    Public Sub createRatCatch(ByVal clear As Boolean)
        If clear Then
            ratCatch = Nothing
        End If
        If ratCatch Is Nothing Then
            ratCatch = New Dictionary(Of Integer, clsDrainCatchmentRATIONALScreenData)
            Dim rc As clsDrainCatchmentRATIONALScreenData
            For Each cat In allCatch
                If cat.FID = "RATCatchment35" Then
                    rc = cat
                    If Not ratCatch.ContainsKey(cat.PitID) Then
                        ratCatch.Add(cat.PitID, cat)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The branch splits the pipe at the chainage and point; the flat lists are then rebuilt so the
    ''' new pipe and pit appear, and the pit labels are redrawn.
    ''' </summary>
    Sub splitpipe(ByVal pipe As clsDrainPipeOnBranch, ByVal chainage As Double, ByVal x As Double, y As Double)
        Dim pb As clsDrainBranch0 = pipe.branch
        pb.splitpipe(pipe, chainage, x, y)
        finaliseCreation(True)
        drawPitsOnScreen(True)
    End Sub
    ''' <summary>
    ''' x is a running chainage along profilePipes and y a level; a pipe matches when x lies in its
    ''' chainage span and y lies between its interpolated invert and obvert. Example: invert 10.0
    ''' and obvert 10.6 at x match y = 10.3, since ydelta = -0.3 and xdelta = -0.3.
    ''' </summary>
    Function returnProfilePipe(ByVal x As Double, ByVal y As Double) As clsDrainPipeOnBranch

        For Each pipe In profilePipes
            If inBetweenWithTolerance(x, pipe.runningChainageDS1, pipe.runningChainageUS2, 0.001) Then
                Dim ydelta As Double
                Dim xdelta As Double
                ydelta = myUtility.RoadPtsInterpolate(pipe.runningChainageDS1, pipe.pipeObject.dsInvertLevel1,
                    pipe.runningChainageUS2, pipe.pipeObject.usInvertLevel2, x) - y
                xdelta = y - myUtility.RoadPtsInterpolate(pipe.runningChainageDS1, pipe.pipeObject.dsObvertLevel,
                    pipe.runningChainageUS2, pipe.pipeObject.usObvertLevel, x)
                If xdelta <= 0.0 And ydelta <= 0.0 Then
                    Return pipe
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Draws a line from each rational catchment's pit to the centroid of its polygon; catchments
    ''' whose pit is unknown or whose centroid cannot be found are skipped. The lines are registered
    ''' under XCAT| plus the network GUID, so they are kept per network.
    ''' </summary>
    Sub drawCatchments(ByVal update As Boolean)
        Dim catchline As clsAutocadLine
        Dim myobjects As New clsMyObjectCollection
        myobjects.updateLines = True
        Dim x As Double
        Dim y As Double
        Dim polyCentreX As Double
        Dim polyCentreY As Double

        Dim s As String
        Dim rc As clsDrainCatchmentRATIONALScreenData
        For Each cat In allCatch
            If cat.FID = "RATCatchment35" Then
                rc = cat
                Dim pitN As Integer = rc.PitID
                If pitListByNumber.ContainsKey(pitN) Then
                    Dim pit As clsDrainPitOnBranch = pitListByNumber(pitN)
                    If polycentroid(cat.polyID, polyCentreX, polyCentreY) Then
                        x = pit.x
                        y = pit.y
                        catchline = New clsAutocadLine
                        catchline.x1 = x
                        catchline.y1 = y
                        catchline.x2 = polyCentreX
                        catchline.y2 = polyCentreY
                        myobjects.lines.Add(catchline)
                    End If
                End If
            End If
        Next
        s = "XCAT|" & networkGUID
        zdat.myCache.addEntities(s, False, LineWeight.LineWeight000, myobjects)
        If update Then
            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
        End If
    End Sub
    Sub adjustDSPit(ByVal closestPit As clsDrainPitOnBranch)
        ' move the downstream pit on the main branch to this 
        ' closest pit.
        ' this presumes that this branch follows the closest branch
        ' the downstream of the closest branch will need to change to 
        ' reflect this one.    

        ' change the first pit on the first branch (network is terminal upstream only)
        Dim firstbranch = branches(0)
        ' The replacement is a placeholder, and finaliseCreation leaves placeholder pits out of
        ' allPits, so this copy of the closest pit is not added to allPits.
        Dim replacementpit As New clsDrainPitOnBranch

        replacementpit.x = closestPit.x
        replacementpit.y = closestPit.y
        replacementpit.globalPitNumber = closestPit.globalPitNumber
        replacementpit.branch = firstbranch
        replacementpit.localLinePitIPTPid = 1
        replacementpit.isPlaceHolder = "1"
        firstbranch.pits(0) = replacementpit

        ' Only the branch is saved; allPits and allpipes are not rebuilt here.
        firstbranch.save()

    End Sub
    ''' <summary>
    ''' Throws when there are no branches.
    ''' </summary>
    Function isMainBranch(ByVal branchNumber As Integer) As Boolean
        Return If(branches(0).branchNumber = branchNumber, True, False)
    End Function
    Function returnFirstPit() As clsDrainPitOnBranch
        ' this is quickly written to look for the only facility to 
        ' create cosial connections IF the GIS is set to always have a cosial connection
        ' to the mainfall chanbage 0 +0
        Dim globalPitnumber As Integer
        globalPitnumber = branches(0).pits(0).globalPitNumber
        ' Nothing when the number is not in pitListByNumber, which is built from allPits and so
        ' holds no placeholder pits.
        If pitListByNumber.ContainsKey(globalPitnumber) Then
            Return pitListByNumber(globalPitnumber)

        Else
            Return Nothing
        End If
    End Function
    Function isFirstPitByPit(ByVal branchNumber As Integer,
                             ByVal globalPitNumber As Integer) As Boolean
        ' Is this the first pit connected to the MAIN branch
        ' by PIT NUMBER???
        If isMainBranch(branchNumber) Then
            If branches(0).isFirstPitFromPits(globalPitNumber) Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Builds one cyan polyline per pipe on layer ARD-PipeHighlight, from 10% to 90% of the pipe
    ''' length measured from the downstream pit toward the upstream pit. Example: a 50 m pipe gets
    ''' points 5 m and 45 m from its downstream pit. With highlight False the collection stays empty
    ''' but is still registered under XPH| plus the GUID.
    ''' </summary>
    Sub highlightPipes(ByVal highlight As Boolean)
        Dim polyline As clsAutocadPolyLine
        Dim myobjects As New clsMyObjectCollection
        myobjects.updatePolyLines = True
        Dim myColorName As String = "ARD-PipeHighlight"
        Dim col As myColourRec
        Call makecyan(col)
        zdat.myLayers.createLayer(myColorName, col, "Continuous", 0, False)
        Dim x1 As Double
        Dim y1 As Double
        Dim alignmentLength As Double
        Dim bearing1 As Double
        If highlight Then
            For Each pipe In allpipes

                polyline = New clsAutocadPolyLine()
                polyline.polyLineLayer = myColorName
                polyline.width = 1.0
                bearing1 = myUtility.calcbearing(pipe.dsPitObject1.x, pipe.dsPitObject1.y,
                                                 pipe.usPitObject2.x, pipe.usPitObject2.y)
                myUtility.sPBBandD(pipe.dsPitObject1.x, pipe.dsPitObject1.y, bearing1, pipe.pipeLength * 0.1, x1, y1)
                polyline.addNextPoint(x1, y1)
                myUtility.sPBBandD(pipe.dsPitObject1.x, pipe.dsPitObject1.y, bearing1, pipe.pipeLength * 0.9, x1, y1)
                polyline.addNextPoint(x1, y1)
                myobjects.polylines.Add(polyline)
            Next

        End If
        Dim s As String = "XPH|" & networkGUID
        Dim lweight As LineWeight
        zdat.myCache.addEntities(s, False, lweight, myobjects)
    End Sub
    ''' <summary>
    ''' For each branch, the two values from the first segment give a point a quarter of the way
    ''' between them and those from the last segment one three quarters of the way; both go to
    ''' HighLightDrawAlignment. Example: 0 and 40 give 10, and 200 and 260 give 245.
    ''' </summary>
    Sub quickhighlight(ByVal highlight As Boolean)
        Dim x As Double
        Dim y As Double
        Dim bearing As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim seg2 As Integer
        Dim seg1 As Integer
        Dim chainage As Integer
        Dim segmentName As String
        If highlight Then
            For Each branch In branches
                branch.branchAlignment.returnSegment(1, y, x, bearing, segmentName, chainage)
                x2 = y + 0.25 * (x - y)
                seg2 = branch.branchAlignment.numSegments()
                branch.branchAlignment.returnSegment(seg2, y, x, bearing, segmentName, chainage)
                y2 = (x - 0.25 * (x - y))

                branch.branchAlignment.HighLightDrawAlignment(x2, y2, 5.0, 1.0, 1.0, 3, "")
            Next
        Else
            ' With highlight False every branch's highlight is removed under the empty name.
            For Each branch In branches
                branch.branchAlignment.HighLightDrawAlignment_REMOVE("")
            Next
        End If
    End Sub

    ''' <summary>
    ''' Order matters: the alignment is cut at the IP first, so removePitsPipesOutsideAlignment can
    ''' find the pits and pipes beyond the shortened alignment and hand them to the new branch.
    ''' </summary>
    Sub splitBranch(ByVal ipNumber As Integer, ByVal branch As clsDrainBranch0)
        Dim newBranch As New clsDrainBranch0
        ' getNextBranchNumber saves the network at once with the bumped counter.
        newBranch.branchNumber = getNextBranchNumber()
        Dim segB As New clsMyAlignment(False)
        branch.branchAlignment.splitAlignment(segB, ipNumber)
        branch.saveAlignment()
        ' The existing polyline is redrawn to the shortened alignment, while the cut-off part gets
        ' a new polyline and handle of its own.
        convertAlignmentToKNOWNPoly(branch.polylineID, branch.branchAlignment)

        newBranch.branchAlignment = segB
        newBranch.polylineID = saveAlignmentAsPoly(segB, networkLayer)
        newBranch.ParentNetwork = Me
        newBranch.saveAlignment()
        branches.Add(newBranch)
        ' now remove pips and pits...
        Dim removedPits As List(Of clsDrainPitOnBranch)
        Dim removedPipes As List(Of clsDrainPipeOnBranch)
        branch.removePitsPipesOutsideAlignment(removedPits, removedPipes)
        branch.save()
        newBranch.addSplitPitsAndPipes(removedPits, removedPipes)
        newBranch.save()
        ' Saving the network records the new branch number in Network.txt, which readBranches uses
        ' to load it later.
        save()
        Me.finaliseCreation(True)
        drawPitsOnScreen(True)
    End Sub

    ''' <summary>
    ''' A branch whose polyline handle no longer resolves in the drawing gets a new polyline. The
    ''' new handle is stored both as polylineID and as the alignment name before both are saved.
    ''' </summary>
    Sub redrawPolyline()
        Dim myobjId As ObjectId
        Dim ID As String
        For Each branch In branches
            If clsACW.getObjIDFromHandle(branch.polylineID, myobjId) Then
                convertAlignmentToKNOWNPoly(branch.polylineID, branch.branchAlignment)
            Else
                ID = saveAlignmentAsPoly(branch.branchAlignment, networkLayer)
                branch.polylineID = ID
                branch.save()
                branch.branchAlignment.name = ID
                branch.saveAlignment()
            End If
        Next
    End Sub
    Function returnPipe(ByVal pipeID As Integer) As clsDrainPipeOnBranch
        ' returns the actual pipe object on the screen... 
        If pipeListByNumber.ContainsKey(pipeID) Then
            Return pipeListByNumber.Item(pipeID)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Asks every branch for its nearest pipe and keeps the closest. With no hit, tempdist is
    ''' 1.0E+30 and Nothing is returned.
    ''' </summary>
    Function findpipe(ByVal pt As Point3d, ByRef tempdist As Double) As clsDrainPipeOnBranch
        Dim maxDist As Double = 1.0E+30
        Dim chainage As Double
        Dim pip As clsDrainPipeOnBranch = Nothing
        Dim tempPipe As clsDrainPipeOnBranch
        Dim dist As Double
        For Each branch In branches
            tempPipe = branch.findPipe(pt, dist, chainage)
            If tempPipe Is Nothing Then

            Else

                If dist < maxDist Then
                    maxDist = dist
                    pip = tempPipe


                End If
            End If
        Next
        tempdist = maxDist
        Return pip
    End Function
    Sub deletebranch(ByVal selectedBranch As clsDrainBranch0)
        ' look at the pipes upstream of the branch
        ' find all branches associated with those pipes 
        ' get network  and remove all those branches from the network
        ' and associated files. 

        Dim upStreamPipeList = makeUpstreamPipeList(selectedBranch.pipes(0))
        ' The list includes the branch of selectedBranch.pipes(0) itself, so the selected branch
        ' is removed along with every branch upstream of it.
        Dim deletebranches = returnBranchesInUSPipeList(upStreamPipeList)
        For Each branch In deletebranches
            branches.Remove(branch)
        Next

        ' Only the branch list in Network.txt changes here; the lists and labels are then rebuilt.
        save()
        Me.finaliseCreation(True)
        drawPitsOnScreen(True)
    End Sub

    ''' <summary>
    ''' returns a list of pipes upstream of the pipe
    ''' does not include downstream pipes which should not be deleted
    ''' Deletes ALL upstream pipes. 
    ''' </summary>
    ''' <param name="startPipe"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function makeUpstreamPipeList(ByVal startPipe As clsDrainPipeOnBranch) As List(Of clsDrainPipeOnBranch)
        Dim result As New List(Of clsDrainPipeOnBranch)
        Dim pipes As New Stack(Of clsDrainPipeOnBranch)
        pipes.Push(startPipe)
        Dim currentPit As Integer
        Dim currentPipe As clsDrainPipeOnBranch
        Dim incomingPipes As clsDrainPipeUSatNode
        ' Depth-first walk with a stack: each popped pipe is kept and the pipes ending at its
        ' upstream pit are pushed, so each pipe is reached once while the pipes form a tree.
        ' Example: start A (pit 2 to 1), with B and C ending at pit 2, gives A, then C, then B.
        While pipes.Count <> 0
            currentPipe = pipes.Pop
            result.Add(currentPipe)
            currentPit = currentPipe.USglobalPitNumber2
            If nodeIncomingPipeList.ContainsKey(currentPit) Then
                incomingPipes = nodeIncomingPipeList(currentPit)
                For Each pipe In incomingPipes.incomingPipes
                    pipes.Push(pipe)
                Next

            Else

            End If

        End While
        Return result
    End Function

    ''' <summary>
    ''' takes te list of pipes upstream of some original pipe and 
    ''' returns a list of branches that have to be deleted
    ''' </summary>
    ''' <param name="uspipeList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function returnBranchesInUSPipeList(ByVal uspipeList As List(Of clsDrainPipeOnBranch)) As List(Of clsDrainBranch0)
        ' Collects each branch once, keyed by branchNumber, however many of its pipes are in the
        ' list.
        Dim results As New List(Of clsDrainBranch0)
        Dim answers As New Dictionary(Of Integer, clsDrainBranch0)
        For Each pipe In uspipeList
            If Not answers.ContainsKey(pipe.branch.branchNumber) Then
                answers.Add(pipe.branch.branchNumber, pipe.branch)
            End If
        Next
        For Each branch In answers
            results.Add(branch.Value)
        Next
        Return results

    End Function

    ''' <summary>
    ''' Returns how many branches contain pt as an IP and sets firstBranch only when exactly one
    ''' does; two or more, such as at a point shared by branches, give Nothing.
    ''' </summary>
    Function branchCount(ByVal pt As clsXYPoint, ByRef firstBranch As clsDrainBranch0) As Integer
        Dim updateBranch As New List(Of updateBranchAlignments)
        Dim ip As Integer, ipCounter As Integer
        For Each branch In branches
            If branch.contains(pt, ip, ipCounter) Then
                Dim toUpdate As New updateBranchAlignments
                updateBranch.Add(toUpdate)
                toUpdate.ipNo = ip
                toUpdate.ipCounter = ipCounter
                toUpdate.actualAlignment = branch.branchAlignment
                toUpdate.tempAlignment = New clsMyAlignment(False)
                branch.branchAlignment.deepClone(toUpdate.tempAlignment, False)
                toUpdate.branch = branch

            End If
        Next
        If updateBranch.Count = 1 Then
            firstBranch = updateBranch(0).branch
        Else
            firstBranch = Nothing
        End If
        Return updateBranch.Count
    End Function
    ''' <summary>
    ''' Pairs a branch with the IP index and pit index found at a point, its live alignment, and a
    ''' deep clone used for trial edits.
    ''' </summary>
    Private Class updateBranchAlignments
        Public tempAlignment As clsMyAlignment
        Public ipNo As Integer
        Public ipCounter As Integer
        Public actualAlignment As clsMyAlignment
        Public branch As clsDrainBranch0
    End Class
    ''' <summary>
    ''' Removes the pit at pt only when every check passes, and reports the reason otherwise through
    ''' branchCounter. It holds the number of incoming pipes when more than one pipe ends at the
    ''' pit, 0 when none does, and the number of matching branches when that is not exactly one. It
    ''' holds -1 when the trial alignment fails, -3 when the branch has only two pits and -2 when
    ''' the branch refuses the deletion.
    ''' </summary>
    Function deletePoint(ByVal pt As clsXYPoint, ByVal pit As clsDrainPitOnBranch,
                         ByRef branchCounter As Integer) As Boolean
        Dim updateBranch As New List(Of updateBranchAlignments)
        Dim ip As Integer, ipCounter As Integer
        Dim tempActNode As clsDrainPipeUSatNode
        Dim actNode As clsDrainPipeUSatNode
        If nodeIncomingPipeList.ContainsKey(pit.globalPitNumber) Then
            tempActNode = nodeIncomingPipeList(pit.globalPitNumber)
            If tempActNode.incomingPipes.Count > 1 Then
                branchCounter = tempActNode.incomingPipes.Count
                Return False
            Else
                actNode = tempActNode
            End If
        Else
            branchCounter = 0
            Return False
        End If

        For Each branch In branches
            If branch.contains(pt, ip, ipCounter) Then
                Dim toUpdate As New updateBranchAlignments
                updateBranch.Add(toUpdate)
                toUpdate.ipNo = ip
                toUpdate.ipCounter = ipCounter
                toUpdate.actualAlignment = branch.branchAlignment
                toUpdate.tempAlignment = New clsMyAlignment(False)
                branch.branchAlignment.deepClone(toUpdate.tempAlignment, False)
                toUpdate.branch = branch

            End If
        Next
        If updateBranch.Count <> 1 Then
            branchCounter = updateBranch.Count
            Return False
        End If
        ' The IP is first deleted on the clone; a nonzero result from makeAlign means the
        ' alignment could not be rebuilt, and the live alignment is left untouched.
        For Each cli In updateBranch
            cli.tempAlignment.deleteIP(cli.ipNo)
            cli.tempAlignment.makeAlign(ip)
            If ip <> 0 Then
                branchCounter = -1
                Return False
            End If
        Next
        ' Only after the trial succeeds is the live alignment edited and expanded and its polyline
        ' redrawn. The pit is then removed, and the branch and alignment are saved.
        For Each cli In updateBranch
            Dim brn As clsDrainBranch0 = cli.branch
            If brn.twoPits Then
                branchCounter = -3
                Return False
            End If
            If Not brn.canDelete(cli.ipCounter) Then
                branchCounter = -2
                Return False
            End If
            cli.actualAlignment.deleteIP(cli.ipNo)
            cli.actualAlignment.makeAlign(ip)

            cli.actualAlignment.expandAlign()
            convertAlignmentToKNOWNPoly(cli.branch.polylineID, cli.actualAlignment)
            cli.branch.deletePitOnBranch(cli.ipCounter)
            cli.branch.save()
            cli.branch.saveAlignment()
        Next
        ' The flat lists and pit labels are rebuilt after the branch changes.
        finaliseCreation(True)
        drawPitsOnScreen(True)
        Return True
    End Function

    ''' <summary>
    ''' Moves an IP shared by any number of branches to newpoint. Every clone is edited and rebuilt
    ''' first, and if any fails nothing is changed and False is returned; False is also returned
    ''' when no branch has the point.
    ''' </summary>
    Function updatepoint(ByVal pt As Point3d, ByVal newpoint As Point3d) As Boolean
        ' first check updating the point won't screw up the polygonID: 
        Dim updateBranch As New List(Of updateBranchAlignments)
        Dim ip As Integer, ipCounter As Integer
        For Each branch In branches
            If branch.contains(pt, ip, ipCounter) Then
                Dim toUpdate As New updateBranchAlignments
                updateBranch.Add(toUpdate)
                toUpdate.ipNo = ip
                toUpdate.ipCounter = ipCounter
                toUpdate.actualAlignment = branch.branchAlignment
                toUpdate.tempAlignment = New clsMyAlignment(False)
                branch.branchAlignment.deepClone(toUpdate.tempAlignment, False)
                toUpdate.branch = branch

            End If
        Next

        If updateBranch.Count = 0 Then Return False
        For Each cli In updateBranch
            cli.tempAlignment.editHorizIP(cli.ipNo, newpoint.X, newpoint.Y)
            cli.tempAlignment.makeAlign(ip)
            If ip <> 0 Then
                ' quit

                Return False
            End If
        Next


        For Each cli In updateBranch
            cli.actualAlignment.editHorizIP(cli.ipNo, newpoint.X, newpoint.Y)
            cli.actualAlignment.makeAlign(ip)

            cli.actualAlignment.expandAlign()
            convertAlignmentToKNOWNPoly(cli.branch.polylineID, cli.actualAlignment)
            ' movepit uses the pit index found with the IP, so the pit follows the moved vertex.
            cli.branch.movepit(newpoint.X, newpoint.Y, cli.ipCounter)
            cli.branch.save()
            cli.branch.saveAlignment()
        Next
        ' The flat lists are not rebuilt here; only the labels and the optional dump are
        ' refreshed.
        drawPitsOnScreen(True)
        dumpData(True)
        Return True

    End Function

    ''' <summary>
    ''' Adds a polyline for the alignment to model space inside a document lock and a transaction,
    ''' and returns its handle string read from the COM object. If the layer assignment throws, the
    ''' layer is added and the assignment repeated. Exceptions from alignmentToPoly are caught, and
    ''' the polyline is appended either way.
    ''' </summary>
    Function saveAlignmentAsPoly(ByVal alignment As clsMyAlignment, ByVal layer As String) As String
        ' The clsIgnoreObjectModify object is created before the drawing change, and its setting
        ' is reset after the transaction ends.
        Dim ignoreAM As New clsIgnoreObjectModify
        Dim layerName As String
        Dim tem As String
        Dim internalHandle As ObjectId
        Dim plineHandle As String
        Dim db As Teigha.DatabaseServices.Database
        db = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        Dim dc As Bricscad.ApplicationServices.Document
        dc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Using lock As DocumentLock = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.LockDocument()
            Using trans As Transaction = db.TransactionManager.StartTransaction
                Dim btable As Teigha.DatabaseServices.BlockTable
                btable = trans.GetObject(dc.Database.BlockTableId, OpenMode.ForRead)
                Dim btrec As Teigha.DatabaseServices.BlockTableRecord
                btrec = trans.GetObject(btable(Teigha.DatabaseServices.BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                Dim pline As New Polyline
                Try
                    alignmentToPoly(pline, alignment)
                Catch ex As Exception

                End Try
                internalHandle = btrec.AppendEntity(pline)
                Try
                    pline.Layer = layer
                Catch ex As Exception
                    ' if layer does not exist, then create it. 
                    clsACW.addLayer(layer)
                    pline.Layer = layer


                End Try
                trans.AddNewlyCreatedDBObject(pline, True)

                Dim PL As BricscadDb.AcadLWPolyline
                PL = pline.AcadObject
                plineHandle = PL.Handle


                trans.Commit()
            End Using
        End Using
        ignoreAM.resetIgnoreSetting()
        Return plineHandle

    End Function
    ''' <summary>
    ''' Linear search over allPits for the pit nearest pt by plan distance. With no pits it returns
    ''' 1.0E+30, nearPt stays a new point and nearPit is not assigned.
    ''' </summary>
    Function returnnearestPt(ByVal pt As Point3d, ByRef nearPt As clsXYPoint,
                             ByRef nearPit As clsDrainPitOnBranch) As Double
        Dim mydist As Double
        Dim resultDist As Double = 1.0E+30
        nearPt = New clsXYPoint
        For Each pit In allPits

            mydist = myUtility.distance(pt.X, pt.Y, pit.x, pit.y)
            If mydist < resultDist Then
                resultDist = mydist
                nearPit = pit
                nearPt.x = pit.x
                nearPt.y = pit.y

            End If
        Next
        Return resultDist
    End Function
    Sub fillcomboWithPitNos(ByVal cbo As System.Windows.Forms.DataGridViewComboBoxColumn)
        For Each pit In allPits
            cbo.Items.Add(pit.globalPitNumber)
        Next
    End Sub
    ''' <summary>
    ''' Returns the pipe's index in allpipes, which after finaliseCreation follows the
    ''' upstream-first order, or -1.
    ''' </summary>
    Function piperow(ByVal pipeNo As Integer) As Integer
        For i = 0 To allpipes.Count - 1
            If allpipes.Item(i).globalPipeNumber = pipeNo Then
                Return i
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' With skipYCheck the first pipe spanning x is returned. Otherwise y must lie within three
    ''' quarters of the external height of the pipe's centre, taken as the interpolateRunningLevel
    ''' value plus half the internal height. Example: level 10.0, internal height 0.3 and external
    ''' 0.36 give a centre of 10.15, so y between 9.88 and 10.42 matches.
    ''' </summary>
    Function findprofilepipe(ByVal x As Double, ByVal y As Double, ByVal skipYCheck As Boolean) As clsDrainPipeOnBranch
        Dim invertDist As Double
        For Each pipe In profilePipes
            If inBetweenWithTolerance(x, pipe.runningChainageDS1, pipe.runningChainageUS2, 0.001) Then
                If skipYCheck Then
                    Return pipe
                End If
                invertDist = Math.Abs(pipe.interpolateRunningLevel(x) + pipe.pipeObject.internalHeight * 0.5 - y)
                If invertDist < pipe.pipeObject.externalHeight * 0.75 Then
                    Return pipe
                End If

            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Builds pipeListByUSPit only if it is missing, so it reflects allpipes as they were when
    ''' first built or when createDictionaries last ran.
    ''' </summary>
    Sub checkUSPipeList()
        If pipeListByUSPit Is Nothing Then
            pipeListByUSPit = makeDictionaryPipesByUSPit()
        End If

    End Sub
    Sub assignPipeClassAndSize()
        For Each pipe In allpipes
            pipe.assignPipeClassandSize()

        Next
    End Sub


    ''' <summary>
    ''' Starts from the pipe leaving the given pit and follows each pipe's downstream pit to the
    ''' pipe leaving it, until a pit has no outgoing pipe. The start pit must have an outgoing pipe,
    ''' since the first lookup has no ContainsKey check.
    ''' </summary>
    Sub createprofilepipes(ByVal startPitString As String)
        ' reads in 490: Design: 78
        ' need number ONLY
        profilePipes = New List(Of clsDrainPipeOnBranch)
        Dim starpit As Integer = breakStartPit(startPitString)
        checkUSPipeList()
        Dim pipe As clsDrainPipeOnBranch = pipeListByUSPit(starpit)
        profilePipes.Add(pipe)
        Dim complete As Boolean = False
        While Not complete
            If pipe Is Nothing Then
                complete = True
            Else
                starpit = pipe.dsglobalPitNumber1
                If pipeListByUSPit.ContainsKey(starpit) Then
                    pipe = pipeListByUSPit(starpit)
                    profilePipes.Add(pipe)
                Else
                    pipe = Nothing
                    complete = True
                End If
            End If

        End While
        ' Reversing puts the most downstream pipe first, so running chainage starts at 0 at the
        ' downstream end and grows upstream. Example: lengths 20 then 35 after reversal give spans
        ' 0 to 20 and 20 to 55.
        profilePipes.Reverse()
        For i = 0 To profilePipes.Count - 1
            profilePipes(i).runningDirection = modEnums.runningChainageDirection.upstream
            If i = 0 Then
                profilePipes(i).runningChainageDS1 = 0.0
                profilePipes(i).runningChainageUS2 = profilePipes(i).pipeLength

            Else
                profilePipes(i).runningChainageDS1 = profilePipes(i - 1).runningChainageUS2
                profilePipes(i).runningChainageUS2 = profilePipes(i).runningChainageDS1 + profilePipes(i).pipeLength
            End If
        Next

    End Sub
    ''' <summary>
    ''' Splits on colons and takes the third field through Val; a missing field is skipped by On
    ''' Error Resume Next and gives 0. Example: "490: Design: 78" gives 78.
    ''' </summary>
    Function breakStartPit(ByVal data As String) As Integer
        Dim tem() As String
        Dim i As Integer
        tem = Split(data, ":")
        On Error Resume Next
        i = 2
        breakStartPit = Val(tem(i))
        Return breakStartPit
    End Function
    ''' <summary>
    ''' Add throws if two pipes share an upstream pit, so each pit may have at most one outgoing
    ''' pipe here.
    ''' </summary>
    Function makeDictionaryPipesByUSPit() As Dictionary(Of Integer, clsDrainPipeOnBranch)
        Dim pipedictionary As New Dictionary(Of Integer, clsDrainPipeOnBranch)
        For Each pipe In allpipes
            pipedictionary.Add(pipe.USglobalPitNumber2, pipe)

        Next
        Return pipedictionary

    End Function

    Sub setUpPipeListByNumber()
        pipeListByNumber = New Dictionary(Of Integer, clsDrainPipeOnBranch)
        For Each pipe In allpipes
            pipeListByNumber.Add(pipe.globalPipeNumber, pipe)
        Next
    End Sub
    ''' <summary>
    ''' Gives both pit dictionaries fresh empty instances before a read.
    ''' </summary>
    Sub initialisePitDictionaries()
        pitsByCoords = New Dictionary(Of String, clsDrainPitOnBranch)
        pitListByNumber = New Dictionary(Of Integer, clsDrainPitOnBranch)
    End Sub
    ''' <summary>
    ''' Moves the numbered pit; pitsByCoords still files it under its old key until
    ''' createPitsByCoords runs again.
    ''' </summary>
    Sub fixCommonCoords(ByVal pitNo As Integer, x As Double, y As Double)


        If pitListByNumber.ContainsKey(pitNo) Then
            Dim pit = pitListByNumber(pitNo)
            pit.x = x
            pit.y = y
        End If


    End Sub
    ''' <summary>
    ''' The key is both coordinates rounded to three decimals and joined with a dash, and the first
    ''' pit stored at a key wins. Example: 1234.56789 and -5.0004 give "1234.568--5", since Str
    ''' prints the minus sign.
    ''' </summary>
    Sub addPitToCoords(ByVal thePit As clsDrainPitOnBranch)
        Dim key As String
        Dim xkey As Double
        Dim ykey As Double
        Dim factor As Double = 0.001
        xkey = Math.Round(thePit.x, 3)
        ykey = Math.Round(thePit.y, 3)

        key = Trim(Str(xkey)) & "-" & Trim(Str(ykey))
        If Not pitsByCoords.ContainsKey(key) Then
            pitsByCoords.Add(key, thePit)
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the key the same way as addPitToCoords, so only points that round to the same
    ''' three-decimal values find a pit.
    ''' </summary>
    Function findPitByXYKey(ByVal x As Double, ByVal y As Double) As clsDrainPitOnBranch

        Dim key As String
        Dim xkey As Double
        Dim ykey As Double
        xkey = Math.Round(x, 3)
        ykey = Math.Round(y, 3)
        key = Trim(Str(xkey)) & "-" & Trim(Str(ykey))
        If pitsByCoords.ContainsKey(key) Then
            Return pitsByCoords(key)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Throws on a duplicate pit number; placeholder pits are absent because allPits excludes them.
    ''' </summary>
    Function returnPitListByNumber() As Dictionary(Of Integer, clsDrainPitOnBranch)
        Dim pitList As New Dictionary(Of Integer, clsDrainPitOnBranch)
        For Each pit In allPits
            pitList.Add(pit.globalPitNumber, pit)
        Next
        Return pitList
    End Function
    Function returnPipeDictionary() As Dictionary(Of Integer, clsDrainPipeOnBranch)
        Dim pipeList As New Dictionary(Of Integer, clsDrainPipeOnBranch)
        For Each pipe In allpipes
            pipeList.Add(pipe.globalPipeNumber, pipe)
        Next
        Return pipeList
    End Function
    ''' <summary>
    ''' Builds a SWMM input file section by section and writes it to folder plus filename. The
    ''' network is saved first, and the options file is copied in verbatim after the title. addMap
    ''' must come before addSymbols, since it sets SWMMextents.
    ''' </summary>
    Sub quickSWMM(ByVal folder As String, ByVal filename As String, ByVal options As String,
                  ByVal raingauge As clsRainGauge0)

        Dim output As New List(Of String)
        Dim empty As String = " "
        Dim s As String


        Call save()

        ' write out the list of strings. 
        output.Add("[TITLE]")
        output.Add(";;Project Title/Notes")
        output.Add(name)
        output.Add(empty)

        Dim swmmopt() As String
        swmmopt = System.IO.File.ReadAllLines(options)
        output.AddRange(swmmopt)
        output.Add(empty)

        ' The rain gauge object adds its lines here and its time series after the TIMESERIES
        ' header.
        raingauge.outputtoswmm(output)
        Call writeoutcatchments(output)
        Call writeOutSWMMNodes(output)
        Call writeoutoutfallSWMM(output)
        Call writeConduitSWMM(output)
        Call writexsectSWMM(output)
        output.Add("[TIMESERIES]")
        output.Add(";;Name           Date       Time       Value ")
        output.Add(";;-------------- ---------- ---------- ----------")

        ' timeseries ... 
        raingauge.addtimeseries(output)
        addreporting(output)
        addTags(output)
        addMap(output)
        addCoords(output)
        addvertices(output)
        addPolygons(output)
        addSymbols(output)

        ' output to...
        s = pbFixed(folder) & filename


        System.IO.File.WriteAllLines(s, output.ToArray)
    End Sub
    ''' <summary>
    ''' Places the single gauge symbol at the centre of the padded map extents. Example: xMin 100
    ''' and xMax 300 give x 200.
    ''' </summary>
    Sub addSymbols(ByVal output As List(Of String))
        output.Add("[SYMBOLS]")
        output.Add(";;Gage           X-Coord            Y-Coord ")
        output.Add(";;-------------- ------------------ ------------------")
        Dim s As String
        s = "Gage1       "
        s = s & myUtility.fPbFormat((SWMMextents.xMin + SWMMextents.xMax) * 0.5, 12, 3)
        s = s & myUtility.fPbFormat((SWMMextents.yMin + SWMMextents.yMax) * 0.5, 12, 3)
        output.Add(s)
        output.Add(" ")
    End Sub
    ''' <summary>
    ''' Writes only the header lines of the polygons section.
    ''' </summary>
    Sub addPolygons(output)
        output.add("[Polygons]")
        output.add(";;Subcatchment   X-Coord            Y-Coord ")
        output.add(";;-------------- ------------------ ------------------")
        output.add(" ")
    End Sub
    Sub addvertices(ByVal output As List(Of String))
        output.Add("[VERTICES]")
        output.Add(";;Link           X-Coord            Y-Coord  ")
        output.Add(";;-------------- ------------------ ------------------")
        output.Add(" ")
    End Sub
    ''' <summary>
    ''' Writes one J node per pipe at its upstream pit, then the outfall node OUT- plus the last
    ''' pipe's downstream pit, matching the names used in the junction, conduit and outfall
    ''' sections. allpipes must not be empty.
    ''' </summary>
    Sub addCoords(ByVal output As List(Of String))
        output.Add("[COORDINATES]")
        output.Add(";;Node           X-Coord            Y-Coord   ")
        output.Add(";;-------------- ------------------ ------------------")
        Dim s As String
        Dim f As String
        f = "######0.000"
        Dim zero As Double
        Dim pipeclassHeader As clsPipeTable1
        Dim upstreampipe As clsDrainPipeOnBranch
        Dim endpipe As Integer = allpipes.Count - 1

        For i = 0 To endpipe

            upstreampipe = allpipes.Item(i)
            s = "J" & upstreampipe.USglobalPitNumber2 & "    "
            s = s & myUtility.fPbFormat(upstreampipe.usPitObject2.x, 12, 3) & " "
            s = s & myUtility.fPbFormat(upstreampipe.usPitObject2.y, 12, 3)
            output.Add(s)
        Next

        upstreampipe = allpipes.Item(endpipe)
        s = "OUT-" & upstreampipe.dsglobalPitNumber1 & "    "
        s = s & myUtility.fPbFormat(upstreampipe.dsPitObject1.x, 12, 3) & " "
        s = s & myUtility.fPbFormat(upstreampipe.dsPitObject1.y, 12, 3)
        output.Add(s)
        output.Add(" ")
    End Sub
    ''' <summary>
    ''' Takes the extents of all pipe end pits, pads them with applyOffset(50.0), and stores them
    ''' for addSymbols.
    ''' </summary>
    Sub addMap(ByVal output As List(Of String))
        SWMMextents = extents()
        SWMMextents.applyOffset(50.0)
        output.Add("[MAP]")
        Dim s As String = "DIMENSIONS"
        s = s & myUtility.fPbFormat(SWMMextents.xMin, 15, 3) & " "
        s = s & myUtility.fPbFormat(SWMMextents.yMin, 15, 3) & " "
        s = s & myUtility.fPbFormat(SWMMextents.xMax, 15, 3) & " "
        s = s & myUtility.fPbFormat(SWMMextents.yMax, 15, 3)
        output.Add(s)
        output.Add("Units      None")

        output.Add(" ")
    End Sub
    Sub addTags(ByVal output As List(Of String))

        output.Add("[TAGS]")
        output.Add(" ")
    End Sub
    Sub addreporting(ByVal output As List(Of String))

        output.Add("[REPORT]")
        output.Add(";;Reporting Options")
        output.Add("INPUT      NO")
        output.Add("CONTROLS   NO")
        output.Add("SUBCATCHMENTS ALL")
        output.Add("NODES ALL")
        output.Add("LINKS ALL")
        output.Add(" ")
    End Sub

    ''' <summary>
    ''' Every conduit is written as CIRCULAR, with its internal diameter from the pipe tables for
    ''' the pipe's class and nominal size, zeros for the other geometry fields, and numberOfPipes as
    ''' barrels. Each pipe needs a pipe object whose class and size exist in the tables.
    ''' </summary>
    Sub writexsectSWMM(ByVal output As Object)

        output.Add("[XSECTIONS]")
        output.Add(";;Link           Shape        Geom1            Geom2      Geom3      Geom4      Barrels    Culvert     ")
        output.Add(";;-------------- ------------ ---------------- ---------- ---------- ---------- ---------- ----------")
        Dim s As String
        Dim f As String
        f = "######0.000"
        Dim zero As Double
        Dim pipeclassHeader As clsPipeTable1
        Dim upstreampipe As clsDrainPipeOnBranch
        Dim swmmPipe As clsDrainSWMMPipe
        Dim pipeactual As clsPipeTable0
        Dim endpipe As Integer = allpipes.Count - 1

        For i = 0 To endpipe
            upstreampipe = allpipes.Item(i)
            swmmPipe = upstreampipe.pipeObject
            ' don't need pipeclass because we have the ACTUAL 
            s = "C" & upstreampipe.globalPipeNumber & "         "
            pipeactual = drawingData.pipeTables.returnactualPipe(swmmPipe.pipeClass, swmmPipe.pipeNominalSize)
            s = s & "CIRCULAR          "
            s = s & Format(pipeactual.internalDiameter3, f) & "      "
            s = s & " 0          0          0      "
            s = s & upstreampipe.numberOfPipes

            output.add(s)
        Next
        output.Add(" ")
    End Sub

    ''' <summary>
    ''' Each conduit runs from its upstream pit junction to its downstream pit, named J plus the pit
    ''' number unless that pit is the outlet. Length and Manning's n from the pipe table come next,
    ''' then the upstream and downstream invert levels, then two zeros.
    ''' </summary>
    Sub writeConduitSWMM(ByVal output As Object)
        output.Add("[CONDUITS]")
        output.Add(";;Name           From Node        To Node          Length     Roughness  InOffset   OutOffset  InitFlow   MaxFlow   ")
        output.Add(";;-------------- ---------------- ---------------- ---------- ---------- ---------- ---------- ---------- ----------")
        Dim s As String
        Dim f As String
        f = "######0.000"
        Dim zero As Double
        Dim pipeclassHeader As clsPipeTable1
        Dim upstreampipe As clsDrainPipeOnBranch
        Dim swmmPipe As clsDrainSWMMPipe
        Dim pipeactual As clsPipeTable0
        Dim endpipe As Integer = allpipes.Count - 1

        For i = 0 To endpipe
            upstreampipe = allpipes.Item(i)
            swmmPipe = upstreampipe.pipeObject
            ' don't need pipeclass because we have the ACTUAL 
            s = "C" & upstreampipe.globalPipeNumber & "         "
            s = s & "J" & upstreampipe.USglobalPitNumber2 & "    "

            ' Every pipe ending at the last pipe's downstream pit runs into the outfall node, and
            ' its name must match the one in writeoutoutfallSWMM.
            If upstreampipe.dsglobalPitNumber1 = allpipes.Item(endpipe).dsglobalPitNumber1 Then
                s = s & "OUT-" & upstreampipe.dsglobalPitNumber1 & "    "
            Else
                s = s & "J" & upstreampipe.dsglobalPitNumber1 & "    "
            End If
            s = s & Format(upstreampipe.pipeLength, f) & "    "

            pipeactual = drawingData.pipeTables.returnactualPipe(swmmPipe.pipeClass, swmmPipe.pipeNominalSize)

            s = s & Format(pipeactual.manningsn10, f) & "       "


            s = s & Format(swmmPipe.usInvertLevel2, "") & "      "

            s = s & Format(swmmPipe.dsInvertLevel1, "") & "      "

            s = s & "   0     0   "

            output.add(s)
        Next
        output.Add(" ")
    End Sub

    ''' <summary>
    ''' Bounding box of both end pits of every pipe; pits that no pipe touches are not included.
    ''' </summary>
    Function extents() As clsMaxMinXY
        Dim mx As New clsMaxMinXY
        For Each pipe In allpipes
            mx.checkPt(pipe.dsPitObject1.x, pipe.dsPitObject1.y)
            mx.checkPt(pipe.usPitObject2.x, pipe.usPitObject2.y)
        Next
        Return mx
    End Function
    ''' <summary>
    ''' Writes one free, ungated outfall at the last pipe's downstream pit, at that pipe's
    ''' downstream invert. This is the outlet because finaliseCreation puts the pipe into the outlet
    ''' last.
    ''' </summary>
    Sub writeoutoutfallSWMM(ByVal output As List(Of String))
        output.Add("[OUTFALLS]")
        output.Add(";;Name           Elevation  Type       Stage Data       Gated    ")
        Dim s As String
        Dim f As String
        Dim zero As Double
        Dim lastindex As Integer = allpipes.Count - 1
        Dim lastpipe As clsDrainPipeOnBranch = allpipes.Item(lastindex)
        Dim swmmPipe As clsDrainSWMMPipe = lastpipe.pipeObject
        s = "OUT-" & lastpipe.dsglobalPitNumber1 & "     "
        f = "######0.000"
        s = s & Format(swmmPipe.dsInvertLevel1, f) & "       "
        s = s & "FREE    NO"

        output.Add(s)
        output.Add(" ")

    End Sub
    ''' <summary>
    ''' One junction per pipe's upstream pit. Elevation is the upstream invert less the sump depth,
    ''' and maximum depth is the surface level less that elevation. Example: invert 10.50 and sump
    ''' 0.15 give 10.35, and a surface of 12.00 gives a depth of 1.65; the remaining three columns
    ''' are zero.
    ''' </summary>
    Sub writeOutSWMMNodes(ByVal output As List(Of String))
        output.Add("[JUNCTIONS]")
        output.Add(";;Name           Elevation  MaxDepth   InitDepth  SurDepth   Aponded  ")
        output.Add(";;-------------- ---------- ---------- ---------- ---------- ----------")
        Dim s As String
        Dim f As String
        Dim height As Double, tdepth As Double
        Dim swmmPipe As clsDrainSWMMPipe
        f = "######0.000"
        For Each pipe In allpipes
            swmmPipe = pipe.pipeObject
            s = "J" & pipe.USglobalPitNumber2 & "         "
            tdepth = swmmPipe.usInvertLevel2 - swmmPipe.USsumpDepth
            s = s & Format(tdepth, f) & "        "

            height = pipe.usSurfaceElevation2 - tdepth
            s = s & Format(height, f) & "        "
            s = s & "   0       "

            ' depth of manhole at the beginning... 
            ' invert level - computed with pipe
            ' all other pipes should be less than that. 
            ' height at beginning - surface level - 
            '   treat a surface level less than 0 as equals 0 
            '     so...   dsInvertLevel + manhole depth - surface elevation
            s = s & "   0       "
            s = s & "   0       "

            output.Add(s)
        Next
        output.Add(" ")
    End Sub
    ''' <summary>
    ''' Three passes over allCatch write the subcatchment, subarea and infiltration sections, each
    ''' only for SWMM catchments, so all three list the same catchments in the same order.
    ''' Infiltration uses the same constant values for each catchment.
    ''' </summary>
    Sub writeoutcatchments(ByVal output As List(Of String))
        output.Add("[SUBCATCHMENTS]")
        output.Add(";;Name           Rain Gage        Outlet           Area     %Imperv  Width    %Slope   CurbLen  SnowPack ")
        output.Add(";;-------------- ---------------- ---------------- -------- -------- -------- -------- -------- ----------------")

        Dim swmmcatch As clsDrainCatchmentSWMM
        For Each Cat In allCatch
            If TypeOf Cat Is clsDrainCatchmentSWMM Then
                swmmcatch = Cat
                swmmcatch.outputsubcatchtoswmm(output)
            End If
        Next
        output.Add(" ")
        output.Add("[SUBAREAS]")
        output.Add(";;Subcatchment   N-Imperv   N-Perv     S-Imperv   S-Perv     PctZero    RouteTo    PctRouted ")
        output.Add(";;-------------- ---------- ---------- ---------- ---------- ---------- ---------- ----------")

        For Each Cat In allCatch
            If TypeOf Cat Is clsDrainCatchmentSWMM Then
                swmmcatch = Cat
                swmmcatch.outputsubareatoswmm(output)
            End If
        Next
        output.Add(" ")
        output.Add("[INFILTRATION]")
        output.Add(";;Subcatchment   Suction    Ksat       IMD   ")
        output.Add(";;-------------- ---------- ---------- ----------")

        For Each Cat In allCatch
            If TypeOf Cat Is clsDrainCatchmentSWMM Then
                swmmcatch = Cat
                Dim s As String
                s = "S" & swmmcatch.catchmentID & "            "
                s = s & "   0.1   0.001  0.01"
                output.Add(s)
            End If

        Next
        output.Add(" ")
    End Sub
    ''' <summary>
    ''' Gives each pit the id J plus its number, and empties curveNumbers.
    ''' </summary>
    Sub assignEpaNETIDs()
        curveNumbers = New List(Of Integer)

        For Each pi As clsDrainPitOnBranch In allPits
            pi.epaNETID = "J" & pi.globalPitNumber
        Next
    End Sub
    ''' <summary>
    ''' Writes an EPANET input file and starts a batch file that runs the EPANET command-line
    ''' program on it. When there are no tanks or no reservoirs the user is asked to confirm, and
    ''' any answer but Yes stops before a file is written.
    ''' </summary>
    Sub quickEpa()
        Dim output As New List(Of String)
        Dim curves As New List(Of String)
        Dim epaString As String
        Dim header1 As String = "############0.000"
        ' dictionaries don't like not CREATING this... 
        Dim curveDataList As New List(Of Integer)
        Dim warning As String
        warning = "Warning.  Tanks = "
        warning = warning & epaTanks.tanks.Count.ToString
        warning = warning & "  Reservoirs = "
        warning = warning & epaReservoirs.reservoirs.Count.ToString
        warning = warning & ". Proceed?"

        If epaTanks.tanks.Count = 0 Or epaReservoirs.reservoirs.Count = 0 Then


            Dim yesno As MsgBoxResult = MsgBox(warning, MsgBoxStyle.YesNo, "Civil Site Design")
            If yesno <> MsgBoxResult.Yes Then

                Exit Sub
            End If
        End If
        Dim pipeclasspcl As clsPipeTable1
        Dim pipeactual As IPipeType

        Dim epaNET As clsDrainepaNETPipe
        ' Ids are assigned before the pit labels are drawn and before any section uses them.
        Call assignEpaNETIDs()

        drawPitsOnScreen(True)


        output.Add("[TITLE]")
        output.Add("Export from CSD")
        output.Add(" ")
        ' The junctions section holds only its header lines.
        output.Add("[JUNCTIONS]")
        output.Add(";ID        Elev       Demand")
        output.Add(";---------------------------")
        output.Add(" ")
        output.Add("[RESERVOIRS]")
        output.Add(";ID              " & vbTab & "Head        " & vbTab & "Pattern  ")
        ' Reservoirs and tanks are named J plus their pit's globalPitID.
        For Each res In epaReservoirs.reservoirs
            epaString = "J" & res.pit.globalPitID & vbTab & vbTab
            epaString = epaString & Format(res.Head, header1)
            output.Add(epaString)
        Next

        output.Add(" ")
        output.Add("[TANKS]")
        output.Add(";ID              " & vbTab & "Elevation   " & vbTab & "InitLevel   " & vbTab &
            "MinLevel    " & vbTab &
             "MaxLevel    " & vbTab & "Diameter    " & vbTab &
             "MinVol      " & vbTab & "VolCurve")
        For Each tank In Me.epaTanks.tanks
            epaString = "J" & tank.pit.globalPitID & vbTab
            epaString = epaString & Format(tank.elevation, header1) & "     "
            epaString = epaString & Format(tank.txtdTankInitial, header1) & "     "
            epaString = epaString & Format(tank.txtdTankBottom, header1) & "     "
            epaString = epaString & Format(tank.txtdTankMaximum, header1) & "     "
            epaString = epaString & Format(tank.txtdTankDiameter, header1) & "     "
            epaString = epaString & Format(tank.txtdTankMinimum, header1) & "     "

            output.Add(epaString)
        Next

        output.Add(" ")
        output.Add("[PIPES]")
        output.Add(";ID    NODE1     NODE2      Length     Diam      Roughness")
        output.Add(";---------------------------------------------------------")
        ' Pipe sizes come from the class named EPANET, looked up by the pipe's type in upper case;
        ' an unknown type falls back to a new clsPipeTable0.
        pipeclasspcl = drawingData.pipeTables.classes("EPANET")

        For Each pipe In allpipes
            epaNET = pipe.pipeObject
            If pipeclasspcl.pipelist.ContainsKey(UCase(epaNET.pipeType)) Then
                pipeactual = pipeclasspcl.pipelist(UCase(epaNET.pipeType))
            Else
                pipeactual = New clsPipeTable0
            End If
            Dim tdiam As Double
            Dim s As String

            ' Internal diameter is converted to millimetres when metric and to inches otherwise.
            ' Example: 0.15 gives 150.0, and 0.5 gives 6.00.
            If zdat.myDefaults.isMetric Then
                tdiam = pipeactual.internalDiameter3 * 1000
                s = Format(tdiam, "######0.0")
            Else
                tdiam = pipeactual.internalDiameter3 * 12.0
                s = Format(tdiam, "######0.00")
            End If
            ' A pipe whose two pits form a pump in epaPumps is left out of the pipes section.
            If epaPumps.isPump(pipe.dsPitObject1.globalPitNumber,
                               pipe.usPitObject2.globalPitNumber) Then
            Else
                output.Add("P" & pipe.globalPipeNumber & "   " &
                        pipe.dsPitObject1.epaNETID & "   " &
                        pipe.usPitObject2.epaNETID & "   " &
                        Trim(Format(pipe.pipeLength, "#####0.000")) & "  " &
                        s & "  " & pipeactual.piperoughness9)
            End If
        Next
        output.Add(" ")
        ' Pumps and curves get headers only; curves is still empty at this point.
        output.Add("[PUMPS]")
        output.Add(";ID              " & vbTab & "Node1           " & vbTab & "Node2           " & vbTab &
            "Parameters")
        output.Add(" ")
        output.Add("[CURVES]")
        output.Add(";ID              " & vbTab & "X-Value     " & vbTab & "Y-Value")
        output.AddRange(curves)
        output.Add(" ")
        Dim opts() As String
        ' The options file named in the export settings is copied in verbatim.
        opts = System.IO.File.ReadAllLines(Me.exportToEPANET.optionsfile)
        output.AddRange(opts)


        Dim extentsT As clsMaxMinXY = extents()
        extentsT.applyOffset(50.0)

        output.Add(" ")

        output.Add("[COORDINATES]")
        output.Add(";  Node        X        Y")
        output.Add(";------------------------")

        ' G17 writes the coordinates with full round-trip precision.
        For Each mypit In allPits
            output.Add(mypit.epaNETID & "   " &
                       mypit.x.ToString("G17") & "  " & mypit.y.ToString("G17"))
        Next
        output.Add(" ")



        output.Add("[BACKDROP]")
        output.Add(
                "DIMENSIONS    " &
                Format(extentsT.xMin, header1) & " " &
                Format(extentsT.yMin, header1) & " " &
                Format(extentsT.xMax, header1) & " " &
                Format(extentsT.yMax, header1))
        output.Add("UNITS         Meters")
        output.Add("FILE")
        output.Add("OFFSET       0.000     0.000")
        output.Add(" ")

        output.Add("[END]")
        '    add epanet file name
        Dim inputFile As String
        inputFile = pbFixed(Me.exportToEPANET.folderLocation) & Me.exportToEPANET.filename & ".INP"

        System.IO.File.WriteAllLines(inputFile, output.ToArray)
        Dim qt As String
        Dim inpfile As String
        Dim outFile As String
        Dim rptFile As String
        qt = Chr(34)
        inpfile = Me.exportToEPANET.filename & ".inp"
        outFile = Me.exportToEPANET.filename & ".out"
        rptFile = Me.exportToEPANET.filename & ".rpt"
        ' Any old .out file is deleted, ignoring errors such as its absence, so an earlier result
        ' is not left beside the new input.
        Try
            My.Computer.FileSystem.DeleteFile(pbFixed(Me.exportToEPANET.folderLocation) & outFile)

        Catch ex As Exception

        End Try


        ' file can be opened by EPANET. 
        ' need to create .out file, then.
        Dim batFile As String
        Dim exeFile As String
        Dim bat As String
        ' The batch file passes the .inp, .rpt and .out paths, each quoted so folders with spaces
        ' work; Shell starts it minimised and returns without waiting.
        batFile = pbFixed(Me.exportToEPANET.folderLocation) & Me.name & "-" & Me.exportToEPANET.filename & ".bat"
        ' change this to the parent directory... 
        exeFile = "C:\Program Files (x86)\EPANET2\epanet2d.exe"
        bat = qt & exeFile & qt & " " & qt &
                pbFixed(Me.exportToEPANET.folderLocation) &
                inpfile & qt & " " & qt &
                pbFixed(Me.exportToEPANET.folderLocation) &
                rptFile & qt & " " & qt &
                pbFixed(Me.exportToEPANET.folderLocation) & outFile & qt
        System.IO.File.WriteAllText(batFile, bat)
        Shell(qt & batFile & qt, AppWinStyle.MinimizedFocus)
    End Sub
    ''' <summary>
    ''' Returns the lowest number from 1 to 999 not yet in the list and adds it; when all are taken
    ''' it returns 999 without adding it. Example: {1, 2, 4} gives 3.
    ''' </summary>
    Function getNextCurveNumber(ByVal curveNumbers As List(Of Integer)) As Integer
        Dim curveNo As Integer
        For curveNo = 1 To 999
            If Not curveNumbers.Contains(curveNo) Then
                curveNumbers.Add(curveNo)
                Return curveNo
            End If
        Next
        Return 999
    End Function
    ''' <summary>
    ''' Like createRatCatch, but always builds a fresh dictionary and leaves ratCatch untouched; the
    ''' first rational catchment on a pit wins.
    ''' </summary>
    Function separateRationalData() As Dictionary(Of Integer, clsDrainCatchmentRATIONALScreenData)
        Dim catlist As New List(Of iCatchment)

        For Each cat In allCatch
            If cat.FID = "RATCatchment35" Then
                catlist.Add(cat)
            End If
        Next
        Dim rationalData As New Dictionary(Of Integer, clsDrainCatchmentRATIONALScreenData)
        For Each cat In catlist
            ' dictionary is for entry by PitNumber.
            ' pit id is the key... 
            If Not rationalData.ContainsKey(cat.PitID) Then
                rationalData.Add(cat.PitID, CType(cat, clsDrainCatchmentRATIONALScreenData))
            End If
        Next

        Return rationalData
    End Function


    ''' <summary>
    ''' Reads a comma-separated file whose first line is a header and whose columns follow
    ''' config.items. Each value is applied to the pipe named in the Pipe ID column and to that
    ''' pipe's upstream pit, and rows whose pipe is unknown are skipped. All branches are saved at
    ''' the end.
    ''' </summary>
    Sub import(ByVal config As clsExportDrainage1, ByVal exportedfilename As String, ByVal frequency As String)
        ' need to find FID = 62
        ' then run through rectangular data.

        ' at the moment, assume the file is COMMA delimited 
        Dim s As String
        Dim filelines() As String
        Dim Dictionary As Dictionary(Of Integer, clsDrainCatchmentRATIONALScreenData)
        Dictionary = separateRationalData()
        filelines = System.IO.File.ReadAllLines(exportedfilename)
        Dim heading() As String
        Dim pitCol As Integer
        pitCol = -1
        Dim pipeCol As Integer
        If pitCol >= 0 Then
            pipeCol = -1
        Else
            pipeCol = config.findItem("Pipe ID")
            pitCol = -1
        End If
        ' Without an identifier column no row can be matched to a pipe, so the import stops with a
        ' message.
        If pipeCol < 0 And pitCol < 0 Then
            ' cannot find necessary information
            ' issue an error message
            s = "Error. Unable to find Node or Pipe identifier"
            MsgBox(s, , "Civil Site Design")
            Exit Sub
        End If
        Dim linedata As String
        Dim num As Integer
        Dim pitOnBranch As clsDrainPitOnBranch
        Dim pipeOnBranch As clsDrainPipeOnBranch
        Dim netpipe As clsDrainSWMMPipe
        Dim pipenumber As Integer
        'In practise, the node needs to be imported first and then the rest should just fall
        'into place as updates...
        For j = 1 To UBound(filelines)
            heading = Split(filelines(j), ",")
            ' Item i reads column i, so the file's columns must be in config.items order; Option
            ' Compare Text makes the Case labels match regardless of case.
            For i = 0 To config.items.Count - 1
                If pitCol > 0 Then
                    num = CInt(Val(heading(pitCol)))
                    pitOnBranch = returnPitListByNumber.Item(num)
                Else

                    pipenumber = CInt(Val(heading(pipeCol)))
                    pipeOnBranch = returnPipe(pipenumber)
                    If pipeOnBranch Is Nothing Then
                        ' Exit For leaves only the item loop, so the rest of this row is skipped
                        ' and the next row is read.
                        Exit For
                    Else
                        pitOnBranch = pipeOnBranch.usPitObject2
                    End If

                End If

                If pitOnBranch Is Nothing Then

                    Exit For
                End If
                netpipe = pipeOnBranch.pipeObject
                Select Case config.items(i).item
                    Case "Node No"
                    Case "Node Name"
                        ' change attribute ola name.

                    Case "Structure X"
                        pitOnBranch.x = myUVal(heading(i))

                    Case "Structure Y"
                        pitOnBranch.y = myUVal(heading(i))

                    Case "Flow Length"
                    Case "Flow Slope %"
                    Case "Time"
                    Case "Area"
                    Case "C Factor"
                    Case "Cat Roughness"
                    Case "RF"
                    Case "Pipe Structures"
                    Case "Pipe Length"
                    Case "Pipe Slope %"
                    Case "Pipe Nom Diameter"
                        ' The nominal size is taken only when the pipe's class exists and has that
                        ' size. The size is then hard-locked, so sizeCurrentPipe does not change
                        ' it.
                        Dim nomsize As String = heading(i)
                        If Not netpipe Is Nothing Then
                            ' get pipeclass. 
                            Dim pc As clsPipeTable1
                            pc = drawingData.pipeTables.returnPipeClass(netpipe.pipeClass)
                            If Not pc Is Nothing Then
                                Dim tpt As IPipeType
                                tpt = drawingData.pipeTables.returnactualPipe(netpipe.pipeClass, nomsize)
                                If Not tpt Is Nothing Then
                                    netpipe.pipeNominalSize = nomsize
                                    netpipe.actualPipe = tpt
                                    pipeOnBranch.sizeLock = pipelock.HardLock
                                End If
                            End If
                        End If
                    ' The value is divided by the factor defaultDub picks, 1000 or 12; for
                    ' example, 300 over 1000 gives 0.3 before the class is searched by actual
                    ' diameter. The matching nominal size is stored and the size hard-locked.
                    Case "Pipe Actual Diameter"
                        If Not netpipe Is Nothing Then
                            Dim unitConvert As Double
                            Dim tempPoint As IPipeType
                            unitConvert = zdat.myDefaults.defaultDub(1000.0, 12.0)
                            Dim actualDiameter = Val(heading(i)) / unitConvert
                            tempPoint = netpipe.pipeClassHeader.searchbyactual(actualDiameter)
                            netpipe.actualPipe = tempPoint
                            netpipe.pipeNominalSize = tempPoint.nominalDiameter2
                            pipeOnBranch.sizeLock = pipelock.HardLock
                        End If

                    ' A blank or unknown class name is ignored.
                    Case "Pipe Class"
                        Dim pc As String
                        pc = heading(i)
                        Dim pcl As clsPipeTable1
                        pcl = drawingData.pipeTables.returnPipeClass(pc)
                        If Trim(pc) <> "" Then
                            If Not pcl Is Nothing Then
                                If Not netpipe Is Nothing Then
                                    netpipe.pipeClass = pc
                                    netpipe.pipeClassHeader = pcl
                                End If
                            End If
                        End If
                    Case "Pipe ID"

                    ' Leaves importFlagmaxFlow at 1, which stops computeRationalFlowsPipes from
                    ' overwriting this design flow.
                    Case "Pipe Flow"
                        netpipe.importFlagmaxFlow = 0
                        pipeOnBranch.designFlow = myUVal(heading(i))
                        netpipe.importFlagmaxFlow = 1
                    ' Imported inverts are hard-locked at their end of the pipe and flagged as
                    ' imported.
                    Case "Pipe DS Invert Level"

                        netpipe.importFlagDSInvert = 0
                        netpipe.dsInvertLevel1 = myUVal(heading(i))
                        pipeOnBranch.DSLock1 = pipelock.HardLock
                        netpipe.importFlagDSInvert = 1

                    Case "Pipe US Invert Level"
                        netpipe.importFlagUSInvert = 0
                        netpipe.usInvertLevel2 = myUVal(heading(i))
                        pipeOnBranch.USLock2 = pipelock.HardLock
                        netpipe.importFlagUSInvert = 1
                    Case "Pipe Velocity"
                        netpipe.importFlagVelocity = 0
                        netpipe.velocity = myUVal(heading(i))
                        netpipe.importFlagVelocity = 1
                    Case "Pipe HGL (from DS 4 Values)"

                End Select

            Next
        Next
        savePitsAndPipesBranches()
    End Sub

    ''' <summary>
    ''' Writes a header row of the item headings, then one comma-separated row per pipe in allpipes
    ''' order, each column following config.items and ending in a comma. Pipe values come from the
    ''' pipe and its upstream pit. Catchment values come from the rational catchment on that pit, or
    ''' from an empty default.
    ''' </summary>
    Sub export(ByVal config As clsExportDrainage1, ByVal exportedfilename As String, ByVal frequency As String)
        ' need to find FID = 62
        ' then run through rectangular data.

        ' at the moment, assume the file is COMMA delimited 
        Dim s As String
        Dim Dictionary As Dictionary(Of Integer, clsDrainCatchmentRATIONALScreenData)
        Dictionary = separateRationalData()
        Dim filelines As New List(Of String)
        Dim sb As New Text.StringBuilder

        For Each c In config.items
            sb.Append(c.heading)
            sb.Append(",")
        Next
        filelines.Add(sb.ToString)
        Dim pitCol As Integer
        Dim pipeCol As Integer
        Dim linedata As String
        Dim num As Integer
        Dim pipeOnBranch As clsDrainPipeOnBranch
        Dim upstreamPit As clsDrainPitOnBranch
        Dim downStreamPit As clsDrainPitOnBranch
        Dim netpipe As clsDrainSWMMPipe

        Dim endPipe As Integer = allpipes.Count - 1
        Dim currentpipeIndex As Integer

        Dim upStreamPipeList As clsDrainPipeUSatNode
        Dim catchment As clsDrainCatchmentRATIONALScreenData
        Dim pitFlow As clsDrainRational1
        Dim keyForFullDictionary As String
        For currentpipeIndex = 0 To endPipe

            pipeOnBranch = allpipes.Item(currentpipeIndex)
            upstreamPit = pipeOnBranch.usPitObject2
            downStreamPit = pipeOnBranch.dsPitObject1
            If Dictionary.ContainsKey(pipeOnBranch.USglobalPitNumber2) Then
                catchment = Dictionary(pipeOnBranch.USglobalPitNumber2)
            Else
                catchment = New clsDrainCatchmentRATIONALScreenData
            End If
            keyForFullDictionary = createCatchmentPitKey(upstreamPit.globalPitNumber, frequency)
            If catchmentFlows.ContainsKey(keyForFullDictionary) Then
                pitFlow = catchmentFlows(keyForFullDictionary)
            Else
                ' don't think this occurs. 
                pitFlow = New clsDrainRational1
            End If

            sb = New Text.StringBuilder

            For Each c In config.items

                Select Case c.item
                    Case "Node No"
                        sb.Append(upstreamPit.globalPitNumber)
                    Case "Node Name"
                        sb.Append(catchment.userID)

                    Case "Structure X"
                        ' G17 keeps full precision, so an import reads back the same coordinate.
                        sb.Append(upstreamPit.x.ToString("G17"))

                    Case "Structure Y"
                        sb.Append(upstreamPit.y.ToString("G17"))

                    Case "Flow Length"
                        sb.Append(catchment.Length.ToString("G17"))

                    Case "Flow Slope %"
                        sb.Append((catchment.PolySlope * 100.0).ToString("G17"))

                    Case "Time"
                        sb.Append(catchment.mtimeOfCOncentration.ToString("G17"))
                    Case "Area"
                        sb.Append(catchment.Area.ToString("G17"))
                    Case "C Factor"
                        sb.Append(catchment.mcFactor.ToString("G17"))
                    Case "Cat Roughness"
                        sb.Append(catchment.Roughness.ToString("G17"))
                    Case "RF"
                        sb.Append(" ")
                    Case "Pipe Structures"
                        sb.Append(upstreamPit.globalPitNumber & "-" &
                              downStreamPit.globalPitNumber)
                    Case "Pipe Length"
                        sb.Append(pipeOnBranch.pipeLength.ToString("G17"))
                    Case "Pipe Slope %"
                        If Not pipeOnBranch.pipeObject Is Nothing Then
                            sb.Append(pipeOnBranch.pipeObject.slope)

                        Else
                            sb.Append(" ")
                        End If

                    Case "Pipe Nom Diameter"
                        If Not pipeOnBranch.pipeObject Is Nothing Then
                            sb.Append(pipeOnBranch.pipeObject.nominalDiameter)
                        Else
                            sb.Append(" ")
                        End If

                    ' Uses the same defaultDub factor that import divides by, so a 0.3 internal
                    ' diameter with factor 1000 is written as 300.
                    Case "Pipe Actual Diameter"
                        If Not pipeOnBranch.pipeObject Is Nothing Then
                            Dim tpt As IPipeType
                            tpt = drawingData.pipeTables.returnactualPipe(pipeOnBranch.pipeObject.pipeClass, pipeOnBranch.pipeObject.pipeNominalSize)
                            Dim unitConvert As Double
                            unitConvert = zdat.myDefaults.defaultDub(1000.0, 12.0)
                            sb.Append((tpt.internalDiameter3 * unitConvert).ToString("G17"))
                        Else
                            sb.Append(" ")
                        End If

                    Case "Pipe Class"
                        If Not pipeOnBranch.pipeObject Is Nothing Then
                            sb.Append(pipeOnBranch.pipeObject.pipeClass)

                        Else
                            sb.Append(" ")
                        End If
                    Case "Pipe ID"
                        sb.Append(pipeOnBranch.globalPipeNumber)
                    Case "Pipe Flow"
                        sb.Append(pipeOnBranch.designFlow.ToString("G17"))
                    Case "Pipe DS Invert Level"
                        sb.Append((pipeOnBranch.pipeObject.dsInvertLevel1).ToString("G17"))
                    Case "Pipe US Invert Level"
                        sb.Append((pipeOnBranch.pipeObject.usInvertLevel2).ToString("G17"))
                    Case "Pipe Velocity"
                        If TypeOf pipeOnBranch.pipeObject Is clsDrainSWMMPipe Then
                            Dim swmmPipe As clsDrainSWMMPipe
                            swmmPipe = pipeOnBranch.pipeObject
                            sb.Append((swmmPipe.velocity).ToString("G17"))

                        Else
                            sb.Append(" ")
                        End If
                    ' All four x y pairs go into one field separated by spaces, so the field holds
                    ' no commas.
                    Case "Pipe HGL (from DS 4 Values)"
                        If TypeOf pipeOnBranch.pipeObject Is clsDrainSWMMPipe Then
                            Dim swmmPipe As clsDrainSWMMPipe
                            swmmPipe = pipeOnBranch.pipeObject
                            If swmmPipe.HGL Is Nothing Then
                                ' The HGL item is one field, as its one heading: four x y pairs
                                ' parted by spaces, or a blank.
                                sb.Append(" ")
                            Else
                                swmmPipe.checkHGLfornothing()
                                For j = 0 To 3
                                    sb.Append(swmmPipe.HGL.hgl(j).x.ToString("G17"))
                                    sb.Append(" ")
                                    sb.Append(swmmPipe.HGL.hgl(j).y.ToString("G17"))
                                    If j <> 3 Then
                                        sb.Append(" ")
                                    End If
                                Next
                                'Pit Level
                                'HGL Level
                                'Pipe Level
                                'Hf
                            End If
                        Else
                            sb.Append(" ")
                        End If

                    ' Unknown items still get a blank, so later columns stay aligned with the
                    ' header.
                    Case Else
                        sb.Append(" ")
                End Select

                sb.Append(",")


            Next

            filelines.Add(sb.ToString)

        Next
        ' write array into file.  
        s = exportedfilename
        System.IO.File.WriteAllLines(s, filelines.ToArray)

    End Sub

    ''' <summary>
    ''' Field order must match breakstring: GUID, name and type, then the branch, pit, main branch,
    ''' catchment, pipe and network numbers, then the four EPA counters, then the layer.
    ''' </summary>
    Function makestring() As String
        Dim sb As New Text.StringBuilder
        Dim s As String
        Call appendItem(sb, networkGUID)
        Call appendItem(sb, name)
        Call appendItem(sb, userType)
        Call appendItem(sb, lastBranchNumber)
        Call appendItem(sb, lastPitNumber)
        Call appendItem(sb, mainBranchNumber)
        Call appendItem(sb, lastCatchmentNumber)
        Call appendItem(sb, lastPipeNumber)
        Call appendItem(sb, networkNumber)

        Call appendItem(sb, lastReservoirNumber)
        Call appendItem(sb, lastTankNumber)
        Call appendItem(sb, lastPumpNumber)
        Call appendItem(sb, lastValveNumber)
        Call appendItem(sb, networkLayer)

        s = sb.ToString
        Return s
    End Function
    ''' <summary>
    ''' Finds the branch that already holds the polyline with this handle; branch is set to Nothing
    ''' when none does.
    ''' </summary>
    Function findNetworkkAndBranch(ByRef branch As clsDrainBranch0,
                             ByVal polyID As String) As Boolean
        For Each currentBranch In branches
            If currentBranch.polyLineReadAlready(polyID) Then
                branch = currentBranch
                Return True
            End If
        Next
        branch = Nothing
        Return False
    End Function
    Public Function polyLineReadAlready(ByVal polyID As String) As Boolean
        For Each branch In branches
            If branch.polyLineReadAlready(polyID) Then
                Return True
            End If
        Next
        Return False


    End Function
    ''' <summary>
    ''' Called when running a diameter table export
    ''' </summary>
    ''' <remarks></remarks>
    Sub setpipedefaults(ByVal pipeclass As String, ByVal pipesize As String)

        ' Only pipes without an actual pipe get the given class and size, so sizes already chosen
        ' or imported stay; a pipe without a pipe object gets a new SWMM one first.
        For Each pipe In allpipes
            If pipe.pipeObject Is Nothing Then
                pipe.pipeObject = New clsDrainSWMMPipe
            End If
            Dim swmmPipe As clsDrainSWMMPipe = pipe.pipeObject
            If swmmPipe.actualPipe Is Nothing Then
                swmmPipe.pipeClassHeader = drawingData.pipeTables.returnPipeClass(pipeclass)
                swmmPipe.actualPipe = drawingData.pipeTables.returnactualPipe(pipeclass, pipesize)
                swmmPipe.pipeClass = pipeclass
                swmmPipe.pipeNominalSize = pipesize

            End If

        Next

    End Sub
    ''' <summary>
    ''' Puts one text label per pit in allPits on layer DrainNodes at the pit position, height 2.0.
    ''' Water networks show the EPANET id, with the pit number in brackets when the id does not
    ''' start with J, and other networks show the pit number. The labels are registered in the cache
    ''' under the key from garsaTor.drainageNodeID for this network.
    ''' </summary>
    Sub drawPitsOnScreen(ByVal redraw As Boolean)
        Dim pitText As clsAutocadText
        Dim myobjects As New clsMyObjectCollection
        myobjects.updateText = True
        Dim myText As String
        Dim myColorName As String
        myColorName = "DrainNodes"
        clsACW.addLayer(myColorName)
        If Me.userType = "brPipesWaterNetwork" Then
            Call assignEpaNETIDs()

        End If


        For Each pit In allPits
            pitText = New clsAutocadText
            pitText.x = pit.x
            pitText.y = pit.y
            If userType = "brPipesWaterNetwork" Then
                pitText.text = pit.epaNETID
                If Mid(pit.epaNETID, 1, 1) <> "J" Then
                    pitText.text = pitText.text & "(" & pit.globalPitNumber.ToString & ")"
                End If
            Else
                pitText.text = pit.globalPitNumber
            End If
            pitText.textSize = 2.0
            pitText.textStyle = "Standard"
            pitText.textLayer = myColorName
            myobjects.text.Add(pitText)
        Next
        myText = garsaTor.drainageNodeID(networkGUID)
        zdat.myCache.addEntities(myText, False, LineWeight.LineWeight000, myobjects)
        If redraw Then
            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds allPits and allpipes from the branches and sets each pit's and pipe's branch, then
    ''' builds the lookup dictionaries. With no branches it stops after creating the empty lists.
    ''' </summary>
    Sub finaliseCreation(ByVal asread As Boolean)
        allPits = New List(Of clsDrainPitOnBranch)
        allpipes = New List(Of clsDrainPipeOnBranch)
        Dim newListPits As List(Of clsDrainPipeOnBranch)
        Dim stackOfAssignedNodes As Stack(Of clsDrainPipeOnBranch)
        Dim startNode As Integer
        Dim complete As Boolean
        Dim nodeinfo As clsDrainPipeUSatNode
        If branches.Count = 0 Then
            Exit Sub
        End If
        Dim totalbranch As Integer = -1
        For Each branch In branches
            totalbranch = totalbranch + 1
            For Each pit In branch.pits
                pit.branch = branch
            Next
            Dim u As Integer = branch.pits.Count - 1
            For q = 0 To u
                If branch.pits.Item(q).isPlaceHolder = "1" Then

                Else
                    allPits.Add(branch.pits.Item(q))
                End If
            Next

            For Each pipe In branch.pipes
                pipe.branch = branch
            Next
            allpipes.AddRange(branch.pipes)
        Next
        ' Water networks keep the pipes in branch order and do not build pipeListByUSPit or
        ' pitsByCoords here.
        If Me.userType = "brPipesWaterNetwork" Then
            ' if its pipes only then you know the array is created in the correct order....
            ' pipes are in logical order
            nodeIncomingPipeList = createDSPitPipeList(allpipes)
            Call setUpPipeListByNumber()
            Call dumpData(asread)

        Else
            newListPits = New List(Of clsDrainPipeOnBranch)
            stackOfAssignedNodes = New Stack(Of clsDrainPipeOnBranch)
            'get start node.
            nodeIncomingPipeList = createDSPitPipeList(allpipes)
            ' The downstream pit of allpipes(0) is taken as the outlet; its incoming pipes start
            ' the stack, and its entry is removed.
            nodeinfo = nodeIncomingPipeList.Item(allpipes(0).dsglobalPitNumber1)
            Call nodeIncomingPipeList.Remove(allpipes(0).dsglobalPitNumber1)
            ' presumably 0 should be the start of the network................
            For Each pipe In nodeinfo.incomingPipes
                stackOfAssignedNodes.Push(pipe)
            Next
            complete = False
            Dim p As clsDrainPipeOnBranch

            ' A pipe is popped into the new list only when its upstream pit has no incoming pipes
            ' left to push, so every pipe follows all pipes upstream of it. Example: A from pit 2
            ' to outlet 1, with B and C ending at pit 2, gives C, B, A. Each pit's entry is
            ' removed once pushed, so it is expanded only once.
            Do
                If stackOfAssignedNodes.Count = 0 Then
                    Exit Do
                End If

                p = stackOfAssignedNodes.Peek
                If Me.nodeIncomingPipeList.ContainsKey(p.USglobalPitNumber2) Then
                    nodeinfo = Me.nodeIncomingPipeList.Item(p.USglobalPitNumber2)
                    For Each pipe In nodeinfo.incomingPipes
                        stackOfAssignedNodes.Push(pipe)
                    Next
                    Me.nodeIncomingPipeList.Remove(p.USglobalPitNumber2)
                Else
                    p = stackOfAssignedNodes.Pop()
                    newListPits.Add(p)

                End If
                ' Stops when every pipe is placed or the stack runs dry; pipes not reachable
                ' upstream from the outlet are not in the new list.
                If newListPits.Count = allpipes.Count Then
                    Exit Do
                End If


            Loop
            allpipes = newListPits
            ' The walk removed entries from nodeIncomingPipeList, so it is rebuilt from the new
            ' order.
            nodeIncomingPipeList = createDSPitPipeList(allpipes)
            Call setUpPipeListByNumber()
            Call createDictionaries()
            Call dumpData(asread)
        End If

    End Sub
    ''' <summary>
    ''' pipeListByUSPit and the pipes' pit objects come from allpipes, but pitsByCoords is built
    ''' from every branch pit, placeholders included.
    ''' </summary>
    Sub createDictionaries()
        pipeListByUSPit = makeDictionaryPipesByUSPit()
        assignPitsToPipes()

        createPitsByCoords()

    End Sub
    Sub createPitsByCoords()
        pitsByCoords = New Dictionary(Of String, clsDrainPitOnBranch)
        For Each branch In branches
            For Each pit In branch.pits
                addPitToCoords(pit)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Save the Pits, Pipes and Branches to file.
    ''' </summary>
    ''' <remarks></remarks>
    Sub savePitsAndPipesBranches()
        For Each branch In branches
            branch.save()
        Next

    End Sub

    ''' <summary>
    ''' Writes a text dump of the network, pipes and pits only when a marker file exists, then opens
    ''' it; asRead picks between the NetWorkDump and NetWorkDumpRead file names. Branch alignments
    ''' print through their own printoutdata.
    ''' </summary>
    Sub dumpData(ByVal asRead As Boolean)
        If Not PBFileExists("c:\temp\timing.txt") Then Exit Sub
        Dim output As New List(Of String)
        output.Add("Network")
        output.Add("GUID        " & networkGUID)
        output.Add("Name        " & name)
        output.Add("Type        " & userType)
        output.Add("Last Branch " & lastBranchNumber)
        output.Add("Last Pit    " & lastPitNumber)
        output.Add("Main Branch " & mainBranchNumber)
        output.Add("Last Catch  " & lastCatchmentNumber)
        output.Add("Last Pipe   " & lastPipeNumber)
        output.Add(" ")
        output.Add("Pipes  ")
        output.Add("Pipe No  DS Pit  US Pit  #Pipes  Length  Ds Chain  US Chain")


        For i = 0 To allpipes.Count - 1
            allpipes.Item(i).addToDump(output)
        Next
        output.Add(" ")
        output.Add("Pits")
        output.Add("Pit No  IP Ref  Geom Ref  Ref Dist  DS   Chainage     X     Y   Place Holder")
        For i = 0 To allPits.Count - 1
            allPits.Item(i).addToDump(output)
        Next
        output.Add(" ")
        For i = 0 To branches.Count - 1
            branches.Item(i).branchAlignment.printoutdata()
        Next
        output.Add("Catchments")
        Dim filename As String
        If Not asRead Then
            filename = pbFixed(zdat.filePaths.tempDirectory) & "NetWorkDump-" & Me.networkNumber & ".txt"
        Else
            filename = pbFixed(zdat.filePaths.tempDirectory) & "NetWorkDumpRead-" & Me.networkNumber & ".txt"

        End If
        System.IO.File.WriteAllLines(filename, output.ToArray)
        displayFile(filename)
    End Sub
    ''' <summary>
    ''' Groups pipes by downstream pit number, so each entry lists the pipes flowing into that pit
    ''' in list order. Example: pipes from 3 to 2 and from 4 to 2 give one entry for pit 2 holding
    ''' both.
    ''' </summary>
    Function createDSPitPipeList(ByVal listofpipes As List(Of clsDrainPipeOnBranch)) As Dictionary(Of Integer, clsDrainPipeUSatNode)
        Dim pipeList As New Dictionary(Of Integer, clsDrainPipeUSatNode)
        Dim temp As clsDrainPipeUSatNode
        For Each pipe In listofpipes
            If pipeList.ContainsKey(pipe.dsglobalPitNumber1) Then
                temp = pipeList.Item(pipe.dsglobalPitNumber1)
                temp.incomingPipes.Add(pipe)
            Else
                temp = New clsDrainPipeUSatNode
                temp.NodeNo = pipe.dsglobalPitNumber1
                temp.incomingPipes.Add(pipe)
                pipeList.Add(pipe.dsglobalPitNumber1, temp)
            End If
        Next
        Return pipeList
    End Function
    ''' <summary>
    ''' Reads the fields in makestring's order; On Error Resume Next skips missing trailing fields,
    ''' so a shorter line without the EPA counters or layer leaves those fields as they were.
    ''' </summary>
    Sub breakstring(ByVal data As String)
        Dim tem() As String
        Dim i As Integer
        tem = Split(data, "|")

        On Error Resume Next
        networkGUID = tem(0)
        name = tem(1)
        userType = tem(2)
        lastBranchNumber = Val(tem(3))
        lastPitNumber = Val(tem(4))
        mainBranchNumber = Val(tem(5))
        lastCatchmentNumber = Val(tem(6))
        lastPipeNumber = Val(tem(7))
        networkNumber = Val(tem(8))

        lastReservoirNumber = Val(tem(9))
        lastTankNumber = Val(tem(10))
        lastPumpNumber = Val(tem(11))
        lastValveNumber = Val(tem(12))
        networkLayer = tem(13)

    End Sub
    ''' <summary>
    ''' Zeroes only the branch, pipe and pit counters, so their next numbers start at 1 again; the
    ''' catchment and EPA counters are kept.
    ''' </summary>
    Sub resetNumbersforUpdate()


        lastBranchNumber = 0

        lastPipeNumber = 0

        lastPitNumber = 0


    End Sub
    ''' <summary>
    ''' Each getNext method increments its counter and saves the network at once, so a number is
    ''' persisted before it is used; the first number handed out is 1.
    ''' </summary>
    Function getnextTankNumber() As Integer
        lastTankNumber += 1
        Call save()
        Return lastTankNumber
    End Function
    Function getnextPumpNumber() As Integer
        lastPumpNumber += 1
        Call save()
        Return lastPumpNumber
    End Function
    Function getnextValveNumber() As Integer
        lastValveNumber += 1
        Call save()
        Return lastValveNumber
    End Function
    Function getnextReservoirNumber() As Integer
        lastReservoirNumber += 1
        Call save()
        Return lastReservoirNumber
    End Function
    Function getNextPipeNumber() As Integer
        lastPipeNumber += 1
        Call save()
        Return lastPipeNumber
    End Function
    Function getNextCatchmentNumber() As Integer
        lastCatchmentNumber += 1
        Call save()
        Return lastCatchmentNumber
    End Function
    Function getNextBranchNumber() As Integer
        lastBranchNumber += 1
        Call save()
        Return lastBranchNumber
    End Function
    Function getNextPitNumber() As Integer
        lastPitNumber += 1
        Call save()
        Return lastPitNumber
    End Function
    ''' <summary>
    ''' Loads the network from Network.txt in its folder: the first line holds the header fields,
    ''' the second the branch numbers, and the next three the design, SWMM and EPANET settings. Each
    ''' settings line is read inside Try, so a missing line keeps the default object, but the file
    ''' itself must exist. Catchments are read after the branches, and the EPA objects are made with
    ''' this network.
    ''' </summary>
    Sub read()
        ' we should be opening a file folder.. 
        Call initialisePitDictionaries()
        Dim pdName As String
        Dim filelines() As String
        pdName = pbFixed(networkFolder()) & "Network.txt"
        filelines = System.IO.File.ReadAllLines(pdName)
        breakstring(filelines(0))
        readBranches(filelines(1))
        networkDesignData = New clsnetworkSettings
        Try
            networkDesignData.breakString(filelines(2))
        Catch ex As Exception
        End Try

        exportInformation = New clsexporttoswmm
        Try
            exportInformation.breakString(filelines(3))
        Catch ex As Exception

        End Try
        'export EpaNET...
        exportToEPANET = New clsexporttoepanet
        Try
            exportToEPANET.breakString(filelines(4))

        Catch ex As Exception

        End Try
        readCatchments()
        computeProfiles()
        epaReservoirs = New clsEPAReservoir1(Me)
        epaTanks = New clsEPATANK1(Me)
        epaPumps = New clsEPAPump1(Me)

    End Sub

    ''' <summary>
    ''' Called when breaking up new networks.  
    ''' </summary>
    ''' <remarks></remarks>
    Sub sizePipes()

        ' Works through allpipes, which for drainage networks is upstream-first, so lowestIncoming
        ' sees inverts already set for the pipes entering each pit.
        For Each pipe In allpipes
            sizeCurrentPipe(pipe)
        Next

    End Sub

    ''' <summary>
    ''' Sets the pipe's inverts from the levels computed by clsDrainPipeComputeInitialLevels, using
    ''' the surface levels at both ends and the lowest invert of pipes entering the upstream pit,
    ''' then recomputes the slope. When computeLevels is False the inverts are kept. Unless the size
    ''' is hard-locked, the pipe that manningPipeFull picks for that slope and the design flow
    ''' replaces the nominal and actual pipe.
    ''' </summary>
    Sub sizeCurrentPipe(ByVal currentpipe As clsDrainPipeOnBranch)
        Dim invert As New clsDrainPipeComputeInitialLevels
        With invert
            .basePipe = currentpipe
            .network = Me
            .selectedPipe = currentpipe.pipeObject
            .selectedPipe.actualPipe = drawingData.pipeTables.returnactualPipe(.selectedPipe.pipeClass, .selectedPipe.pipeNominalSize)
            .selectedPipe.pipeClassHeader = drawingData.pipeTables.returnPipeClass(.selectedPipe.pipeClass)
            .groundLevelDS1 = currentpipe.dsSurfaceElevation1
            .groundlevelUS2 = currentpipe.usSurfaceElevation2
            .lowestUSInvert = lowestIncoming(currentpipe.USglobalPitNumber2)
            ' pipe object holds the DS 2 US pipe points...
            If .computeLevels Then
                currentpipe.pipeObject.dsInvertLevel1 = .setDSInvert1
                currentpipe.pipeObject.usInvertLevel2 = .setUSInvert2
            Else
                ' add proposed dsInvert to ETL
            End If
            currentpipe.computeSlope()
            If currentpipe.sizeLock <> pipelock.HardLock Then
                If Not currentpipe.pipeObject Is Nothing Then
                    Dim ptemp As clsPipeTable0

                    ptemp = currentpipe.pipeObject.pipeClassHeader.manningPipeFull(currentpipe.pipeObject.slope, currentpipe.designFlow)
                    If Not ptemp Is Nothing Then
                        currentpipe.pipeObject.pipeNominalSize = ptemp.nominalDiameter2
                        currentpipe.pipeObject.actualPipe = ptemp


                    End If
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' This proc finds the lowest INVERT level of all pipes incoming to a pit. 
    ''' </summary>
    ''' <param name="pitnumber"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function lowestIncoming(ByVal pitnumber As Integer) As Double
        ' With no pipes entering the pit the result is 1.0E+30. Example: entering pipes with
        ' downstream inverts 10.20 and 10.05 give 10.05.
        If Not nodeIncomingPipeList.ContainsKey(pitnumber) Then Return 1.0E+30
        Dim endNode As clsDrainPipeUSatNode
        endNode = nodeIncomingPipeList.Item(pitnumber)
        Dim lowest As Double
        lowest = 1.0E+30
        For Each pi As clsDrainPipeOnBranch In endNode.incomingPipes
            lowest = Math.Min(pi.pipeObject.dsInvertLevel1, lowest)
        Next
        Return lowest
    End Function
    Sub computeProfiles()
        Dim st As String
    End Sub

    ''' <summary>
    ''' Loads each branch listed by number, skipping fields whose Val is 0, such as an empty
    ''' trailing field. Each branch then gets its alignment read from the .ALIGN file named after
    ''' its polyline handle, rebuilt and expanded.
    ''' </summary>
    Sub readBranches(ByVal branchList As String)
        ' break up string...

        Dim pathToFile As String = networkFolder()
        Dim branch As clsDrainBranch0
        Dim tem() As String
        Dim temp As String
        tem = Split(branchList, "|")

        For Each s In tem
            temp = Val(s)
            If temp > 0 Then
                branch = New clsDrainBranch0
                branch.branchNumber = Val(temp)
                branch.ParentNetwork = Me
                branch.read()
                Me.branches.Add(branch)

            End If
        Next

        Dim al As clsMyAlignment
        Dim theFile As String
        Dim eID As Integer
        For Each br In branches
            'reads in the pits for the branch
            al = New clsMyAlignment(False)
            al.alignid = 99999999
            br.branchAlignment = al
            theFile = pbFixed(networkFolder()) & br.polylineID & ".ALIGN"
            al.readAlignment(theFile, False)
            al.makeAlign(eID)
            al.expandAlign()
        Next
        ' finaliseCreation runs before assignPitsToPipes because it builds allpipes; for water
        ' networks this call is what links the pipes to their pit objects.
        finaliseCreation(True)
        Call assignPitsToPipes()
        Call assignPipeClassAndSize()

    End Sub
    ''' <summary>
    ''' Rebuilds pitListByNumber and links each pipe to its pits by number; a pipe whose pit number
    ''' is missing keeps its previous pit object.
    ''' </summary>
    Sub assignPitsToPipes()
        pitListByNumber = returnPitListByNumber()
        For Each pipe In allpipes

            If pitListByNumber.ContainsKey(pipe.dsglobalPitNumber1) Then
                pipe.dsPitObject1 = pitListByNumber(pipe.dsglobalPitNumber1)

            End If
            If pitListByNumber.ContainsKey(pipe.USglobalPitNumber2) Then
                pipe.usPitObject2 = pitListByNumber(pipe.USglobalPitNumber2)

            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the five lines that read expects, in the same order.
    ''' </summary>
    Sub save()
        If ignoreSAVE Then Exit Sub


        Dim output As New List(Of String)
        Dim s As String

        s = makestring()
        output.Add(s)
        Dim sb As New Text.StringBuilder
        For Each branch In branches
            appendItem(sb, branch.branchNumber)
        Next
        output.Add(sb.ToString)

        s = networkDesignData.makestring
        output.Add(s)
        s = exportInformation.makestring
        output.Add(s)
        s = exportToEPANET.makestring
        output.Add(s)
        ' The whole file is replaced on each save.
        System.IO.File.WriteAllLines(pbFixed(networkFolder()) & "Network.txt", output.ToArray)
    End Sub
    ''' <summary>
    ''' Lines starting with &lt; are the CATCH wrapper lines from saveCatchments. The first | field
    ''' picks the catchment kind, unknown kinds are skipped, and a missing file leaves allCatch
    ''' empty.
    ''' </summary>
    Sub readCatchments()
        Dim catchment As iCatchment
        allCatch = New List(Of iCatchment)
        Dim pathToFile As String = pbFixed(networkFolder()) & "Catchments.txt"
        Dim filedata() As String
        If Not PBFileExists(pathToFile) Then
            Exit Sub
        End If

        filedata = System.IO.File.ReadAllLines(pathToFile)
        Dim tem() As String

        For Each Info In filedata
            If Mid(Info, 1, 1) = "<" Then
            Else
                tem = Split(Info, "|")
                Select Case tem(0)
                    Case "Catchment23"
                        catchment = New clsDrainCatchmentSWMM
                        allCatch.Add(catchment)
                        catchment.breakstring(Info)
                    Case "Junction34"
                        catchment = New clsDrainepaNETJunction
                        allCatch.Add(catchment)
                        catchment.breakstring(Info)
                    Case "RATCatchment35"
                        catchment = New clsDrainCatchmentRATIONALScreenData
                        allCatch.Add(catchment)
                        catchment.breakstring(Info)

                End Select
            End If
        Next

    End Sub
    ''' <summary>
    ''' Overwrites Catchments.txt, wrapping each catchment's string in CATCH lines that
    ''' readCatchments skips.
    ''' </summary>
    Sub saveCatchments()
        Dim catchand As iCatchment


        Dim output As New List(Of String)

        For Each catchand In allCatch

            output.Add("<CATCH>")
            output.Add(catchand.makeString)
            output.Add("</CATCH>")
        Next
        System.IO.File.WriteAllLines(pbFixed(networkFolder()) & "Catchments.txt", output.ToArray)
    End Sub

    ''' <summary>
    ''' Creates the PIPES folder and the network's GUID folder under the data folder on each call,
    ''' since CreateDirectory does nothing when they exist, and returns the path with a trailing
    ''' backslash.
    ''' </summary>
    Function networkFolder() As String
        Dim s As String

        ' create a path...
        s = pbFixed(zdat.filePaths.datafolder) & "PIPES\"
        My.Computer.FileSystem.CreateDirectory(s)
        s = pbFixed(s) & networkGUID & "\"
        My.Computer.FileSystem.CreateDirectory(s)

        Return s
    End Function
    ''' <summary>
    ''' allPits and allpipes are not created here, so methods that loop over them need
    ''' finaliseCreation first. The EPA collections are linked back to this network.
    ''' </summary>
    Public Sub New()
        branches = New List(Of clsDrainBranch0)
        allCatch = New List(Of iCatchment)
        pitListByNumber = New Dictionary(Of Integer, clsDrainPitOnBranch)
        networkDesignData = New clsnetworkSettings
        exportInformation = New clsexporttoswmm
        exportToEPANET = New clsexporttoepanet
        epaReservoirs = New clsEPAReservoir1
        epaReservoirs.currentnetwork = Me
        epaTanks = New clsEPATANK1
        epaTanks.currentnetwork = Me
        epaPumps = New clsEPAPump1
        epaPumps.currentnetwork = Me


    End Sub
    Sub checkSpecifiedFlows()


    End Sub

    ''' <summary>
    ''' Returns the first pit, found by a branch, whose distance to x,y is under tolerance;
    ''' otherwise attachedPit is set to Nothing.
    ''' </summary>
    Function findPitByXY(ByVal x As Double, ByVal y As Double, ByRef attachedPit As clsDrainPitOnBranch, ByVal tolerance As Double) As Boolean
        Dim pit As clsDrainPitOnBranch
        Dim dist As Double
        For Each branch In branches
            If branch.findPitByXY(x, y, pit) Then
                dist = myUtility.distance(x, y, pit.x, pit.y)
                If Math.Abs(dist) < tolerance Then
                    attachedPit = pit
                    Return True
                End If
            End If
        Next
        attachedPit = Nothing
        Return False
    End Function
    ''' <summary>
    ''' Draws only the profile pipes whose running chainage span overlaps the requested range.
    ''' </summary>
    Sub draw(ByVal eyeShWR As clsEyeShotWrapper, ByVal fromChainage As Double,
             ByVal toChainage As Double, ByVal selectedPipeNo As Integer) Implements IGenericDraw.draw

        For Each pipe In profilePipes
            If overLap(fromChainage, toChainage, pipe.runningChainageDS1, pipe.runningChainageUS2) Then
                pipe.draw(eyeShWR, selectedPipeNo)
            Else
            End If
        Next
    End Sub
    ' for drainage network.
    ' presumes pipes have been created and are configured for 
    ' running chainage. 

    Sub maxminProfile(ByVal fromchainage As Double, ByVal tochainage As Double, ByVal maxMin As clsMaxMinXY) Implements IGenericDraw.maxminProfile

        Dim x As Double
        Dim y As Double
        Dim s As Double

        ' Levels are gathered when the profile runs upstream, the direction createprofilepipes
        ' sets; profilePipes must hold at least one pipe.
        Select Case profilePipes.Item(0).runningDirection
            Case runningChainageDirection.upstream

                For Each pipe In profilePipes
                    ' this could be faster...
                    If overLap(fromchainage, tochainage, pipe.runningChainageDS1, pipe.runningChainageUS2) Then

                        ' Clips the pipe to the requested range and records the running level and
                        ' the profile level at both clipped ends, plus slope changes between them.
                        ' Example: a pipe spanning 20 to 55 with range 30 to 100 uses 30 and 55.
                        x = Math.Max(fromchainage, pipe.runningChainageDS1)
                        y = Math.Min(tochainage, pipe.runningChainageUS2)
                        s = pipe.interpolateRunningLevel(x)
                        ' Every point is recorded at fromchainage, and the x extent is overwritten
                        ' with the requested range at the end, so only the level range comes from
                        ' the pipes.
                        maxMin.checkPt(fromchainage, s)
                        s = pipe.interpolateRunningLevel(y)
                        ' update maxmin level with the USinterpolated level
                        ' for the pipe...
                        maxMin.checkPt(fromchainage, s)

                        ' check any changes of slope in the profile...

                        ' this is done to add min and max of running profiles...
                        If pipe.interpolateProfile(pipe.runningChainageDS1, x, s) Then
                            maxMin.checkPt(fromchainage, s)
                        End If
                        If pipe.interpolateProfile(pipe.runningChainageDS1, y, s) Then
                            maxMin.checkPt(fromchainage, s)
                        End If
                        ' just checks the slope changes of proflePipe within the proposed range.
                        pipe.highlowProfile(fromchainage, x, y, maxMin)
                    End If
                Next
            Case runningChainageDirection.downStream

        End Select
        maxMin.xMin = fromchainage
        maxMin.xMax = tochainage

    End Sub
End Class

' Holds an older drainage data model. clsOLDDrainage is the root: its constructor creates the pit,
' pipe and network collections and points each one's baseData back at itself. createindices then
' builds the lookup dictionaries that findPitByNumber, findPipeByID and the network pipe lookups
' depend on. Pits carry level settings, road data and hydraulic results, and addvaluesforLabelling
' turns one pit and its junction node into named plot variables for drawing labels. Option Compare
' Text makes every string comparison here case-insensitive, including the network-type match in
' findPIPEByXY.
Option Compare Text

''' <summary>
''' Plain settings record for how a pit's levels and position were specified. It holds option
''' indices, levels, offsets, slopes and surface or label names, and keeps check-box states as
''' strings rather than Booleans.
''' </summary>
Public Class oldPitLevels

    Public Sub New()

    End Sub

    Public optHydroMethod As Integer
    Public txtDHydroSpecifyLevel As Double
    Public cboHydroSurfaceName As String
    Public optHydroOffset As Integer
    Public cboHydroLabel As String
    Public txtDHydroOffsetFromLabel As Double
    Public txtDHydroSpecifyOffset As Double
    Public txtDHydroOffsetAdjust As Double
    Public txtDHydroHightDiff As Double
    Public txtDHydroSlope As Double
    Public txtSRoadName As String
    Public txtDRoadChainage As Double
    Public cboDSPitFamily As String
    Public cboDSPitType As String
    Public chkDSSetMinInvert As String
    Public chkDSSetMaxObvert As String
    Public chkUSSetMinInvert As String
    Public chkUSSetMaxObvert As String
    Public txtDDSInvertSet As Double
    Public txtDDSObvertSet As Double
    Public txtDUSInvertset As Double
    Public txtDUSObvertSet As Double
    Public txtDPitSurfaceLevel As Double
    Public txtSDesignSurfaceName As String
    Public txtDSumpDepthFromDSObvert As Double
    Public txtDSumpDepthFromBottom As Double
    Public txtDSumpDepthFromTop As Double
    Public txtDSumpSpecifyLevel As Double
    Public txtDSumpDepthFromSurface As Double
    Public optSumpLevel As Integer
    Public optHorPosition As Integer
    Public txtDHorXVal As Double
    Public txtDHorYVal As Double

    Public optHorOffsetSelect As Integer
    Public cboHorLabel As String
    Public txtDHorOffsetFromLabel As Double
    Public txtDHorOffset As Double
    Public optTopPosition As Integer
    Public cboTopSurfaceName As String
    Public txtDTopSpecifiedLevel As Double
    Public optTopOffsetMethod As Integer
    Public cboTopLabel As String
    Public txtDTopOffsetFromLabel As Double
    Public txtTopSpecifiedOffset As Double
    Public txtDTopAdjustOffset As Double
    Public optTopLevelAdjustment As Integer
    Public txtDTopHeightDifference As Double
    Public txtDSlopeAdjustment As Double

    Public optHydroLevelAdjustment As Integer
    Public txtDHydroSurfaceHeigthDiff As Double
    Public txtDSurfaceHeigthDiff As Double
    Public chkPressurised As String

    Public surfaceforPitLevel As String
    Public textForLevelDiff As String


End Class

''' <summary>
''' One pit: its position, shape, level settings, hydraulic results and road data. baseData is
''' filled in by clsOldPit1.indexPits, and addvaluesforLabelling needs it to find the default
''' surfaces.
''' </summary>
Public Class clsOldPit0
    Public baseData As clsOLDDrainage

    Public updatingEntity As Boolean


    Public Sub New()

    End Sub
    Public internalNumber As Integer
    Public x As Double
    Public y As Double
    Public notUsed As String
    Public pitFamily As String
    Public pitName As String
    Public pitShape As DATfrmDrainPitShape
    Public userLabel As String


    Public locationData As oldPitLevels


    Public PitLossCoeff As Double
    Public MAxObvert As Double
    Public PitLossOverRide As Double
    Public desPitInflow As Double
    Public roadSlope As Double
    Public gutterSlope As Double
    Public topLevel As Double
    Public sumpLevel As Double
    Public waterLevel As Double
    Public pipe_US_Max_ObvertLevel As Double
    Public pipe_US_Min_INvertLevel As Double
    Public pipe_DS_Max_ObvertLevel As Double
    Public pipe_DS_Min_INvertLevel As Double

    Public pitSymbolDrawn As Boolean
    Public pitTextDrawn As Boolean
    Public pitNetworkType As String
    Public networkNo As Integer
    Public pitXOffset As Double
    Public pitYOffset As Double

    Public deltaRotate As Double
    Public drawrotation As Double
    Public chkRotateAbsolute As String
    Public drainsID As Integer
    Public drainsBlockFactor As String
    Public drainsSagPondDepth As String
    Public drainsSagVolume As String

    Public p_actualGutterGrassArea As Double
    Public p_actualGutterPavedArea As Double
    Public p_effectiveArea As Double
    Public p_rawcomputedPitFlowGutterAndPipeNoBypNoSpec As Double
    Public p_subCatchmentPipeFlowsTotal As Double
    Public p_subCatchmentPipeFlowsGrass As Double
    Public p_subCatchmentPipeFlowsPaved As Double
    Public p_finalComputedPitFlowGutterNoBypNoSpec As Double
    Public p_maxTCIncludeGutterTimePit As Double

    Public readOnlyData As Boolean

    Public runningChainage As Double
    ''' <summary>
    ''' Created with New, so the list is empty rather than Nothing for a fresh pit.
    ''' </summary>
    Public roadData As New System.Collections.Generic.List(Of oldPitRoadData)

    Public adjacentRoadData As oldPitRoadData
    Public kerbData As oldPitRoadData
    ''' <summary>
    ''' Shifts the station and both levels by the given offsets, then lets the shape build its
    ''' polylines, which are appended to poly without clearing it. For example, xval 10 with shiftx
    ''' 5 plots at 15. A pit with no shape adds nothing.
    ''' </summary>
    Public Sub plot(xval As Double, ytop As Double, ysump As Double, hscale As Double, vscale As Double, poly As List(Of clsAutocadPolyLine), shiftx As Double, shifty As Double, structureLayer As String)
        If pitShape Is Nothing Then Exit Sub
        xval += shiftx : ytop += shifty : ysump += shifty
        Dim tpoly = pitShape.plot(hscale, vscale, xval, ysump, ytop, structureLayer)
        poly.AddRange(tpoly)

    End Sub
    ''' <summary>
    ''' Returns 0 when the pit has no shape, so callers always get a number.
    ''' </summary>
    Public Function pitBottomWidth() As Double
        If pitShape Is Nothing Then Return 0.0
        Return pitShape.bottomWidth
    End Function
    ''' <summary>
    ''' Clears the style and then registers this pit's values under fixed variable names for label
    ''' templates. It needs baseData and locationData to be set. The node must have had its pipes
    ''' resolved by addPipes, because node.thePipe and each usPitList(i).thePipe are read directly.
    ''' </summary>
    Public Sub addvaluesforLabelling(ByVal theStyle As clsPlotDrawAllItems, ByVal node As oldV7Node)
        theStyle.clearData()
        Dim thePipe As clsOldPipe0
        Dim stemp As String
        ' Surface indices come from the default surface names on the shared drainage record.
        Dim eSurface As Integer = zdat.mysurface.findSurface(baseData.defaultExistingSurface)
        Dim designsurface As Integer = zdat.mysurface.findSurface(baseData.defaultDesignSurface)
        Dim existingLevel As Double
        Dim designLevel As Double
        Dim theAngle As Double

        'use this style for adding labels to the drawings
        With theStyle
            '**************************************************************
            'pit variables for these drawings
            .addToPlotVarDouble("pitX1", Me.x)
            .addToPlotVarDouble("pitY2", Me.y)
            .addToPlotVarDouble("pitRim3", Me.topLevel)
            .addToPlotVarDouble("pitSump4", Me.sumpLevel)

            .addToPlotVarDouble("PitDepth9", Me.topLevel - Me.sumpLevel)
            .addToPlotVarString("pitFamily5", Me.pitFamily)
            .addToPlotVarString("pitType5", Me.pitName)
            .addToPlotVarString("pitLabel6", Me.userLabel)
            .addToPlotVarString("pitRoadName7", Me.locationData.txtSRoadName)
            .addToPlotVarDouble("pitRoadChain8", Me.locationData.txtDRoadChainage)
            .addToPlotVarString("plBlank", "")

            'previously added these variables 
            If node.thePipe IsNot Nothing Then
                .addToPlotVarString("pitOut1PipeClass9", node.thePipe.pipeClass)
                .addToPlotVarString("pitOut1PipeNomOutal10", node.thePipe.pipeID)
                .addToPlotVarString("pitOut1PipeLabel11", node.thePipe.pipeLabel)
                .addToPlotVarDouble("pitOut1PipeInvert12", node.thePipe._usinvertlevel)
                .addToPlotVarDouble("pitOut1PipeFlow13", node.thePipe.flow)

                ' Second copy of the outgoing flow scaled by 1000, so a flow of 0.125 is also
                ' labelled as 125.
                .addToPlotVarDouble("pitOut1PipeFlow13L", node.thePipe.flow * 1000)
            End If

            ' Incoming pipes sit at usPitList positions 1 to NumUp, and slot 0 is unused. Only the
            ' first three get label variables, and any further inflows are ignored here.
            If node.NumUp >= 1 Then

                '*******************************************************************
                thePipe = node.usPitList(1).thePipe

                .addToPlotVarString("pitIn1PipeClass9", thePipe.pipeClass)
                .addToPlotVarString("pitIn1PipeNominal10", thePipe.pipeID)
                .addToPlotVarString("pitIn1PipeLabel11", thePipe.pipeLabel)
                .addToPlotVarDouble("pitIn1PipeInvert12", thePipe.dsInvertLevel)
                .addToPlotVarDouble("pitIn1PipeFlow13", thePipe.flow)

                .addToPlotVarDouble("pitIn1PipeFlow13L", thePipe.flow * 1000)

                .addToPlotVarDouble("pitIn1Obvt40", thePipe.dsObvertLevel)
                ' The centre level is the mean of invert and obvert; for example, 10.2 and 10.8
                ' give 10.5.
                .addToPlotVarDouble("pitIn1Centre41", (thePipe.dsInvertLevel + thePipe.dsObvertLevel) * 0.5)

                theAngle = thePipe.bearing(node.pitNumber)
                stemp = myUtility.pipeBearingDirection(thePipe.bearing(node.pitNumber))
                .addToPlotVarString("pitInDir42", stemp)

            End If
            If node.NumUp >= 2 Then

                '*******************************************************************
                thePipe = node.usPitList(2).thePipe

                .addToPlotVarString("pitIn2PipeClass20", thePipe.pipeClass)
                .addToPlotVarString("pitIn2PipeNominal21", thePipe.pipeID)
                .addToPlotVarString("pitIn2PipeLabel22", thePipe.pipeLabel)
                .addToPlotVarDouble("pitIn2PipeInvert23", thePipe.dsInvertLevel)
                .addToPlotVarDouble("pitIn2PipeFlow24", thePipe.flow)
                .addToPlotVarDouble("pitIn2PipeFlow24L", thePipe.flow * 1000)

                .addToPlotVarDouble("pitIn2Obvt43", thePipe.dsObvertLevel)
                .addToPlotVarDouble("pitIn2Centre44", (thePipe.dsInvertLevel + thePipe.dsObvertLevel) * 0.5)
                stemp = myUtility.pipeBearingDirection(thePipe.bearing(node.pitNumber))
                .addToPlotVarString("pitInDir45", stemp)
            End If
            '*******************************************************************
            If node.NumUp >= 3 Then
                '*******************************************************************
                thePipe = node.usPitList(3).thePipe

                .addToPlotVarString("pitIn3PipeClass30", thePipe.pipeClass)
                .addToPlotVarString("pitIn3PipeNominal31", thePipe.pipeID)
                .addToPlotVarString("pitIn3PipeLabel32", thePipe.pipeLabel)
                .addToPlotVarDouble("pitIn3PipeInvert33", thePipe.dsInvertLevel)
                .addToPlotVarDouble("pitIn3PipeFlow34", thePipe.flow)
                .addToPlotVarDouble("pitIn3PipeFlow34L", thePipe.flow * 1000)

                .addToPlotVarDouble("pitIn3Obvt46", thePipe.dsObvertLevel)
                .addToPlotVarDouble("pitInCentre47", (thePipe.dsInvertLevel + thePipe.dsObvertLevel) * 0.5)
                stemp = myUtility.pipeBearingDirection(thePipe.bearing(node.pitNumber))
                .addToPlotVarString("pitInDir48", stemp)
            End If

            '***********************************************************************
            'surface levels

            Try
                ' If the height lookup throws, pitExist35 is simply not added and the local level
                ' falls back to a large negative value.
                existingLevel = zdat.mysurface.getHeight(eSurface, Me.x, Me.y)
                .addToPlotVarDouble("pitExist35", existingLevel)
            Catch ex As Exception
                existingLevel = -10 ^ 30
            End Try

            Try
                ' The design level is handled the same way: on failure pitDesign36 is omitted.
                designLevel = zdat.mysurface.getHeight(designsurface, Me.x, Me.y)
                .addToPlotVarDouble("pitDesign36", designLevel)
            Catch ex As Exception
                designLevel = -10 ^ 30
            End Try


            'pipe variables for drawing
            If node.thePipe IsNot Nothing Then
                .addToPlotVarDouble("pitOutObvt37", node.thePipe.usObvertLevel)
            End If
            If node.thePipe IsNot Nothing Then

                .addToPlotVarDouble("pitOutCentre38", (node.thePipe._usinvertlevel + node.thePipe.usObvertLevel) * 0.5)
            End If
            If node.thePipe IsNot Nothing Then

                stemp = myUtility.pipeBearingDirection(node.thePipe.bearing(node.pitNumber))
                .addToPlotVarString("pitOutDir39", stemp)

                ' Sump depth is the sump level minus the outgoing invert, so it is negative when
                ' the sump is lower. For example, sump 9.8 and invert 10.0 give -0.2.
                .addToPlotVarDouble("pitSumpDepth49", Me.sumpLevel - node.thePipe._usinvertlevel)

            End If

            ' The min and max start at ±10^30. Each drop is an incoming pipe's downstream invert
            ' minus the outgoing upstream invert; for example, inverts of 10.5 and 10.2 into an
            ' outlet at 10.0 give a min of 0.2 and a max of 0.5. With no inflows or no outlet the
            ' starting values remain, and the 10^15 checks below keep them off the label.
            Dim minDROP_D As Double = 10 ^ 30
            Dim maxDROP_D As Double = -10 ^ 30
            Dim tdrop As Double
            For i = 1 To node.NumUp
                If node.thePipe IsNot Nothing Then
                    tdrop = node.usPitList(i).thePipe.dsInvertLevel - node.thePipe._usinvertlevel

                    minDROP_D = Math.Min(tdrop, minDROP_D)
                    maxDROP_D = Math.Max(tdrop, maxDROP_D)
                End If

            Next i

            If Math.Abs(minDROP_D) < 10 ^ 15 Then
                .addToPlotVarDouble("pitMinDrop50", minDROP_D)
            End If
            If Math.Abs(maxDROP_D) < 10 ^ 15 Then
                .addToPlotVarDouble("pitMaxDrop51", maxDROP_D)
            End If

            .addToPlotVarDouble("pitChainage52", Me.runningChainage)

            ' Road records come only from the current drawing's pitRoadOffsets, and only when the
            ' pit already has an entry there. Otherwise theRoadNames stays Nothing and no road
            ' variables are added.
            Dim theRoadNames As clsUSPitRoadNames = Nothing
            Dim currentDrawing As clsALLData = returnCurrentDrawing()

            If currentDrawing.pitRoadOffsets.pitDict.ContainsKey(node.pitNumber) Then
                theRoadNames = currentDrawing.pitRoadOffsets.addPit(node.pitNumber)
            End If
            ' Keeps the road entries in their stored order, dropping those with a blank or "NULL"
            ' name and those whose levelsSet is omit6. Only the first four survivors are labelled.
            Dim filteredroads As New List(Of clsUSPitRoadNames0)
            If theRoadNames IsNot Nothing Then
                For Each roadName In theRoadNames.roads
                    If nameUsed(roadName.roadName) Then
                        If roadName.levelsSet <> roadpits.omit6 Then filteredroads.Add(roadName)
                    End If
                Next
            End If
            If filteredroads.Count >= 1 Then
                With filteredroads(0)
                    theStyle.addToPlotVarString("pitRoad1Name53", .roadName)
                    theStyle.addToPlotVarDouble("pitRoad1Chainage54", .chainage)
                    theStyle.addToPlotVarDouble("pitRoad1SignOffset55", .offset)

                    theStyle.addToPlotVarDouble("pitRoad1Offset56", .unsignedOffset)
                    theStyle.addToPlotVarString("pitRoad1Side57", .side)
                    theStyle.addToPlotVarDouble("pitRoad1CL57", .roadCL)
                    theStyle.addToPlotVarDouble("pitRoad1Invert57", .roadINVT)
                    theStyle.addToPlotVarDouble("pitRoad1EB57", .roadEB)

                End With
            End If
            If filteredroads.Count >= 2 Then
                With filteredroads(1)
                    theStyle.addToPlotVarString("pitRoad2Name58", .roadName)
                    theStyle.addToPlotVarDouble("pitRoad2Chainage59", .chainage)
                    theStyle.addToPlotVarDouble("pitRoad2SignOffset60", .offset)

                    theStyle.addToPlotVarDouble("pitRoad2Offset61", .unsignedOffset)
                    theStyle.addToPlotVarString("pitRoad2Side62", .side)
                    theStyle.addToPlotVarDouble("pitRoad2CL62", .roadCL)
                    theStyle.addToPlotVarDouble("pitRoad2Invert62", .roadINVT)
                    theStyle.addToPlotVarDouble("pitRoad2EB62", .roadEB)

                End With
            End If
            If filteredroads.Count >= 3 Then
                With filteredroads(2)
                    theStyle.addToPlotVarString("pitRoad3Name63", .roadName)
                    theStyle.addToPlotVarDouble("pitRoad3Chainage64", .chainage)
                    theStyle.addToPlotVarDouble("pitRoad3SignOffset65", .offset)

                    theStyle.addToPlotVarDouble("pitRoad3Offset66", .unsignedOffset)
                    theStyle.addToPlotVarString("pitRoad3Side67", .side)
                    theStyle.addToPlotVarDouble("pitRoad3CL67", .roadCL)
                    theStyle.addToPlotVarDouble("pitRoad3Invert67", .roadINVT)
                    theStyle.addToPlotVarDouble("pitRoad3EB67", .roadEB)

                End With
            End If
            If filteredroads.Count >= 4 Then
                With filteredroads(3)
                    theStyle.addToPlotVarString("pitRoad4Name63", .roadName)
                    theStyle.addToPlotVarDouble("pitRoad4Chainage64", .chainage)
                    theStyle.addToPlotVarDouble("pitRoad4SignOffset65", .offset)

                    theStyle.addToPlotVarDouble("pitRoad4Offset66", .unsignedOffset)
                    theStyle.addToPlotVarString("pitRoad4Side67", .side)
                    theStyle.addToPlotVarDouble("pitRoad4CL67", .roadCL)
                    theStyle.addToPlotVarDouble("pitRoad4Invert67", .roadINVT)
                    theStyle.addToPlotVarDouble("pitRoad4EB67", .roadEB)

                End With
            End If

        End With
        'end with add style variables

    End Sub
    ''' <summary>
    ''' False for an empty or all-space name and for "null" in any case with surrounding spaces,
    ''' such as " Null ". Any other name counts as used.
    ''' </summary>
    Public Function nameUsed(ByVal name As String) As Boolean
        If Trim(name) = "" Then Return False
        If Trim(UCase(name)) = "NULL" Then Return False
        Return True
    End Function

End Class
''' <summary>
''' Road position of a pit relative to one road. CompareTo orders records by ascending sortOrder, so
''' List.Sort puts the lowest sortOrder first. A Nothing argument returns -1, and an argument of
''' another type makes DirectCast throw.
''' </summary>
Public Class oldPitRoadData
    Implements IComparable
    Public roadName As String
    Public roadChainage As Double
    Public signedOffset As Double
    Public unsignedOffset As Double
    Public side As String
    Public roadCL As Double
    Public roadINVT As Double
    Public roadEB As Double
    Public roadNumber As Integer

    Public sortOrder As Double
    Public adjacent As Boolean

    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        If obj Is Nothing Then Return -1
        Dim other As oldPitRoadData = DirectCast(obj, oldPitRoadData)
        If Me.sortOrder < other.sortOrder Then
            Return -1
        ElseIf Me.sortOrder = other.sortOrder Then
            Return 0
        Else
            Return 1
        End If
    End Function

End Class

''' <summary>
''' Pit collection plus a private dictionary keyed by internalNumber, which gives number lookups
''' without scanning the list.
''' </summary>
Public Class clsOldPit1
    Public pits As New List(Of clsOldPit0)
    Public baseData As clsOLDDrainage
    Private pitIndex As New Dictionary(Of Integer, clsOldPit0)

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Builds the index on first use when it is empty and returns the pit through oldPit, or
    ''' Nothing if the number is absent. Pits added to the list after the index exists are not found
    ''' until indexPits runs again.
    ''' </summary>
    Public Sub findPitByNumber(number As Integer, ByRef oldPit As clsOldPit0)

        If Me.pitIndex.Count = 0 Then
            indexPits()
        End If

        If pitIndex.ContainsKey(number) Then
            oldPit = pitIndex.Item(number)
        Else
            oldPit = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Besides rebuilding the dictionary, this gives every pit the shared baseData. Two pits with
    ''' the same internalNumber make Dictionary.Add throw ArgumentException.
    ''' </summary>
    Public Sub indexPits()
        'recreates the pits dictionary
        Me.pitIndex = New Dictionary(Of Integer, clsOldPit0)
        For Each pit In Me.pits
            pit.baseData = Me.baseData
            Me.pitIndex.Add(pit.internalNumber, pit)

        Next
    End Sub

End Class

''' <summary>
''' Root of the old drainage model, owning the pit, pipe and network collections, the per-pipe
''' settings dictionary and the default surface names.
''' </summary>
Public Class clsOLDDrainage
    Public oldPit As clsOldPit1
    Public oldPipe As clsOldPipe1
    Public oldNets As clsOldNetwork1
    Public OLDPIPES As Dictionary(Of String, oldipeIndividualSettings)
    Public txtSKinematicVisc As Double
    Public defaultExistingSurface As String
    Public defaultDesignSurface As String

    Public txtSRoadLabelForDrainPitWaterLevel As String
    Public txtSRoadLabelforDrainPitTop As String

    ''' <summary>
    ''' Each collection gets a back-reference to this object, which later lookups such as findPipes
    ''' and addPipes go through.
    ''' </summary>
    Public Sub New()
        Me.oldPit = New clsOldPit1
        Me.oldPit.baseData = Me
        Me.oldPipe = New clsOldPipe1
        Me.oldPipe.baseData = Me
        Me.oldNets = New clsOldNetwork1
        Me.oldNets.baseData = Me
        Me.OLDPIPES = New Dictionary(Of String, oldipeIndividualSettings)
    End Sub
    ''' <summary>
    ''' Builds the pit index, then the pipe index, then runs the pit-to-pipe linking step, and
    ''' finally indexes the networks. The dictionary lookups elsewhere in this code rely on this
    ''' having run.
    ''' </summary>
    Public Sub createindices()
        Me.oldPit.indexPits()
        Me.oldPipe.addIndex()
        Me.oldPipe.addPitstOpIPES()
        Me.oldNets.addIndex()
    End Sub
    ''' <summary>
    ''' Returns through nearestPipe the pipe closest to (x, y) within tolerance, considering only
    ''' pipes whose network type matches case-insensitively, or all pipes when networktype is blank.
    ''' A pipe qualifies by the distance to either end pit, or by the offset from sPBUpAlong when
    ''' the along-distance lies between 0 and the pit-to-pit length. The smallest qualifying
    ''' distance wins, and nearestPipe stays Nothing if none is under tolerance.
    ''' </summary>
    Public Sub findPIPEByXY(ByRef x As Double, ByRef y As Double, ByRef nearestPipe As clsOldPipe0, ByRef tolerance As Double, networktype As String)

        Dim thisPipe As clsOldPipe0
        Dim nearestDistance As Double = 10 ^ 30
        nearestPipe = Nothing
        Dim tempdistance As Double
        Dim upPit As clsOldPit0
        Dim dsPit As clsOldPit0
        Dim a, axpipetoPit, axpipe, bearing As Double
        Dim b2, bearingPitToPit, bearingPitToPoint, distanceAlongPipe As Double
        Dim pipeLength As Double
        Dim doit As Boolean

        For Each thisPipe In Me.oldPipe.pipes
            thisPipe = thisPipe
            If Trim(networktype) = "" Then
                doit = True
            Else
                If thisPipe.pipeNetworkTYPE = networktype Then doit = True Else doit = False
            End If

            If doit Then
                ' A pit number of 0 means no pit at that end, so such pipes are skipped.
                If thisPipe.usPitNo > 0 And thisPipe.dsPitNo > 0 Then
                    dsPit = thisPipe.dsPit
                    upPit = thisPipe.usPit

                    If dsPit IsNot Nothing And upPit IsNot Nothing Then

                        pipeLength = myUtility.distance(upPit.x, upPit.y, dsPit.x, dsPit.y)


                        tempdistance = myUtility.distance(x, y, dsPit.x, dsPit.y)
                        If tempdistance < tolerance Then
                            If tempdistance < nearestDistance Then
                                nearestDistance = tempdistance
                                nearestPipe = thisPipe
                            End If
                        End If
                        tempdistance = myUtility.distance(x, y, upPit.x, upPit.y)
                        If tempdistance < tolerance Then
                            If tempdistance < nearestDistance Then
                                nearestPipe = thisPipe
                                nearestDistance = tempdistance
                            End If
                        End If
                        'now check the perpendicular distance
                        bearingPitToPit = myUtility.calcbearing(dsPit.x, dsPit.y, upPit.x, upPit.y)
                        ' The value sPBUpAlong writes into bearingPitToPoint is taken as an
                        ' absolute offset and compared against the distance tolerance.
                        myUtility.sPBUpAlong(bearingPitToPit, dsPit.x, dsPit.y, x, y, distanceAlongPipe, bearingPitToPoint)
                        bearingPitToPoint = Math.Abs(bearingPitToPoint)
                        If bearingPitToPoint < tolerance Then
                            If distanceAlongPipe >= 0 And distanceAlongPipe <= pipeLength Then
                                tempdistance = Math.Abs(bearingPitToPoint)
                                If Math.Abs(tempdistance) < nearestDistance Then
                                    nearestDistance = tempdistance
                                    nearestPipe = thisPipe
                                End If
                            End If
                        End If

                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Looks the id up in pipeDict and returns Nothing when it is absent, so the pipe index must
    ''' already be built.
    ''' </summary>
    Public Function findPipeByID(ByVal pipeID As Integer) As clsOldPipe0

        If oldPipe.pipeDict.ContainsKey(pipeID) Then
            findPipeByID = oldPipe.pipeDict.Item(pipeID)

        Else
            findPipeByID = Nothing

        End If

    End Function
    ''' <summary>
    ''' Linear scan with no tolerance: it returns Nothing only when there are no pits. On ties the
    ''' strict comparison keeps the first pit in the list.
    ''' </summary>
    Public Function nearestPit(x As Double, y As Double) As clsOldPit0

        Dim pit As clsOldPit0
        Dim minDistance As Double
        Dim tdistance As Double
        Dim mypit As clsOldPit0 = Nothing
        minDistance = 10 ^ 30

        For Each pit In oldPit.pits
            tdistance = myUtility.distance(x, y, pit.x, pit.y)
            If tdistance < minDistance Then
                minDistance = tdistance
                mypit = pit
            End If
        Next pit
        nearestPit = mypit

    End Function

End Class


''' <summary>
''' One drainage network: its settings plus upList, a pipe list indexed from 1, and the junction
''' nodes. findPipes attaches pipe objects to both.
''' </summary>
Public Class oldDrainNetwork0
    Private Class clsUpstreamList
        Public pitNo As Integer
        Public uslist As New List(Of Integer)
        Public startPosition As Integer
        Public lastPosition As Integer
    End Class


    Private Class minimumCover

        Public thepipe As clsOldPipe0
        Public pipeType As oldipeIndividualSettings
        Public distanceAlong As Double
        Public invertlevel As Double
        Public surfacelevel As Double

        Public toppipelevel As Double
        Public cover As Double
    End Class

    Private Structure PipeCalcTYPE
        Public Diam As Integer
        Public USObvert As Double
        Public DSObvert As Double
        Public DSInvt As Double
        Public dSHGL As Double
        Public Selected As Boolean
        Public PitLoss As Double
        Public lastPipeInList As oldipeIndividualSettings
    End Structure

    Public baseData As clsOLDDrainage
    Public pitsadded As Boolean

    Public hcalign As clsMyAlignment
    Public readOnlyData As Boolean
    Public addedFolder As Boolean
    Public shareFileName As String
    Public txtDDSWaterLevel As Double
    Public txtAdditionalCover As Double
    Public chkpressurised As String
    Public chkReverseArrow As String
    Public chkHiToLowFlowDirection As String
    Public optLevelOption As String
    Public optServiceFromLayer As String
    Public sewerHousePolyID As String
    Public sewerHouseFrontX As Double
    Public sewerHouseFrontY As Double
    Public sewerHouseChainageAtBoundary As Double
    Public serviceConfidence As String
    Public bypassmethod As Integer
    Public bypassTimeIncrement As Double

    Public lastPit As Integer
    Public networkID As Integer
    Public networkName As String
    Public networkType As String
    Public defaultHouseConOrSewerType As String
    Public lotNumber As String
    Public lotArea As String
    Public autoNumberingCompleted As Integer
    Public houseConnectionTypeObsolete As String
    Public houseBoundaryOffset As String   'using string because may not , or cannot be set
    Public Pipes() As modStructFromRoads.v7pipeTYPE
    Public numPipes As Integer
    Public numPits As Integer

    Public nodes As Dictionary(Of Integer, oldV7Node)      'this will be the new common structure
    Public upList() As modStructFromRoads.v7Nodes
    Public tempBranch() As modStructFromRoads.v7Nodes
    Private backup() As modStructFromRoads.v7Nodes
    Private coordList() As modStructFromRoads.TypePipeLineTYPE
    Public minimumPitDrop As Double
    Public minimumpipeGrade As Double
    Public maximumVelocity As Double
    Public datetime As String
    Public networkGUID As String
    Public networkGUIDAdded As Boolean
    '**************************************************************
    'added 6 feb 2019 to handle no files
    Public dummynetwork As Boolean
    Public recalculateHGL As Boolean

    Private upstreamlists As Dictionary(Of Integer, clsUpstreamList)

    Private Declare Function GetTickCount Lib "kernel32" () As Integer


    ''' <summary>
    ''' Resolves each upList entry from position 1 up to its pipe object, or to Nothing if the
    ''' number is not in pipeDict. Each node then gets the shared base data and resolves its own
    ''' pipes. upList and nodes must exist, and the pipe index must already be built.
    ''' </summary>
    Public Sub findPipes()
        Dim mm1 As Integer
        mm1 = UBound(upList)
        Dim i As Integer
        For i = 1 To mm1
            If baseData.oldPipe.pipeDict.ContainsKey(upList(i).pipeNo) Then
                upList(i).thePipe = baseData.oldPipe.pipeDict(upList(i).pipeNo)
            Else
                upList(i).thePipe = Nothing
            End If
        Next
        For Each thenode In nodes
            thenode.Value.baseGroup = Me.baseData
            thenode.Value.addPipes()
        Next
    End Sub
    ''' <summary>
    ''' Scans upList from position 1 and returns True on the first entry carrying pipeNo.
    ''' </summary>
    Public Function hasPipe(pipeNo As Integer) As Boolean

        Dim mm1 As Integer
        mm1 = UBound(upList)
        Dim i As Integer
        For i = 1 To mm1
            If upList(i).pipeNo = pipeNo Then
                Return True
            End If
        Next
        Return False

    End Function

End Class

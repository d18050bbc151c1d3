''' <summary>
''' Computes rational-method flows for one pit and for the pipe leaving it, for one return period.
''' For the pit, computePitFlows sums the sub-areas into thisPitratdATA, looks up rainfall at its
''' time of concentration, then adds any specified flow. For the pipe, call addUpUPSTREAMforPIPES
''' with Nothing first, then once per upstream total, then completeAddUpUpstream,
''' computeRainfallPipe and computePipeFlow in that order. Flow is equivalent area times rainfall
''' times rationalFactor, which the caller sets.
''' </summary>
Public Class clsDrainRational1
    Public pitNo As Integer
    Public returnperiod As String
    Public subareas As New List(Of clsDrainRational0)
    Public thisPitratdATA As New clsDrainRational0
    Public totalOfUSPitsForPipe As New clsDrainRational0
    Public rationalFactor As Double
    Public Sub addASubArea(area As Double, c As Double, tc As Double)
        Dim newSubarea As New clsDrainRational0
        With newSubarea
            .Area = area
            .equivArea = 0
            .totalArea = 0
            .totalEquivArea = 0
            .C = c
            .Tc1_SubCat = tc
        End With
        subareas.Add(newSubarea)
    End Sub
    ''' <summary>
    ''' For example, pitNo 12 with returnperiod "10" gives "12-10".
    ''' </summary>
    Public Function returnKey() As String
        Return pitNo.ToString & "-" & returnperiod
    End Function
    Public Sub computePitFlows(rain As clsRainTable00, specifiedFlow As clsPitSpecifiedFlow0)
        addupSubCatchmentsForAPit()
        computeRainfallPit(rain)
        computeFlowPit(specifiedFlow)
    End Sub
    ''' <summary>
    ''' Also writes equivArea back into each sub-area. Areas 2.0 at C 0.9 with tc 5, and 1.0 at C
    ''' 0.3 with tc 8, give area 3.0, equivArea 2.1, C 0.7 and tc 8. No sub-areas give area 0, C 1
    ''' and tc 6.
    ''' </summary>
    Public Sub addupSubCatchmentsForAPit()
        thisPitratdATA = New clsDrainRational0
        Dim atc1_SubCat As Double = 0
        With thisPitratdATA
            For Each myProp As clsDrainRational0 In subareas
                myProp.equivArea = myProp.Area * myProp.C
                .Area += myProp.Area
                .equivArea += myProp.equivArea
                atc1_SubCat = Math.Max(atc1_SubCat, myProp.Tc1_SubCat)
            Next
            .computeCPIT()
        End With
        ' Any time of concentration below 6 is raised to 6.
        If atc1_SubCat < 6 Then atc1_SubCat = 6
        thisPitratdATA.Tc1_SubCat = atc1_SubCat
    End Sub
    Public Sub addUpUPSTREAMforPIPES(upstreamPitData As clsDrainRational0)
        If upstreamPitData Is Nothing Then
            totalOfUSPitsForPipe = New clsDrainRational0
            ' Must run before any upstream totals are added, because it replaces
            ' totalOfUSPitsForPipe.
            thisPitratdATA.copyUSPitDataForPipeSUM(totalOfUSPitsForPipe)
            totalOfUSPitsForPipe.tcFinal99 = thisPitratdATA.Tc1_SubCat
        Else
            With totalOfUSPitsForPipe
                .totalArea += upstreamPitData.totalArea
                .totalEquivArea += upstreamPitData.totalEquivArea
                .flow9_SumAtPitForPipes += upstreamPitData.flow9_SumAtPitForPipes
                ' The longest path wins: this pit's own tc of 8 against an upstream tc of 10 plus
                ' 1 of pipe time gives 11.
                .tcFinal99 = Math.Max(.tcFinal99, upstreamPitData.tcFinal99 + upstreamPitData.tc2_Pipe)
            End With
        End If
    End Sub
    Public Sub completeAddUpUpstream()
        totalOfUSPitsForPipe.computeCPIPE()
    End Sub
    Public Sub computeRainfallPit(rain As clsRainTable00)
        Dim RainfallPit As Double = rain.lookup(thisPitratdATA.Tc1_SubCat)
        thisPitratdATA.RF = RainfallPit
    End Sub
    Public Sub computeFlowPit(specifiedFlow As clsPitSpecifiedFlow0)
        If specifiedFlow Is Nothing Then
            thisPitratdATA.flow2_SpecifiedForPit = 0
            thisPitratdATA.flow3_SpecifiedForPipe = 0
        Else
            Select Case specifiedFlow.destination
                Case specifiedFlowDestination.pitOnly
                    thisPitratdATA.flow2_SpecifiedForPit = specifiedFlow.flow
                    thisPitratdATA.flow3_SpecifiedForPipe = 0
                Case specifiedFlowDestination.pitandpipe
                    thisPitratdATA.flow2_SpecifiedForPit = specifiedFlow.flow
                    thisPitratdATA.flow3_SpecifiedForPipe = specifiedFlow.flow
                Case specifiedFlowDestination.pipeOnly
                    thisPitratdATA.flow2_SpecifiedForPit = 0
                    thisPitratdATA.flow3_SpecifiedForPipe = specifiedFlow.flow
            End Select
        End If
        With thisPitratdATA
            ' Pit-only specified flow adds to the pit total but never reaches the pipe. Pipe flow
            ' travels through flow3, which seeds flow9.
            .flow1_Q = .equivArea * .RF * rationalFactor
            .flow99_Total = .flow1_Q + .flow2_SpecifiedForPit
        End With
        Return
    End Sub
    Public Sub computeRainfallPipe(rain As clsRainTable00)
        Dim RainfallPipe As Double = rain.lookup(totalOfUSPitsForPipe.tcFinal99)
        totalOfUSPitsForPipe.RF = RainfallPipe
    End Sub
    Public Sub computePipeFlow()
        With totalOfUSPitsForPipe
            .flow1_Q = .totalEquivArea * .RF * rationalFactor
            ' Rational flow on the accumulated equivalent area, plus the specified flows carried
            ' down from upstream.
            .flow99_Total = .flow1_Q + .flow9_SumAtPitForPipes
        End With
    End Sub
    Public Sub New()
    End Sub
End Class

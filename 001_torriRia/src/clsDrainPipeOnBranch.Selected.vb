' Holds one drainage pipe laid along a branch between a downstream pit (suffix 1) and an upstream
' pit (suffix 2). It stores the pipe's chainages, locks on each end level and on its size, ground
' profile points from downstream to upstream, and connections to other pipes along its length.
' Each lock has a live and a saved copy, so a caller can save, clear and later restore it. The
' pipe draws itself in long section by mapping profile stations onto running chainage. Its numeric
' data round-trips through a record written by makeString and read by breakString.
Option Compare Text

Public Class clsDrainPipeUSatNode
    Public NodeNo As Integer
    Public incomingPipes As List(Of clsDrainPipeOnBranch)
    Public Sub New()
        incomingPipes = New List(Of clsDrainPipeOnBranch)
    End Sub
End Class

''' <summary>
''' Level values paired with each end's lock; makeString writes both values for each end.
''' </summary>
Public Class clsDrainPipeLockValues
    Public hardlock As Double
    Public softLock As Double
End Class
Public Class clsDrainPipeOnBranch
    Public dsglobalPitNumber1 As Integer
    Public dsPitObject1 As clsDrainPitOnBranch
    Public USglobalPitNumber2 As Integer
    Public usPitObject2 As clsDrainPitOnBranch
    Public numberOfPipes As Integer
    Public globalPipeNumber As Integer
    Public pipeLength As Double
    Public designFlow As Double  '' used to check pipe size
    Public dsChainageOnBranch1 As Double
    Public usChainageOnBranch2 As Double
    Public pipeObject As iPipe
    Public branch As clsDrainBranch0
    Public runningChainageDS1 As Double
    Public runningChainageUS2 As Double
    Public runningDirection As runningChainageDirection
    Public DSLock1 As pipelock
    Public USLock2 As pipelock
    Public sizeLock As pipelock
    Public DSLock1SAVED As pipelock
    Public USLock2SAVED As pipelock
    Public sizeLockSAVED As pipelock
    Public DSLockSettings1 As New clsDrainPipeLockValues
    Public USLockSettings2 As New clsDrainPipeLockValues
    ''' <summary>
    ''' Ground profile points ordered from downstream to upstream; the drawing, interpolation and
    ''' surface-level methods expect it assigned with at least one point.
    ''' </summary>
    Public profilePVIsDStoUS As List(Of clsMYPVI)
    Public oldNetworkPipeNumber As Integer ''record the old working network number to facilitate input into SWMM file (XSortcoord Section)
    Public connections As List(Of clsConnections)

    ''' <summary>
    ''' Least gap between surface and pipe top over all profile points, using the pipe's current top
    ''' levels. Returns 0 with no profile and 1.0E+30 when no actual pipe is chosen, so an unsized
    ''' pipe never reads as too shallow.
    ''' </summary>
    Public Function pipeToProfileDistanceFromTop() As Double
        Dim minvalue As Double = 1.0E+30
        Dim profilevalue As Double
        If profilePVIsDStoUS Is Nothing Then Return 0
        If Me.pipeObject.actualPipe Is Nothing Then Return 1.0E+30
        Dim dststartlevel As Double = pipeObject.dsTopLevel
        Dim dsendlevel As Double = pipeObject.usTopLevel
        For Each lpvi As clsMYPVI In Me.profilePVIsDStoUS
            profilevalue = lpvi.elevation - myUtility.RoadPtsInterpolate(dsChainageOnBranch1, dststartlevel, usChainageOnBranch2, dsendlevel, lpvi.station)
            minvalue = Math.Min(profilevalue, minvalue)
        Next
        Return minvalue
    End Function
    Public Sub computeSlope()
        ' The pipe object computes its own slope from pipeLength, so pipeLength must be set first.
        Me.pipeObject.computeSlope(pipeLength)
    End Sub
    ''' <summary>
    ''' clearSettings resets only the live lock. The saved copy is left as it is.
    ''' </summary>
    Public Sub saveAndClearSettings(ByVal location As pipelock)
        ' Saving comes first; reversing the order would store NoLock as the saved value.
        Me.saveSettings(location)
        Me.clearSettings(location)
    End Sub
    Public Sub clearSettings(ByVal location As pipelock)
        ' Only the three select values act; any other location leaves every lock unchanged.
        Select Case location
            Case pipelock.selectUS
                Me.USLock2 = pipelock.NoLock
            Case pipelock.selectDS
                Me.DSLock1 = pipelock.NoLock
            Case pipelock.selectPipe
                Me.sizeLock = pipelock.NoLock
        End Select
    End Sub
    Public Sub restoreSettings(ByVal location As pipelock)
        Select Case location
            Case pipelock.selectUS
                Me.USLock2 = Me.USLock2SAVED
            Case pipelock.selectDS
                Me.DSLock1 = Me.DSLock1SAVED
            Case pipelock.selectPipe
                Me.sizeLock = Me.sizeLockSAVED
        End Select
    End Sub
    Public Sub saveSettings(ByVal location As pipelock)
        Select Case location
            Case pipelock.selectUS
                Me.USLock2SAVED = Me.USLock2
            Case pipelock.selectDS
                Me.DSLock1SAVED = Me.DSLock1
            Case pipelock.selectPipe
                Me.sizeLockSAVED = Me.sizeLock
        End Select
    End Sub
    Public Function allLocked() As Boolean
        ' Any value other than NoLock counts as locked.
        If Me.DSLock1 <> pipelock.NoLock And Me.USLock2 <> pipelock.NoLock And Me.sizeLock <> pipelock.NoLock Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function levelsLocked() As Boolean
        If Me.DSLock1 <> pipelock.NoLock And Me.USLock2 <> pipelock.NoLock Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Creates a clsDrainepaNETPipe for the water network type or a clsDrainSWMMPipe otherwise,
    ''' then fills it from the pipe tables. If the object exists without an actual pipe, looks up
    ''' the class header and actual pipe by class and nominal diameter. A pipe that has both is left
    ''' unchanged.
    ''' </summary>
    Public Sub assignPipeClassandSize()
        If pipeObject Is Nothing Then
            ' Option Compare Text makes this match case-insensitive.
            Select Case Me.branch.ParentNetwork.userType
                Case "brPipesWaterNetwork"
                    Me.pipeObject = New clsDrainepaNETPipe
                Case Else
                    Me.pipeObject = New clsDrainSWMMPipe
            End Select
            drawingData.pipeTables.getAnyPipe(Me.pipeObject)
        ElseIf pipeObject.actualPipe Is Nothing Then
            Me.pipeObject.pipeClassHeader = drawingData.pipeTables.returnPipeClass(Me.pipeObject.pipeClass)
            Me.pipeObject.actualPipe = drawingData.pipeTables.returnactualPipe(Me.pipeObject.pipeClass, Me.pipeObject.nominalDiameter)
        End If

    End Sub
    ''' <summary>
    ''' Draws the ground profile, then the pipe walls, then the connections, all in running-chainage
    ''' coordinates.
    ''' </summary>
    Public Sub draw(ByVal eyeShWR As clsEyeShotWrapper, ByVal selectedPipe As Integer)
        Me.drawProfile(eyeShWR)
        Me.drawPipes(eyeShWR, selectedPipe)
        Me.drawConnect(eyeShWR)
    End Sub
    Public Sub drawConnect(ByVal eyeShWR As clsEyeShotWrapper)
        ' Each connection is a square with side equal to the connected pipe's internal diameter,
        ' centred on its distance from the downstream end and resting on that pipe's downstream
        ' invert; for example, running DS chainage 100, distance 12 and diameter 0.3 span 111.85
        ' to 112.15.
        For Each lconnect As clsConnections In Me.connections
            Dim dist As Double = lconnect.distanceFromDS
            Dim pipex As Double = Me.runningChainageDS1 + dist
            Dim diameter As Double = lconnect.pipe.pipeObject.actualPipe.internalDiameter3
            Dim xstart As Double = pipex - diameter * 0.5
            Dim ybottom As Double = lconnect.pipe.pipeObject.dsInvertLevel1
            eyeShWR.drawQuad(xstart, ybottom, diameter, diameter, 1, System.Drawing.Color.Coral, 0)
        Next

    End Sub
    Public Sub drawPipes(ByVal eyeShWR As clsEyeShotWrapper, ByVal selectedPipeNo As Integer)
        Dim pointlist As New List(Of clsXYPoint)
        Dim colour As System.Drawing.Color

        For n = 1 To 4
            pointlist.Add(New clsXYPoint)
        Next

        ' The first quad is the bottom wall, from invert down to outside bottom at both ends; the
        ' second is the top wall, from obvert up to outside top.
        pointlist(0).x = Me.runningChainageDS1
        pointlist(0).y = Me.pipeObject.dsInvertLevel1
        pointlist(1).x = Me.runningChainageUS2
        pointlist(1).y = Me.pipeObject.usInvertLevel2
        pointlist(2).x = Me.runningChainageUS2
        pointlist(2).y = Me.pipeObject.usBottomLevel
        pointlist(3).x = Me.runningChainageDS1
        pointlist(3).y = Me.pipeObject.dsBottomLevel
        ' The selected pipe is drawn cyan and all others yellow.
        If selectedPipeNo = Me.globalPipeNumber Then
            colour = Drawing.Color.Cyan
        Else
            colour = Drawing.Color.Yellow
        End If
        eyeShWR.drawQuad(pointlist(0).x, pointlist(0).y, pointlist(1).x, pointlist(1).y, _
                         pointlist(2).x, pointlist(2).y, pointlist(3).x, pointlist(3).y, 1, colour, 0)

        pointlist(0).x = Me.runningChainageDS1
        pointlist(0).y = Me.pipeObject.dsObvertLevel
        pointlist(1).x = Me.runningChainageUS2
        pointlist(1).y = Me.pipeObject.usObvertLevel
        pointlist(2).x = Me.runningChainageUS2
        pointlist(2).y = Me.pipeObject.usTopLevel
        pointlist(3).x = Me.runningChainageDS1
        pointlist(3).y = Me.pipeObject.dsTopLevel
        eyeShWR.drawQuad(pointlist(0).x, pointlist(0).y, pointlist(1).x, pointlist(1).y, _
                         pointlist(2).x, pointlist(2).y, pointlist(3).x, pointlist(3).y, 1, colour, 0)
        colour = Drawing.Color.CornflowerBlue
        ' Vertical end markers reuse the x values still in the point list: downstream at index 0,
        ' upstream at index 1.
        eyeShWR.drawVerticalLineTopToBottom(pointlist(0).x, 0, colour, 1)

        eyeShWR.drawVerticalLineTopToBottom(pointlist(1).x, 0, colour, 1)

    End Sub

    Public Sub drawProfile(ByVal eyeShWR As clsEyeShotWrapper)
        ' Shift that moves profile stations onto running chainage so the first point lines up with
        ' the pipe's downstream end; for example, running DS 250 and first station 1030 give -780,
        ' so station 1040 plots at 260.
        Dim dsshift As Double = runningChainageDS1 - Me.profilePVIsDStoUS(0).station
        For n = 0 To Me.lastProfileEntry - 1
            Dim ux As Double = Me.profilePVIsDStoUS(n).station + dsshift
            Dim vx As Double = Me.profilePVIsDStoUS(n + 1).station + dsshift
            Dim uy As Double = Me.profilePVIsDStoUS(n).elevation
            Dim vy As Double = Me.profilePVIsDStoUS(n + 1).elevation
            eyeShWR.drawLine(ux, uy, vx, vy, 0, Color.Red, 1)
        Next

        ' The second line sits cover5 below the ground, the level the pipe top must stay under.
        For n = 0 To Me.lastProfileEntry - 1
            Dim ux As Double = Me.profilePVIsDStoUS(n).station + dsshift
            Dim uy As Double = Me.profilePVIsDStoUS(n).elevation - pipeObject.actualPipe.cover5
            Dim vx As Double = Me.profilePVIsDStoUS(n + 1).station + dsshift
            Dim vy As Double = Me.profilePVIsDStoUS(n + 1).elevation - pipeObject.actualPipe.cover5
            eyeShWR.drawLine(ux, uy, vx, vy, 0, Color.Cornsilk, 1)
        Next
    End Sub
    Public Sub highlowProfile(ByVal fromChainage As Double, ByVal firstchainage As Double, ByVal secondchainage As Double, _
                     ByVal maxmin As clsMaxMinXY)
        ' Turns the window firstchainage to secondchainage, measured from fromChainage, into
        ' profile stations; points inside it pass their elevation to maxmin, paired with x =
        ' fromChainage.
        Dim dsshift As Double = firstchainage - fromChainage + Me.profilePVIsDStoUS(0).station
        Dim dsshiftsecond As Double = secondchainage - fromChainage + Me.profilePVIsDStoUS(0).station

        ' Runs to lastProfileEntry inclusive because it checks single points, not segments.
        For n = 0 To Me.lastProfileEntry

            If inBetweenWithTolerance(Me.profilePVIsDStoUS(n).station, dsshift, dsshiftsecond, 0.001) Then
                maxmin.checkPt(fromChainage, Me.profilePVIsDStoUS(n).elevation)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Maps RequiredCh onto profile stations by its offset from refChainage; for example,
    ''' refChainage 250, RequiredCh 262 and first station 1030 give 1042. Returns False and leaves
    ''' computedlevel unchanged when this falls outside the profile, within a 0.001 tolerance.
    ''' </summary>
    Public Function interpolateProfile(ByVal refChainage As Double, ByVal RequiredCh As Double, ByRef computedlevel As Double) As Boolean
        ''for waternetworks
        Dim lookup As Double = RequiredCh - refChainage + Me.profilePVIsDStoUS(0).station
        If inBetweenWithTolerance(lookup, Me.profilePVIsDStoUS(0).station, Me.profilePVIsDStoUS(Me.lastProfileEntry).station, 0.001) Then
            For n = 0 To Me.lastProfileEntry - 1
                ' The first segment whose span holds the lookup wins, so a point on a shared
                ' station uses the lower segment.
                If inBetweenWithTolerance(lookup, Me.profilePVIsDStoUS(n).station, Me.profilePVIsDStoUS(n + 1).station, 0.001) Then
                    computedlevel = myUtility.RoadPtsInterpolate(Me.profilePVIsDStoUS(n).station, Me.profilePVIsDStoUS(n).elevation, _
                                                                       Me.profilePVIsDStoUS(n + 1).station, _
                                                                       Me.profilePVIsDStoUS(n + 1).elevation, _
                                                                       lookup)
                    Return True
                End If
            Next
        End If
        Return False
    End Function
    Public Function lastProfileEntry() As Integer
        ' Gives -1 for an empty profile.
        Return Me.profilePVIsDStoUS.Count - 1
    End Function
    ''' <summary>
    ''' For the upstream running direction, interpolates the invert linearly between the running
    ''' chainages at the pipe's two ends.
    ''' </summary>
    Public Function interpolateRunningLevel(ByVal runningChainage As Double) As Double
        If runningDirection = runningChainageDirection.upstream Then
            Return myUtility.RoadPtsInterpolate(runningChainageDS1, Me.pipeObject.dsInvertLevel1, _
                                                    runningChainageUS2, Me.pipeObject.usInvertLevel2, _
                                                    runningChainage)
        Else

        End If
    End Function
    ''' <summary>
    ''' Plan extent of the two end pits, widened by offset.
    ''' </summary>
    Public Function returnMaxMinWithOffset(offset As Double) As clsMaxMinXY
        Dim lmaxmin As New clsMaxMinXY
        lmaxmin.checkPt(Me.dsPitObject1.x, Me.dsPitObject1.y)
        lmaxmin.checkPt(Me.usPitObject2.x, Me.usPitObject2.y)
        lmaxmin.applyOffset(offset)
        Return lmaxmin
    End Function

    ''' <summary>
    ''' The profile runs downstream to upstream, so the first point is the ground at the downstream
    ''' pit and the last is the ground at the upstream pit.
    ''' </summary>
    Public Function dsSurfaceElevation1() As Double
        Return Me.profilePVIsDStoUS(0).elevation
    End Function
    Public Function usSurfaceElevation2() As Double
        Dim lastEntry As Integer = Me.profilePVIsDStoUS.Count - 1
        Return Me.profilePVIsDStoUS(lastEntry).elevation
    End Function
    ''' <summary>
    ''' Writes one fixed-width row: counts padded to 8, distances padded to 14 with three decimals.
    ''' Class and size are added only when a pipe object exists, so rows can differ in length.
    ''' </summary>
    Public Sub addToDump(ByVal output As List(Of String))
        Dim xstring As New Text.StringBuilder

        With xstring
            .Append(Me.globalPipeNumber.ToString.PadLeft(8))
            .Append(Me.dsglobalPitNumber1.ToString.PadLeft(8))
            .Append(Me.USglobalPitNumber2.ToString.PadLeft(8))
            .Append(Me.numberOfPipes.ToString.PadLeft(8))
            .Append(Format(Me.pipeLength, "######0.000").PadLeft(14))
            .Append(Format(Me.dsChainageOnBranch1, "######0.000").PadLeft(14))
            .Append(Format(Me.usChainageOnBranch2, "######0.000").PadLeft(14))
            If pipeObject IsNot Nothing Then 'if assigned read pipe information
                .Append(" " & pipeObject.pipeClass & " ")
                .Append(" " & pipeObject.pipeNominalSize & " ")
            End If
        End With
        output.Add(xstring.ToString)
    End Sub

    ''' <summary>
    ''' Field order must match the indices breakString reads after splitting on "|". G17 keeps
    ''' doubles exact on the round trip, and locks are written as their numeric values.
    ''' </summary>
    Public Function makeString() As String
        Dim stringout As New System.Text.StringBuilder

        appendItem(stringout, Me.globalPipeNumber)
        appendItem(stringout, Me.dsglobalPitNumber1)
        appendItem(stringout, Me.USglobalPitNumber2)
        appendItem(stringout, Me.numberOfPipes)
        appendItem(stringout, Me.pipeLength.ToString("G17"))
        appendItem(stringout, Me.dsChainageOnBranch1.ToString("G17"))
        appendItem(stringout, Me.usChainageOnBranch2.ToString("G17"))
        appendItem(stringout, Me.DSLock1)
        appendItem(stringout, Me.USLock2)
        appendItem(stringout, Me.sizeLock)

        appendItem(stringout, Me.DSLockSettings1.hardlock.ToString("G17"))
        appendItem(stringout, Me.DSLockSettings1.softLock.ToString("G17"))
        appendItem(stringout, Me.USLockSettings2.hardlock.ToString("G17"))
        appendItem(stringout, Me.USLockSettings2.softLock.ToString("G17"))
        appendItem(stringout, Me.designFlow.ToString("G17"))
        Return stringout.ToString
    End Function

    Public Sub breakString(ByVal data As String)
        ' On Error Resume Next skips any failing line, so a short record leaves the later fields
        ' at their previous values instead of throwing.
        On Error Resume Next
        Dim ldata() As String = Split(data, "|")
        ' Val reads the leading number and gives 0 for text it cannot parse; lock fields go
        ' through Val into the enum.
        Me.globalPipeNumber = Val(ldata(0))
        Me.dsglobalPitNumber1 = Val(ldata(1))
        Me.USglobalPitNumber2 = Val(ldata(2))
        Me.numberOfPipes = Val(ldata(3))
        Me.pipeLength = myUVal(ldata(4))
        Me.dsChainageOnBranch1 = myUVal(ldata(5))
        Me.usChainageOnBranch2 = myUVal(ldata(6))
        Me.DSLock1 = Val(ldata(7))
        Me.USLock2 = Val(ldata(8))
        Me.sizeLock = Val(ldata(9))
        Me.DSLockSettings1.hardlock = myUVal(ldata(10))
        Me.DSLockSettings1.softLock = myUVal(ldata(11))
        Me.USLockSettings2.hardlock = myUVal(ldata(12))
        Me.USLockSettings2.softLock = myUVal(ldata(13))
        Me.designFlow = myUVal(ldata(14))
    End Sub
    ''' <summary>
    ''' resets locks
    ''' </summary>
    Public Sub New()
        ' A new pipe starts with nothing locked and an empty connection list; the profile and pipe
        ' object stay Nothing until assigned.
        Me.DSLock1 = pipelock.NoLock
        Me.USLock2 = pipelock.NoLock
        Me.sizeLock = pipelock.NoLock
        Me.connections = New List(Of clsConnections)
    End Sub
    ''' <summary>
    ''' determine if a point is on the pipe and return the chainage on the branch alignment of that point
    ''' </summary>
    ''' <param name="x">x-coordinate of a point</param>
    ''' <param name="y">y coordinate of a point</param>
    ''' <param name="chainage">chainage of the point being sought</param>
    ''' <remarks>
    ''' perpendicular projections of the point on the pipe invert.
    ''' </remarks>
    Public Function pointOnPipe(ByVal x As Double, ByVal y As Double, ByRef chainage As Double, ByRef exactx As Double, ByRef exacty As Double,
                                minimumDistance As Double) As Boolean
        Dim offset As Double
        Dim gunk As Double
        If Not branch.branchAlignment.checkOffsetSeg(x, y, chainage, offset) Then
            Return False
        End If
        ' Rejects points outside the pipe's chainage span or closer than minimumDistance to either
        ' end; for example, span 100 to 140 with minimumDistance 2 rejects 101 and accepts 120.
        ' chainage is still written on rejection.
        If Not inBetweenWithTolerance(chainage, Me.dsChainageOnBranch1, Me.usChainageOnBranch2, 0.001) Then Return False
        If Math.Abs(chainage - (Me.dsChainageOnBranch1)) < minimumDistance Then Return False
        If Math.Abs(chainage - (Me.usChainageOnBranch2)) < minimumDistance Then Return False
        ' exactx and exacty come from the alignment at that chainage with zero offset, the foot of
        ' the perpendicular from the point.
        Return branch.branchAlignment.pointLocation(chainage, 0, exactx, exacty, gunk)

    End Function

End Class

' Models one pipe run between a downstream pit (ds1Pit) and an upstream pit (us2Pit), with its
' size lookup, end levels, ground profile and links to hydraulic network objects. Plan geometry
' (bearing, outline, boxes, projections) is worked out from the two pit coordinates each time it
' is asked for. Level methods grade the inverts against profilePVIsDStoUS, so createalignment must
' run before createProfile, and a profile must exist before cover, grading or interpolation give
' meaningful answers. makeString and breakStringEnumPipe write and read one delimited record by
' field position, and their field order has to match.
Option Compare Text

Public Class clsDrainPipes
    ''' <summary>
    ''' Identity of the pipe: written first in the saved record, used in the header of both saved
    ''' strings, and compared with network GUID to spot duplicate foreign pipes.
    ''' </summary>
    Public globalPipeID As Integer
    Public pipeNameLABEL As String
    Public foundInDrawing As Boolean
    Public isBranch As Boolean
    Public notUsed As String
    Public pipeFamily As String
    Public pipeSize As String
    ''' <summary>
    ''' Pipe type resolved from drawingData.pipeTables by family and size; most lookups fall back to
    ''' getAnyPipe when nothing matches.
    ''' </summary>
    Public actualPipe As IPipeType
    Public numberOfPipes As Integer
    Public ptype As modEnums.pipesEnumNew
    Public epaNETID As String
    Public isEPANet As String
    ''' <summary>
    ''' ds1Pit is treated as the start (station 0) of every along-pipe measure and us2Pit as the far
    ''' end; pitSwap exchanges the two.
    ''' </summary>
    Public ds1Pit As clsDrainPits
    Public us2Pit As clsDrainPits
    Public ch As clsPipeChainages
    Public flows As clsPipeFlows
    Public ds1PipeLevels As clsLevelsPIPE
    Public us2PipeLevels As clsLevelsPIPE
    Public dsPlotData As clsLevelsPIPE
    Public usPlotData As clsLevelsPIPE
    Public levelsModified As Date
    Public locationModifed As Date
    ''' <summary>
    ''' Time of the last createProfile run, compared there against locationModifed.
    ''' </summary>
    Private profileDateTime As Date
    Public autocadData As clsLinePipe
    Public objectID As Teigha.DatabaseServices.ObjectId
    Public alignment As clsMyAlignment
    Public pipeReused As Boolean
    Public usedInNetwork As Boolean
    Public PitsReversed As Boolean
    ''' <summary>
    ''' Ground profile sampled along the alignment from the ds1Pit end; index 0 is the ds end and
    ''' the last entry is the us end.
    ''' </summary>
    Public profilePVIsDStoUS As List(Of clsMYPVI)
    Public network As clsDrainNetwork1
    Public profileSurface As String
    Public runningDirection As modEnums.runningChainageDirection
    ''' <summary>
    ''' Lock values kept by saveSettings and put back by restoreSettings, one per lock location.
    ''' </summary>
    Public USLock2Saved As modEnums.pipelock
    Public DSLock1SAVED As modEnums.pipelock
    Public sizeLockSAVED As modEnums.pipelock
    Public sizeLock As modEnums.pipelock
    Public oldNetworkPipeNumber As Integer
    Public epaNETPump As clsEPAPump0
    Public epanetValve As clsEPAValve0
    Public epanetPipe As clsEPANetPipe
    Public omitfromJoining As Boolean
    Public projections As clsPipeClash
    ''' <summary>
    ''' Foreign pipes projected onto this one; addForeignPipe keeps at most one entry per foreign
    ''' network GUID and pipe ID.
    ''' </summary>
    Public otherpipes As List(Of clsDrainPipes)
    Public Function makepolyline() As clsAutocadPolyLine
        Dim aline As New clsAutocadPolyLine
        Dim dx, dy As Double
        ' Bearing plus a quarter turn gives the perpendicular; starting from the origin makes dx,
        ' dy a pure offset of half the pipe's total width.
        myUtility.sPBBandD(0, 0, Me.pipeBearingDStoUS + 1.570796326794895, Me.actualPipe.totalWIdth * 0.5, dx, dy)
        ' Corners run ds left, us left, us right, ds right. With a total width of 0.6 each side
        ' sits 0.3 from the centre line.
        aline.addNextPoint(Me.ds1Pit.x + dx, Me.ds1Pit.y + dy)
        aline.addNextPoint(Me.us2Pit.x + dx, Me.us2Pit.y + dy)
        aline.addNextPoint(Me.us2Pit.x - dx, Me.us2Pit.y - dy)
        aline.addNextPoint(Me.ds1Pit.x - dx, Me.ds1Pit.y - dy)
        ' Repeating the first corner closes the outline.
        aline.addNextPoint(aline.coords(0))
        Return aline
    End Function
    Public Function addForeignPipe(ByVal foreignPipe As clsDrainPipes)
        ' A candidate counts as a duplicate only when both the network GUID text and the
        ' globalPipeID of its foreign pipe match, so the argument must already have
        ' projections.foreignPipe set.
        For Each op As clsDrainPipes In Me.otherpipes
            If op.projections.foreignPipe.network.networkGUID.text = foreignPipe.projections.foreignPipe.network.networkGUID.text Then
                If op.projections.foreignPipe.globalPipeID = foreignPipe.projections.foreignPipe.globalPipeID Then
                    Exit Function
                End If
            End If
        Next
        Me.otherpipes.Add(foreignPipe)
    End Function
    Public Sub copyForeignStuff(ByVal foreignPipe As clsDrainPipes)
        Me.pipeFamily = foreignPipe.pipeFamily
        Me.pipeSize = foreignPipe.pipeSize
        ' Shares the same pipe-type object reference as the foreign pipe.
        Me.actualPipe = foreignPipe.actualPipe
    End Sub
    Public Sub copyPitXY(ByVal foreignpipe As clsDrainPipes)
        ' Writes into the existing pit objects instead of replacing them, so anything else holding
        ' these pit objects sees the new coordinates.
        Me.ds1Pit.x = foreignpipe.ds1Pit.x
        Me.ds1Pit.y = foreignpipe.ds1Pit.y
        Me.us2Pit.x = foreignpipe.us2Pit.x
        Me.us2Pit.y = foreignpipe.us2Pit.y
    End Sub
    Public Sub setFamilyAndSize(ByVal newfamily As String, ByVal newsize As String)

        Dim checkfamily As String = Me.pipeFamily
        Dim checksize As String = Me.pipeSize
        ' Family and size are compared after trimming and upper-casing. When both match, only a
        ' missing actualPipe is filled in; otherwise nothing changes and the network is not marked
        ' modified.
        If Trim(UCase(newfamily)) = Trim(UCase(checkfamily)) Then
            If Trim(UCase(checksize)) = Trim(UCase(newsize)) Then
                If Me.actualPipe Is Nothing Then
                    Me.actualPipe = drawingData.pipeTables.returnactualPipe(checkfamily, checksize)

                    Me.network.modified = True
                End If
                Exit Sub
            End If

        End If
        ' A blank size selects the family's first pipe and takes the size text from its
        ' nominalDiameter2.
        If Trim(newsize) = "" Then
            Me.actualPipe = drawingData.pipeTables.firstPipeInFamily(newfamily)
            Me.pipeFamily = newfamily
            Me.pipeSize = Me.actualPipe.nominalDiameter2
            Me.network.modified = True

        Else

            Me.pipeFamily = newfamily
            Me.pipeSize = newsize
            ' There is no getAnyPipe fallback on this path, so an unknown family/size pair leaves
            ' actualPipe as whatever the lookup returns.
            Me.actualPipe = drawingData.pipeTables.returnactualPipe(Me.pipeFamily, Me.pipeSize)
            Me.network.modified = True
        End If

    End Sub
    Public Sub closestPit(ByVal pt As Teigha.Geometry.Point3d, ByRef nearPit As clsDrainPits, ByRef otherpit As clsDrainPits)
        Dim dist1 As Double
        Dim dist2 As Double

        dist1 = myUtility.distance(pt.X, pt.Y, Me.ds1Pit.x, Me.ds1Pit.y)
        dist2 = myUtility.distance(pt.X, pt.Y, Me.us2Pit.x, Me.us2Pit.y)


        ' The comparison is strict, so a point exactly halfway between the pits returns us2Pit as
        ' the near pit.
        If dist1 < dist2 Then
            nearPit = Me.ds1Pit
            otherpit = Me.us2Pit
        Else
            nearPit = Me.us2Pit
            otherpit = Me.ds1Pit
        End If
    End Sub
    Public Function stringValue(ByVal specItem As String, ByVal decimals As Integer) As String


        Dim dx, dy, d1, d2 As Double
        Dim result As String

        Dim difflevel As Double
        Dim area As Double
        Dim UK2 As Double
        ' The key is trimmed and upper-cased before matching. Numeric results pass through
        ' fPbFormat with width 10 and the requested decimals, then get trimmed.
        specItem = Trim(UCase(specItem))
        Select Case specItem
            Case modEnums.pipedesc.Momentum
                result = Trim(myUtility.fPbFormat(-9.99, 10, decimals))
            Case modEnums.pipedesc.nomcover12
                ' computecover measures ground minus the straight top line at each profile
                ' station. nomcover12 reports the smallest of these and nomcover25 the largest.
                computecover(Me.ds1PipeLevels.TopLevel, Me.us2PipeLevels.TopLevel, d1, d2)
                result = Trim(myUtility.fPbFormat(d1, 10, decimals))
            Case modEnums.pipedesc.nomcover25
                computecover(Me.ds1PipeLevels.TopLevel, Me.us2PipeLevels.TopLevel, d1, d2)
                result = Trim(myUtility.fPbFormat(d2, 10, decimals))
            Case modEnums.pipedesc.pID6

                result = Me.globalPipeID.ToString
            Case modEnums.pipedesc.Length7
                result = Trim(myUtility.fPbFormat(Me.ch.length, 10, decimals))
            Case modEnums.pipedesc.level91
                difflevel = Me.ds1PipeLevels.InvertLevel
                dx = Me.ds1Pit.x - Me.us2Pit.x
                dy = Me.ds1Pit.y - Me.us2Pit.y

                difflevel = difflevel - Me.us2PipeLevels.InvertLevel
                ' Slope length in 3D, combining the plan distance between pits with the invert
                ' difference. A plan offset of 30 by 40 and zero drop gives 50.
                d1 = Math.Sqrt(dx * dx + dy * dy + difflevel * difflevel)
                result = Trim(myUtility.fPbFormat(d1, 10, decimals))
            Case modEnums.pipedesc.pipeSizeFamily10
                result = Me.pipeFamily
            Case modEnums.pipedesc.pipeSizeSize11
                result = Me.pipeSize
            Case modEnums.pipedesc.flow
                result = Trim(myUtility.fPbFormat(Me.epanetPipe.flow, 10, decimals))
            Case modEnums.pipedesc.flowvelocityep
                result = Trim(myUtility.fPbFormat(Me.epanetPipe.velocity, 10, decimals))
            Case modEnums.pipedesc.headloss
                result = Trim(myUtility.fPbFormat(Me.epanetPipe.headloss, 10, decimals))
            Case modEnums.pipedesc.pressureep
                ' The variable area is reused here and below only as a numeric holder. This case
                ' reports the higher of the two pits' computed pressures.
                area = Math.Max(Me.ds1Pit.epanetStructure.computedPressure, Me.us2Pit.epanetStructure.computedPressure)
                result = Trim(myUtility.fPbFormat(area, 10, decimals))



            Case modEnums.pipedesc.Slope19Percent
                UK2 = Me.ds1PipeLevels.InvertLevel

                difflevel = Math.Abs(UK2 - Me.us2PipeLevels.InvertLevel)
                ' Absolute fall as a percentage of chainage length: a fall of 0.5 over 50 gives 1.
                area = 100 * (difflevel / Me.ch.length)

                result = Trim(myUtility.fPbFormat(area, 10, decimals))

            Case modEnums.pipedesc.grading1n20
                UK2 = Me.ds1PipeLevels.InvertLevel

                area = Math.Abs(UK2 - Me.us2PipeLevels.InvertLevel) / Me.ch.length
                ' Reports grading as 1 in N. A fall of 0.5 over 50 is 0.01, giving 100. Any ratio
                ' of 0.0001 or less, meaning flatter than 1 in 10000, is shown as Flat.
                If area > 0.0001 Then


                    result = Trim(myUtility.fPbFormat(1 / area, 10, decimals))
                Else
                    result = "Flat"
                End If


            Case modEnums.pipedesc.USK223
                result = Trim(myUtility.fPbFormat(Me.ds1PipeLevels.InvertLevel, 10, decimals))

            Case modEnums.pipedesc.UNOID32
                area = Me.ds1PipeLevels.ObvertLevel
                result = Trim(myUtility.fPbFormat(area, 10, decimals))

            Case modEnums.pipedesc.TopLevel33
                area = Me.ds1PipeLevels.TopLevel
                result = Trim(myUtility.fPbFormat(area, 10, decimals))

            Case modEnums.pipedesc.Bottomlevel34
                area = Me.ds1PipeLevels.BottomLevel
                result = Trim(myUtility.fPbFormat(area, 10, decimals))

            Case modEnums.pipedesc.DSK224
                result = Trim(myUtility.fPbFormat(Me.us2PipeLevels.InvertLevel, 10, decimals))

            Case modEnums.pipedesc.ONID35
                area = Me.us2PipeLevels.ObvertLevel
                result = Trim(myUtility.fPbFormat(area, 10, decimals))

            Case modEnums.pipedesc.TopLevel36
                area = Me.us2PipeLevels.TopLevel
                result = Trim(myUtility.fPbFormat(area, 10, decimals))

            Case modEnums.pipedesc.Bottomlevel37
                area = Me.us2PipeLevels.BottomLevel
                result = Trim(myUtility.fPbFormat(area, 10, decimals))

            Case modEnums.pipedesc.usSumpPit1
                result = Me.ds1Pit.globalPitID.ToString

            Case modEnums.pipedesc.dsSumpPit28
                result = Me.us2Pit.globalPitID.ToString


            Case modEnums.pipedesc.usSurfaceLevel38
                result = Trim(myUtility.fPbFormat(Me.ds1Pit.DTMSurfaceLevel, 10, decimals))


            Case modEnums.pipedesc.dsSurfaceLevel39
                result = Trim(myUtility.fPbFormat(Me.us2Pit.DTMSurfaceLevel, 10, decimals))

            Case modEnums.pipedesc.Node21
                ' The remaining keys return fixed label text rather than a computed value. A key
                ' matching no case leaves result unassigned, so Nothing is returned.
                result = "NodeName2"
            Case modEnums.pipedesc.USNodeX3
                result = "USNodeX3"
            Case modEnums.pipedesc.usNodeY4
                result = "USNodeY4"
            Case modEnums.pipedesc.usNodeY4
                result = "USNodeY4"
            Case modEnums.pipedesc.FlowLength5
                result = "FlowLength5"
            Case modEnums.pipedesc.Time7
                result = "Time7"
            Case modEnums.pipedesc.Area8
                result = "Area8"
            Case modEnums.pipedesc.CFactor9
                result = "CFactor9"
            Case modEnums.pipedesc.CatRoughness10
                result = "CatRoughness10"
            Case modEnums.pipedesc.RF11
                result = "RF11"
            Case modEnums.pipedesc.pipestructures12
                result = "PipeStructures12"
            Case modEnums.pipedesc.PipeNomDiameter17
                result = "PipeNomDiameter17"
            Case modEnums.pipedesc.PipeActualDiameter18
                result = "PipeActualDiameter18"
            Case modEnums.pipedesc.PipeHGLfromDS4Values26
                result = "PipeHGLfromDS4Values26"
            Case modEnums.pipedesc.DSNodeX27
                result = "DSNodeX27"
            Case modEnums.pipedesc.DSNodeY28
                result = "DSNodeY28"

        End Select

        Return result
    End Function

    Public Function interpolateProfile(ByVal refChainage As Double, RequiredCh As Double, ByRef computedlevel As Double) As Boolean
        ' Shifts a chainage measured from refChainage onto the profile's own stations. With
        ' refChainage 100, RequiredCh 112.5 and a first station of 0, the lookup is at station
        ' 12.5. An empty profile fails on index 0.
        Dim rDouble As Double = RequiredCh - refChainage + profilePVIsDStoUS(0).station

        ' Stations outside the profile range, allowing 0.001 of slack, give False and leave
        ' computedlevel untouched.
        If inBetweenWithTolerance(rDouble, profilePVIsDStoUS(0).station, profilePVIsDStoUS(Me.lastProfileEntry).station, 0.001) = False Then
            Return False
        End If
        For i As Integer = 0 To Me.lastProfileEntry - 1
            If inBetweenWithTolerance(rDouble, profilePVIsDStoUS(i).station, profilePVIsDStoUS(i + 1).station, 0.001) Then


                ' The first segment whose station range brackets the target supplies the
                ' interpolated elevation.
                computedlevel = myUtility.RoadPtsInterpolate(profilePVIsDStoUS(i).station, profilePVIsDStoUS(i).elevation, profilePVIsDStoUS(i + 1).station, profilePVIsDStoUS(i + 1).elevation, rDouble)
                Return True
            End If

        Next
        Return False
    End Function

    Public Function lastProfileEntry() As Integer
        ' Gives -1 for an empty profile.
        lastProfileEntry = profilePVIsDStoUS.Count - 1

    End Function

    Public Function interpolateInvertLevelFromDS(ByVal distance As Double) As Double
        ' Interpolates between the ds invert at distance 0 and the us invert at ch.length.
        Return myUtility.RoadPtsInterpolate(0, Me.ds1PipeLevels.invertLevel, Me.ch.length, Me.us2PipeLevels.invertLevel, distance)

    End Function
    ''' <summary>
    ''' Keeps the current lock for the chosen location and then unlocks it, so restoreSettings can
    ''' put it back later. Locations other than selectUS, selectDS and selectPipe are ignored by all
    ''' three helpers.
    ''' </summary>
    Public Sub saveAndClearSettings(ByVal location As modEnums.pipelock)
        Me.saveSettings(location)
        Me.clearSettings(location)
    End Sub
    Public Sub clearSettings(ByVal location As modEnums.pipelock)
        Select Case location
            Case modEnums.pipelock.selectUS
                Me.us2PipeLevels.lock = modEnums.pipelock.NoLock
            Case modEnums.pipelock.selectDS
                Me.ds1PipeLevels.lock = modEnums.pipelock.NoLock

            Case modEnums.pipelock.selectPipe
                Me.sizeLock = modEnums.pipelock.NoLock

        End Select
    End Sub
    Public Sub restoreSettings(ByVal location As modEnums.pipelock)

        Select Case location
            Case modEnums.pipelock.selectUS
                Me.us2PipeLevels.lock = Me.USLock2Saved
            Case modEnums.pipelock.selectDS
                Me.ds1PipeLevels.lock = Me.DSLock1SAVED

            Case modEnums.pipelock.selectPipe
                Me.sizeLock = Me.sizeLockSAVED

        End Select
    End Sub
    Public Sub saveSettings(ByVal location As modEnums.pipelock)


        Select Case location
            Case modEnums.pipelock.selectUS
                Me.USLock2Saved = Me.us2PipeLevels.lock
            Case modEnums.pipelock.selectDS
                Me.DSLock1SAVED = Me.ds1PipeLevels.lock

            Case modEnums.pipelock.selectPipe
                Me.sizeLockSAVED = Me.sizeLock

        End Select
    End Sub
    Public Sub assignPipeClassandSize()
        Me.actualPipe = drawingData.pipeTables.returnactualPipe(Me.pipeFamily, Me.pipeSize)
        If Me.actualPipe Is Nothing Then

            ' getAnyPipe receives the pipe itself when the family/size pair has no match.
            drawingData.pipeTables.getAnyPipe(Me)
        End If

    End Sub

    Public Function returnMaxMinWithOffset(ByVal offset As Double) As clsMaxMinXY
        Dim mymax As New clsMaxMinXY
        mymax.checkPt(Me.ds1Pit.x, Me.ds1Pit.y)
        mymax.checkPt(Me.us2Pit.x, Me.us2Pit.y)

        ' The extent covers only the two pit points, grown by offset.
        mymax.applyOffset(offset)
        Return mymax
    End Function
    ''' <summary>
    ''' The box holds the four points offset by width on each side, square to the pipe at each end,
    ''' with the ends extended by extendlength beyond the pits.
    ''' </summary>
    Public Function createBoundingBox(ByVal width As Double, ByVal extendlength As Double) As clsMaxMinXY
        Dim xymaxmin As New clsMaxMinXY

        Dim currentBearing As Double
        Dim dstempx, dstempy As Double
        Dim ustempx, ustempy As Double
        Dim dx As Double
        Dim dy As Double
        ' The bearing runs ds to us, so a negative distance from the ds pit moves backward past
        ' it, and a positive one from the us pit moves forward past it.
        currentBearing = myUtility.calcbearing(Me.ds1Pit.x, Me.ds1Pit.y, Me.us2Pit.x, Me.us2Pit.y)

        myUtility.sPBBandD(Me.ds1Pit.x, Me.ds1Pit.y, currentBearing, -extendlength, dstempx, dstempy)
        myUtility.sPBBandD(Me.us2Pit.x, Me.us2Pit.y, currentBearing, extendlength, ustempx, ustempy)

        ' From here on, distances are taken square to the pipe.
        currentBearing = currentBearing + 1.570796326794895
        myUtility.sPBBandD(dstempx, dstempy, currentBearing, width, dx, dy)

        xymaxmin.checkPt(dx, dy)

        myUtility.sPBBandD(dstempx, dstempy, currentBearing, -width, dx, dy)
        xymaxmin.checkPt(dx, dy)

        myUtility.sPBBandD(ustempx, ustempy, currentBearing, width, dx, dy)
        xymaxmin.checkPt(dx, dy)

        myUtility.sPBBandD(ustempx, ustempy, currentBearing, -width, dx, dy)

        xymaxmin.checkPt(dx, dy)

        ' The result is the axis-aligned extent of the four corners, so for a diagonal pipe it is
        ' larger than the rotated box.
        Return xymaxmin

    End Function
    Public Sub moveBoth(ByVal aline As clsAutocadLine)
        Dim newbearing As Double
        Dim currentbearing As Double
        Dim diff As Double
        newbearing = aline.bearing
        currentbearing = myUtility.calcbearing(Me.ds1Pit.x, Me.ds1Pit.y, Me.us2Pit.x, Me.us2Pit.y)
        diff = Math.Abs(newbearing - currentbearing)

        ' Only a line running opposite to the pipe, within 0.0001 radians of a half turn, has its
        ' ends reversed. This keeps ds1Pit at the same end of the pipe. Any other bearing
        ' difference takes the line's first point as ds.
        If Math.Abs(diff - 3.14159265358979) < 0.0001 Then
            Me.ds1Pit.x = aline.x2
            Me.ds1Pit.y = aline.y2
            Me.us2Pit.x = aline.x1
            Me.us2Pit.y = aline.y1
        Else

            Me.ds1Pit.x = aline.x1
            Me.ds1Pit.y = aline.y1
            Me.us2Pit.x = aline.x2
            Me.us2Pit.y = aline.y2
        End If

    End Sub
    Public Function pipeToProfileDistanceFromTop() As Double
        ' Smallest vertical gap between the ground and the pipe top line over all profile
        ' stations. A negative value means the pipe top rises above the ground somewhere.
        Dim Total As Double = 1.0E+30
        Dim dist As Double
        Dim ds As Double
        If Me.profilePVIsDStoUS Is Nothing Then
            ' No profile list gives 0, a missing pipe type gives 1E+30, and an empty list also
            ' falls through to 1E+30.
            Return 0
        End If
        If Me.actualPipe Is Nothing Then
            Return 1.0E+30
        End If
        ds = Me.ds1PipeLevels.TopLevel
        Dim us As Double = Me.us2PipeLevels.TopLevel
        For Each pvi As clsMYPVI In Me.profilePVIsDStoUS
            ' pvi.station is used directly as a distance from the ds end, from 0 to ch.length.
            dist = pvi.elevation - myUtility.RoadPtsInterpolate(0, ds, Me.ch.length, us, pvi.station)
            Total = Math.Min(dist, Total)

        Next

        Return Total
    End Function
    Public Function usPointCommon(ByVal aline As clsAutocadLine) As Boolean
        ' When the given pit coincides with either end of aline, the pipe's other pit moves to the
        ' opposite end of the line. The return value tells whether any match was found.
        Return Me.pointCommon(Me.us2Pit, aline, False)

    End Function
    Public Function dsPointCommon(ByVal aline As clsAutocadLine) As Boolean
        Return Me.pointCommon(Me.ds1Pit, aline, True)
    End Function
    Public Function pointCommon(ByVal pit As clsDrainPits, ByVal aline As clsAutocadLine, ByVal PITisDS As Boolean) As Boolean
        ' For dsPointCommon, if ds1Pit matches aline's first point, us2Pit is moved to aline's
        ' second point. The roles swap when PITisDS is False.
        If pointTheSame(pit.x, pit.y, aline.x1, aline.y1) Then
            If PITisDS Then
                Me.us2Pit.x = aline.x2
                Me.us2Pit.y = aline.y2
            Else
                Me.ds1Pit.x = aline.x2
                Me.ds1Pit.y = aline.y2
            End If

            Return True
        ElseIf pointTheSame(pit.x, pit.y, aline.x2, aline.y2) Then
            If PITisDS Then
                Me.us2Pit.x = aline.x1
                Me.us2Pit.y = aline.y1
            Else
                Me.ds1Pit.x = aline.x1
                Me.ds1Pit.y = aline.y1
            End If

            Return True
        Else
            Return False

        End If

    End Function
    Public Sub createProfile()
        Dim recompute As Boolean = False
        If Me.locationModifed > Me.profileDateTime Then
            recompute = True
        Else
            If Me.profilePVIsDStoUS.Count = 0 Then
                recompute = True
            End If
        End If

        ' Design surface first, then existing, each only when its combo text is non-blank.
        Dim myList As List(Of String) = New List(Of String)
        If Trim(Me.network.cboDesignSurface.text) <> "" Then
            myList.Add(Me.network.cboDesignSurface.text)
        End If
        If Trim(Me.network.cboExistingSUrface.text) <> "" Then
            myList.Add(Me.network.cboExistingSUrface.text)
        End If

        Dim profa As clsMyProfile = New clsMyProfile
        ' The profile is sampled along the alignment, so createalignment must already have run.
        ' The new list replaces the old one and the timestamp is updated.
        profa.computeProfile(Me.alignment, myList)

        Me.profilePVIsDStoUS = profa.PVIs
        Me.profileDateTime = Date.Now

    End Sub
    ''' <summary>
    ''' Works like createProfile with caller-chosen surfaces, but returns the points without storing
    ''' them.
    ''' </summary>
    Public Function computeProfile(ByVal surfaces As List(Of String)) As List(Of clsMYPVI)
        Dim aprofile As clsMyProfile = New clsMyProfile
        aprofile.computeProfile(Me.alignment, surfaces)

        Return aprofile.PVIs
    End Function
    Public Sub createalignment()
        Dim flag As Integer
        ' Only line entities get an alignment. For other entity types, alignment and ch.length
        ' stay as they were.
        If Me.autocadData.entitytype = modEnums.pipesEnumNewEntities.line Then

            Me.alignment = New clsMyAlignment(False)
            ' The first intersection point is the ds pit, so stations grow from the ds end,
            ' matching how profile and level methods measure distance.
            Me.alignment.addHorizIP(Me.ds1Pit.x, Me.ds1Pit.y, 0, 0, 0, modEnums.prologation.noZ)

            Me.alignment.addHorizIP(Me.us2Pit.x, Me.us2Pit.y, 0, 0, 0, modEnums.prologation.noZ)


            Me.alignment.makeAlign(flag)
            Me.alignment.expandAlign()
            ' Chainage length becomes the alignment's ending station.
            Me.ch.length = Me.alignment.endingStation

        End If


    End Sub
    Public Function getMathSlope() As Double


        ' Signed slope, positive when the upstream invert is higher: ds 10 and us 10.5 over 50
        ' gives 0.01.
        Return (Me.us2PipeLevels.InvertLevel - Me.ds1PipeLevels.InvertLevel) / Me.ch.length

    End Function
    Public Sub pitSwap()
        Dim holdPit As clsDrainPits
        holdPit = Me.ds1Pit
        Me.ds1Pit = Me.us2Pit
        ' Only the pit references move. The level objects, profile and alignment stay as they are.
        ' PitsReversed toggles, so two swaps return it to its first value.
        Me.us2Pit = holdPit
        Me.PitsReversed = Not Me.PitsReversed
    End Sub
    Public Sub makeString(ByVal output As List(Of String))

        Dim sb As New Text.StringBuilder
        sb.Append(modEnums.networkTypes.pipe)
        sb.Append("-")
        sb.Append(Me.globalPipeID)
        sb.Append("/*\")

        appendItem(sb, Me.globalPipeID)
        appendItem(sb, Me.autocadData.entityHandle)
        appendItem(sb, Me.pipeNameLABEL)
        appendItem(sb, Me.pipeFamily)
        appendItem(sb, Me.pipeSize)
        appendItem(sb, Me.ds1Pit.globalPitID)
        appendItem(sb, Me.us2Pit.globalPitID)

        ' Fields 7 and 8 are written as zeros, and breakStringEnumPipe skips them when reading.
        appendItem(sb, 0)
        appendItem(sb, 0)
        ' G17 writes doubles with enough digits to read back the same value.
        appendItem(sb, Me.ch.length.ToString("G17"))
        appendItem(sb, Me.flows.flow.ToString("G17"))
        appendItem(sb, Me.ds1PipeLevels.invertLevel.ToString("G17"))
        appendItem(sb, Me.us2PipeLevels.invertLevel.ToString("G17"))
        appendItem(sb, Me.autocadData.entitytype)
        appendItem(sb, Me.ds1PipeLevels.sumpDepth.ToString("G17"))
        appendItem(sb, Me.us2PipeLevels.sumpDepth.ToString("G17"))
        appendItem(sb, Me.profileSurface)
        appendItem(sb, Me.ds1PipeLevels.lock)
        appendItem(sb, Me.us2PipeLevels.lock)
        appendItem(sb, Me.isEPANet)
        output.Add(sb.ToString)
    End Sub
    Public Sub makeAlignmentSTring(ByVal output As List(Of String))

        Dim sb As New Text.StringBuilder
        sb.Append(modEnums.alignmentsType.alignment)
        sb.Append("-")
        sb.Append(Me.globalPipeID)
        sb.Append("/*\")
        sb.Append(Me.globalPipeID)
        ' "\G#@" separates the header from the alignment text; breakALignmentString splits on it
        ' and reads only the part after it.
        sb.Append("\G#@")
        sb.Append(Me.alignment.makePipeString)

        output.Add(sb.ToString)
    End Sub
    Public Function usProfileLevel() As Double

        ' Level of the last profile point (the us end), or 0 when there is no profile.
        If Me.profilePVIsDStoUS.Count = 0 Then
            Return 0
        End If
        Dim s As Integer = Me.profilePVIsDStoUS.Count - 1

        Return Me.profilePVIsDStoUS(s).elevation
    End Function
    Public Function dsProfileLevel() As Double

        ' Level of the first profile point (the ds end), or 0 when there is no profile.
        If Me.profilePVIsDStoUS.Count = 0 Then
            Return 0
        End If

        Return Me.profilePVIsDStoUS(0).elevation
    End Function
    Public Function initialPipeGradingBranching(ByVal incoming As clsDrainNodePipes, ByVal usePipeGradeAsMinimum As Boolean)
        Dim incominglevel As Double

        If incoming Is Nothing Then
            ' Without an incoming node the limit is 1E+30, so Math.Min below always picks the
            ' profile-based level.
            incominglevel = 1.0E+30
        Else
            incominglevel = incoming.minimumlevel()
        End If
        Dim cover As Double = Me.network.txtdMinDropm.Value
        ' Total depth from the ground to the invert, made of cover, top wall thickness and
        ' internal diameter.
        Dim pipediameter As Double = Me.actualPipe.cover5 + Me.actualPipe.topwallthicknessD + Me.actualPipe.internalDiameter3
        Dim pipeinvert As Double

        ' The upstream invert is the lower of the incoming node's level and the ground minus the
        ' total depth, then lowered further by the network's minimum drop.
        pipeinvert = Math.Min(incominglevel, Me.usProfileLevel - pipediameter)

        Me.us2PipeLevels.InvertLevel = pipeinvert - cover

        Me.ds1PipeLevels.InvertLevel = Me.dsProfileLevel - pipediameter
        Dim minimumslope As Double

        If usePipeGradeAsMinimum Then
            minimumslope = Me.actualPipe.minimumslope11
        Else
            minimumslope = Me.actualPipe.minimumslope11
        End If
        ' A network percentage can only raise the minimum slope: entering 0.5 gives 0.005, used if
        ' larger than the pipe's own minimum.
        If Trim(Me.network.txtdMinimumSlopePercen.text) <> "" Then
            minimumslope = Math.Max(minimumslope, myUVal(Me.network.txtdMinimumSlopePercen.text) / 100)
        End If
        Dim ftemp = Me.dsLevelFUN(Me.us2PipeLevels.InvertLevel, minimumslope)

        ' The ds invert is lowered when the minimum slope from the us invert needs it deeper. A us
        ' invert of 10, slope 0.01 and length 50 need 9.5, so a ground-based ds invert of 9.8
        ' becomes 9.5.
        If ftemp < Me.ds1PipeLevels.InvertLevel Then

            Me.ds1PipeLevels.InvertLevel = ftemp

        End If

        Dim distancetosurface = Me.distanceToSurfaceFromPipeLevelPlusCover(Me.ds1PipeLevels.TopLevel, Me.us2PipeLevels.TopLevel, Me.actualPipe.cover5)

        ' A negative value is the worst shortfall of cover along the profile. Adding it to both
        ' inverts lowers the whole pipe by that amount and keeps the grade.
        If (distancetosurface < 0) Then

            With Me.ds1PipeLevels: .InvertLevel += distancetosurface: End With


            With Me.us2PipeLevels: .InvertLevel += distancetosurface: End With

            distancetosurface = Me.distanceToSurfaceFromPipeLevelPlusCover(Me.ds1PipeLevels.TopLevel, Me.us2PipeLevels.TopLevel, Me.actualPipe.cover5)
        End If
    End Function
    Public Function dsLevelFUN(ByVal startLevel As Double, ByVal slope As Double) As Double
        ' Goes down from startLevel by slope times length: 10 - 0.01 * 50 = 9.5.
        Dim dsLevel As Double = startLevel - slope * Me.ch.length

        Return dsLevel
    End Function
    Public Function distanceToSurfaceFromPipeLevelPlusCover(ByVal y1 As Double, ByVal y2 As Double, ByVal cover As Double) As Double
        Dim m As Double
        Dim c As Double
        ' The straight line from (0, y1) to (ch.length, y2) gives the pipe level at each profile
        ' station.
        myUtility.createLineEquation(0, y1, Me.ch.length, y2, m, c)
        Dim mincover = 1.0E+30
        Dim tempcover As Double
        Dim level As Double
        For Each pvi As clsMYPVI In Me.profilePVIsDStoUS
            ' With top levels 9 and 8 over 100, a station at 50 sits at 8.5. Adding cover 0.6
            ' gives 9.1, so ground at 9.2 leaves 0.1. The smallest such margin is returned, and an
            ' empty profile returns 1E+30.
            level = m * pvi.station + c + cover
            tempcover = pvi.elevation - level

            mincover = Math.Min(mincover, tempcover)

        Next
        Return mincover
    End Function
    Public Sub computecover(ByVal y1 As Double, ByVal y2 As Double, ByRef mincover As Double, ByRef maxcover As Double)
        Dim m As Double
        Dim c As Double
        myUtility.createLineEquation(0, y1, Me.ch.length, y2, m, c)
        ' With no profile points, the starting values 1E+30 and -1E+30 come back unchanged.
        mincover = 1.0E+30
        maxcover = -1.0E+30
        Dim tempcover As Double
        Dim level As Double
        For Each pvi As clsMYPVI In Me.profilePVIsDStoUS
            level = m * pvi.station + c
            tempcover = pvi.elevation - level

            mincover = Math.Min(mincover, tempcover)

            maxcover = Math.Max(maxcover, tempcover)

        Next

    End Sub
    Public Sub breakALignmentString(ByVal data As String)
        Dim s() As String = Split(data, "\G#@")


        ' Each piece between "\#@" markers is one alignment item; blank pieces are skipped. Input
        ' without the "\G#@" marker fails on s(1).
        Dim t() As String = Split(s(1), "\#@")
        Me.alignment = New clsMyAlignment(False)
        For Each s1 As String In t
            If Trim(s1) <> "" Then

                Me.alignment.breakString(s1)
            End If
        Next
        Dim flag As Integer
        Me.alignment.makeAlign(flag)

        Me.alignment.expandAlign()
    End Sub
    Public Sub breakStringEnumPipe(ByVal data As String)

        Dim s() As String
        s = Split(data, "|")
        Me.globalPipeID = Val(s(0))
        Me.autocadData.entityHandle = s(1)
        Me.pipeNameLABEL = s(2)
        Me.pipeFamily = s(3)
        Me.pipeSize = s(4)
        ' Pipe type resolves the same way as in the family/size constructor, including the
        ' getAnyPipe fallback.
        Me.actualPipe = drawingData.pipeTables.returnactualPipe(Me.pipeFamily, Me.pipeSize)
        If Me.actualPipe Is Nothing Then

            drawingData.pipeTables.getAnyPipe(Me)
        End If
        ' Pits are looked up by number in Me.network, so the network's pits must be loaded before
        ' pipes are read.
        Me.ds1Pit = Me.network.pitListByNumber(Val(s(5)))
        Me.us2Pit = Me.network.pitListByNumber(Val(s(6)))

        Me.ch.length = myUVal(s(9))
        Me.flows.flow = myUVal(s(10))


        Me.ds1PipeLevels.invertLevel = myUVal(s(11))

        Me.us2PipeLevels.invertLevel = myUVal(s(12))
        Me.autocadData.entitytype = Val(s(13))
        ' From here on, errors are ignored, so a shorter record missing the trailing fields leaves
        ' those members as they were. Errors in the earlier fields still raise.
        On Error Resume Next
        Me.ds1PipeLevels.sumpDepth = myUVal(s(14))
        Me.us2PipeLevels.sumpDepth = myUVal(s(15))
        Me.profileSurface = s(16)
        Me.ds1PipeLevels.lock = Val(s(17))
        Me.us2PipeLevels.lock = Val(s(18))
        Me.isEPANet = s(19)
    End Sub
    Public Sub New(ByVal dPipeFamily As String, ByVal dPipeType As String)
        ' Chaining to the parameterless constructor creates every sub-object before the pipe type
        ' is looked up.
        Me.New()
        Me.pipeFamily = dPipeFamily
        Me.pipeSize = dPipeType
        Me.actualPipe = drawingData.pipeTables.returnactualPipe(Me.pipeFamily, Me.pipeSize)
        If Me.actualPipe Is Nothing Then

            drawingData.pipeTables.getAnyPipe(Me)
        End If

    End Sub


    Public Sub updateMergePit(ByVal oldpit As clsDrainPits, ByVal newpit As clsDrainPits)
        ' Replaces the ds pit when its ID matches oldpit; otherwise the us pit is replaced, even
        ' when neither end matches.
        If Me.ds1Pit.globalPitID = oldpit.globalPitID Then
            Me.ds1Pit = newpit
        Else
            Me.us2Pit = newpit
        End If
    End Sub
    Public Function pitMatch(ByVal checkPipe As clsDrainPipes) As Boolean
        ' True when any end of either pipe shares a globalPitID with any end of the other. Falling
        ' off the end returns the Boolean default, False.
        If checkPipe.ds1Pit.globalPitID = Me.ds1Pit.globalPitID Then
            Return True
        End If
        If checkPipe.ds1Pit.globalPitID = Me.us2Pit.globalPitID Then
            Return True
        End If
        If checkPipe.us2Pit.globalPitID = Me.ds1Pit.globalPitID Then
            Return True
        End If
        If checkPipe.us2Pit.globalPitID = Me.us2Pit.globalPitID Then
            Return True
        End If

    End Function


    Public Sub New()
        Me.ds1Pit = New clsDrainPits
        Me.us2Pit = New clsDrainPits
        Me.ds1PipeLevels = New clsLevelsPIPE
        Me.us2PipeLevels = New clsLevelsPIPE
        Me.dsPlotData = New clsLevelsPIPE
        Me.usPlotData = New clsLevelsPIPE
        ' Level, plot, flow and hydraulic child objects all get a back reference to this pipe.
        Me.ds1PipeLevels.pipe = Me
        Me.us2PipeLevels.pipe = Me
        Me.dsPlotData.pipe = Me
        Me.usPlotData.pipe = Me
        Me.ch = New clsPipeChainages
        Me.flows = New clsPipeFlows
        Me.flows.parent = Me
        Me.PitsReversed = False

        Me.profilePVIsDStoUS = New List(Of clsMYPVI)
        Me.otherpipes = New List(Of clsDrainPipes)
        Me.autocadData = New clsLinePipe

        Me.epaNETPump = New clsEPAPump0
        Me.epaNETPump.pipe = Me
        Me.epanetValve = New clsEPAValve0
        Me.epanetValve.pipe = Me
        Me.epanetPipe = New clsEPANetPipe
        Me.epanetPipe.pipe = Me
        Me.numberOfPipes = 1
        ' A fresh network object is created, so members that reach Me.network have an object from
        ' construction on.
        Me.network = New clsDrainNetwork1
    End Sub
    Public Sub highlowProfile(ByVal fromChainage As Double, ByVal firstchainage As Double, ByVal secondchainage As Double, ByVal maxmin As clsMaxMinXY)
        ' Both chainages are shifted onto profile stations the same way as in interpolateProfile.
        Dim oneMainT As Double = firstchainage - fromChainage + profilePVIsDStoUS(0).station
        Dim twoMainT As Double = secondchainage - fromChainage + profilePVIsDStoUS(0).station
        For i As Integer = 0 To Me.lastProfileEntry()
            If inBetweenWithTolerance(profilePVIsDStoUS(i).station, oneMainT, twoMainT, 0.001) Then

                ' Every point is recorded at x = fromChainage, so only the vertical extent
                ' reflects the profile.
                maxmin.checkPt(fromChainage, profilePVIsDStoUS(i).elevation)
            End If
        Next
    End Sub

    Public Sub drawConnect(ByVal eyeShWR As torriRia.clsEyeShotWrapper)
    End Sub
    Public Sub computeForeignElevations()
        If Me.otherpipes Is Nothing Then
            Exit Sub
        End If
        Dim fpipe As clsDrainPipes
        For Each op As clsDrainPipes In Me.otherpipes
            ' Levels are written onto the copy held in otherpipes and read from the foreign pipe
            ' it stands for.
            fpipe = op.projections.foreignPipe
            Select Case op.projections.projectionsType
                Case modEnums.pipeClash.intersect
                    ' A crossing has a single distance on the foreign pipe, so both ends get the
                    ' same invert.
                    op.ds1PipeLevels.InvertLevel = fpipe.interpolateInvertLevelFromDS(op.projections.dsPitDistanceForeignPipe2)
                    op.us2PipeLevels.InvertLevel = op.ds1PipeLevels.InvertLevel

                Case modEnums.pipeClash.projection
                    ' A projection maps each end to its own distance on the foreign pipe. Other
                    ' clash types leave levels untouched.
                    op.ds1PipeLevels.InvertLevel = fpipe.interpolateInvertLevelFromDS(op.projections.projDist1OnForeign10)
                    op.us2PipeLevels.InvertLevel = fpipe.interpolateInvertLevelFromDS(op.projections.projDist2OnForeign11)
            End Select

        Next
    End Sub
    Public Function distancefromds(ByVal pt As Teigha.Geometry.Point3d) As Double
        Dim bearing As Double = Me.pipeBearingDStoUS
        Dim dist1, dist2 As Double
        ' Splits the point's offset from the ds pit into along-pipe and across-pipe parts and
        ' returns only the along part.
        myUtility.sPBUpAlong(bearing, Me.ds1Pit.x, Me.ds1Pit.y, pt.X, pt.Y, dist1, dist2)
        Return dist1

    End Function
    Public Function distancefromds(ByVal pt As clsDrainPits) As Double
        Dim bearing As Double = Me.pipeBearingDStoUS
        Dim dist1, dist2 As Double
        myUtility.sPBUpAlong(bearing, Me.ds1Pit.x, Me.ds1Pit.y, pt.x, pt.y, dist1, dist2)
        Return dist1

    End Function
    Public Function pipeBearingDStoUS() As Double
        Return myUtility.calcbearing(Me.ds1Pit.x, Me.ds1Pit.y, Me.us2Pit.x, Me.us2Pit.y)

    End Function
    Public Sub pointOnPipe(ByVal distance As Double, ByRef x As Double, ByRef y As Double)
        Dim bearing As Double = Me.pipeBearingDStoUS

        ' No clamping is done, so distances beyond ch.length or below zero give points on the
        ' extended line.
        myUtility.sPBBandD(Me.ds1Pit.x, Me.ds1Pit.y, bearing, distance, x, y)
    End Sub
    Public Function isOnPipe(ByVal x As Double, ByVal y As Double, ByVal pipebearing As Double, ByVal tolerance As Double, ByRef distup As Double) As Boolean
        Dim distoffLine As Double
        ' distup is passed back even when the result is False. The bearing is the one supplied by
        ' the caller, not recomputed from the pits.
        myUtility.sPBUpAlong(pipebearing, Me.ds1Pit.x, Me.ds1Pit.y, x, y, distup, distoffLine)
        ' Both the along-pipe range 0 to ch.length and the sideways offset are checked against the
        ' same tolerance.
        If inBetweenWithTolerance(distup, 0, Me.ch.length, tolerance) Then
            If Math.Abs(distoffLine) < tolerance Then
                Return True
            End If
        End If
        Return False
    End Function
    Public Function projectedwidth(ByVal x5 As Double, ByVal y5 As Double, ByVal currentBearing As Double, ByVal otherbearing As Double, ByVal radius As Double) As Double
        Dim x1, y1 As Double
        ' Steps radius square to the other pipe's bearing, then measures how far that step runs
        ' along the current bearing. Equal bearings give 0, and bearings a quarter turn apart give
        ' the full radius.
        myUtility.sPBBandD(x5, y5, otherbearing + 1.570796326794895, radius, x1, y1)
        Dim dup, doff As Double
        myUtility.sPBUpAlong(currentBearing, x5, y5, x1, y1, dup, doff)
        Return (Math.Abs(dup))
    End Function

End Class

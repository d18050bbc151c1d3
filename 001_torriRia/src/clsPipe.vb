Imports csdControls
Imports devDept.Eyeshot
Imports devDept.Geometry

''' <summary>
''' Wraps one csdpipe for long-section work, mapping its ds1/us2 ends onto section
''' downstream/upstream according to direction.
''' </summary>
Public Class clsPipe
    Public dsChainage As Double
    Public usChainage As Double
    ' these repleace the defult ardPipe stuff and gets set up to show the most recent one
    ' we know about in the area
    Public surface As New List(Of clsXYPoint)
    Public isCurrentPipe As Boolean
    Public WithEvents csdpipe As clsDrainPipes

    Public Event csdPipeModified(ByVal source As String, ByVal pipe As clsPipe)

    ''' <summary>
    ''' Only 1 and -1 are handled. With 1, section downstream is ds1 and ds1Pit. With -1 the ends
    ''' swap, so downstream is us2 and us2Pit. Any other value matches no Case.
    ''' </summary>
    Public direction As Integer
    Public vgeGUID As String

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Returns the last surface point's level, which after setupfromcsd is the upstream end.
    ''' Returns 0 when the surface is empty.
    ''' </summary>
    Public Function usProfileLevel() As Double
        If surface.Count = 0 Then Return 0

        Dim maxpoint As Integer = surface.Count - 1
        Return surface.Item(maxpoint).y
    End Function

    ''' <summary>
    ''' Returns the first surface point's level, the downstream end. Returns 0 when the surface is
    ''' empty.
    ''' </summary>
    Public Function dsProfileLevel() As Double
        If surface.Count = 0 Then Return 0
        Return surface.Item(0).y
    End Function
    ''' <summary>
    ''' Only dsInvert and usInvert are checked, against the lock of the end that direction maps to.
    ''' </summary>
    Public Function isPitLocked(ByVal location As modenumsVGE.pipelevellocations)
        With csdpipe
            Select Case location
                Case modenumsVGE.pipelevellocations.dsInvert
                    Select Case direction
                        Case -1
                            If csdpipe.us2PipeLevels.lock = modEnums.pipelock.HardLock Then
                                Return True
                            Else
                                Return False
                            End If
                        Case 1
                            If csdpipe.ds1PipeLevels.lock = modEnums.pipelock.HardLock Then
                                Return True
                            Else
                                Return False
                            End If
                    End Select

                Case modenumsVGE.pipelevellocations.usInvert
                    Select Case direction
                        Case -1
                            If csdpipe.ds1PipeLevels.lock = modEnums.pipelock.HardLock Then
                                Return True
                            Else
                                Return False
                            End If
                        Case 1
                            If csdpipe.us2PipeLevels.lock = modEnums.pipelock.HardLock Then
                                Return True
                            Else
                                Return False
                            End If
                    End Select

            End Select
            ' Other locations, or a direction other than 1 or -1, return Nothing rather than True
            ' or False.
            Return Nothing

        End With
    End Function
    ''' <summary>
    ''' These setters write through to the csdpipe end that direction maps to. A direction other
    ''' than 1 or -1 writes nothing.
    ''' </summary>
    Public WriteOnly Property forceUSInvert
        Set(value)
            With csdpipe

                Select Case direction
                    Case -1
                        .ds1PipeLevels.forceInvertlevel = value
                    Case 1
                        .us2PipeLevels.forceInvertlevel = value
                End Select

            End With
        End Set
    End Property
    Public WriteOnly Property forceUSObvert
        Set(value)
            With csdpipe
                Select Case direction
                    Case -1
                        .ds1PipeLevels.forceObvertLevel = value
                    Case 1
                        .us2PipeLevels.forceObvertLevel = value
                End Select

            End With
        End Set
    End Property
    Public WriteOnly Property forceUSTop
        Set(value)
            With csdpipe
                Select Case direction
                    Case -1
                        .ds1PipeLevels.forceTopLevel = value
                    Case 1
                        .us2PipeLevels.forceTopLevel = value
                End Select

            End With
        End Set
    End Property
    ''' <summary>
    ''' Downstream maps to us2 when direction is -1, the reverse of the upstream setters above.
    ''' </summary>
    Public WriteOnly Property forceDSInvert
        Set(value)
            With csdpipe
                Select Case direction
                    Case -1
                        .us2PipeLevels.forceInvertlevel = value
                    Case 1
                        .ds1PipeLevels.forceInvertlevel = value
                End Select

            End With
        End Set
    End Property

    ''' <summary>
    ''' Returns the global pit ID at the end holding the given level location. With no match it
    ''' returns the Integer default, 0.
    ''' </summary>
    Public Function pitNumber(ByVal location As modenumsVGE.pipelevellocations) As Integer

        With csdpipe
            Select Case location
                Case modenumsVGE.pipelevellocations.dsInvert,
                  modenumsVGE.pipelevellocations.dsObvert,
                  modenumsVGE.pipelevellocations.dsTop,
                  modenumsVGE.pipelevellocations.dsBottom

                    Select Case direction
                        Case -1
                            Return .us2Pit.globalPitID
                        Case 1
                            Return .ds1Pit.globalPitID
                    End Select


                Case modenumsVGE.pipelevellocations.usInvert,
                 modenumsVGE.pipelevellocations.usObvert,
                 modenumsVGE.pipelevellocations.usTop,
                 modenumsVGE.pipelevellocations.usBottom
                    Select Case direction
                        Case -1
                            Return .ds1Pit.globalPitID
                        Case 1
                            Return .us2Pit.globalPitID


                    End Select

            End Select
        End With
    End Function

    ''' <summary>
    ''' Writes the force* level fields. setLevel writes the plain level fields with the same end
    ''' mapping.
    ''' </summary>
    Public Sub FORCELevel(ByVal location As modenumsVGE.pipelevellocations, ByVal level As Double)

        Select Case location
            Case modenumsVGE.pipelevellocations.dsInvert
                Select Case direction
                    Case -1
                        csdpipe.us2PipeLevels.forceInvertlevel = level
                    Case 1
                        csdpipe.ds1PipeLevels.forceInvertlevel = level
                End Select

            Case modenumsVGE.pipelevellocations.dsObvert
                Select Case direction
                    Case -1
                        csdpipe.us2PipeLevels.forceObvertLevel = level
                    Case 1
                        csdpipe.ds1PipeLevels.forceObvertLevel = level


                End Select
            Case modenumsVGE.pipelevellocations.dsTop
                Select Case direction
                    Case -1
                        csdpipe.us2PipeLevels.forceTopLevel = level
                    Case 1
                        csdpipe.ds1PipeLevels.forceTopLevel = level
                End Select

            Case modenumsVGE.pipelevellocations.dsBottom
                Select Case direction
                    Case -1
                        csdpipe.us2PipeLevels.forceBottomLevel = level
                    Case 1
                        csdpipe.ds1PipeLevels.forceBottomLevel = level
                End Select

            Case modenumsVGE.pipelevellocations.usInvert

                Select Case direction
                    Case -1
                        csdpipe.ds1PipeLevels.forceInvertlevel = level
                    Case 1
                        csdpipe.us2PipeLevels.forceInvertlevel = level
                End Select

            Case modenumsVGE.pipelevellocations.usObvert

                Select Case direction
                    Case -1
                        csdpipe.ds1PipeLevels.forceObvertLevel = level
                    Case 1
                        csdpipe.us2PipeLevels.forceObvertLevel = level
                End Select

            Case modenumsVGE.pipelevellocations.usTop
                Select Case direction
                    Case -1
                        csdpipe.ds1PipeLevels.forceTopLevel = level
                    Case 1
                        csdpipe.us2PipeLevels.forceTopLevel = level
                End Select
            Case modenumsVGE.pipelevellocations.usBottom
                Select Case direction
                    Case -1
                        csdpipe.ds1PipeLevels.forceBottomLevel = level
                    Case 1
                        csdpipe.us2PipeLevels.forceBottomLevel = level
                End Select

        End Select
    End Sub
    ''' <summary>
    ''' Uses the same end mapping as FORCELevel, but sets the plain level fields instead.
    ''' </summary>
    Public Sub setLevel(ByVal location As modenumsVGE.pipelevellocations, ByVal level As Double)

        Select Case location
            Case modenumsVGE.pipelevellocations.dsInvert
                Select Case direction
                    Case -1
                        csdpipe.us2PipeLevels.InvertLevel = level
                    Case 1
                        csdpipe.ds1PipeLevels.InvertLevel = level
                End Select

            Case modenumsVGE.pipelevellocations.dsObvert
                Select Case direction
                    Case -1
                        csdpipe.us2PipeLevels.ObvertLevel = level
                    Case 1
                        csdpipe.ds1PipeLevels.ObvertLevel = level

                End Select
            Case modenumsVGE.pipelevellocations.dsTop
                Select Case direction
                    Case -1
                        csdpipe.us2PipeLevels.TopLevel = level
                    Case 1
                        csdpipe.ds1PipeLevels.TopLevel = level

                End Select

            Case modenumsVGE.pipelevellocations.dsBottom
                Select Case direction
                    Case -1
                        csdpipe.us2PipeLevels.BottomLevel = level
                    Case 1
                        csdpipe.ds1PipeLevels.BottomLevel = level
                End Select
            Case modenumsVGE.pipelevellocations.usInvert

                Select Case direction
                    Case -1
                        csdpipe.ds1PipeLevels.InvertLevel = level
                    Case 1
                        csdpipe.us2PipeLevels.InvertLevel = level
                End Select

            Case modenumsVGE.pipelevellocations.usObvert

                Select Case direction
                    Case -1
                        csdpipe.ds1PipeLevels.ObvertLevel = level
                    Case 1
                        csdpipe.us2PipeLevels.ObvertLevel = level
                End Select

            Case modenumsVGE.pipelevellocations.usTop
                Select Case direction
                    Case -1
                        csdpipe.ds1PipeLevels.TopLevel = level
                    Case 1
                        csdpipe.us2PipeLevels.TopLevel = level
                End Select
            Case modenumsVGE.pipelevellocations.usBottom
                Select Case direction
                    Case -1
                        csdpipe.ds1PipeLevels.BottomLevel = level
                    Case 1
                        csdpipe.us2PipeLevels.BottomLevel = level
                End Select
        End Select
    End Sub
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' When direction or location matches no Case, the Double default 0 is returned, and the
    ''' warning is disabled for that.
    ''' </summary>
    Public Function getLevel(ByVal location As modenumsVGE.pipelevellocations) As Double

        Select Case location
            Case modenumsVGE.pipelevellocations.dsInvert
                Select Case direction
                    Case -1
                        getLevel = csdpipe.us2PipeLevels.InvertLevel
                    Case 1
                        getLevel = csdpipe.ds1PipeLevels.InvertLevel
                End Select

            Case modenumsVGE.pipelevellocations.dsObvert
                Select Case direction
                    Case -1
                        getLevel = csdpipe.us2PipeLevels.ObvertLevel
                    Case 1
                        getLevel = csdpipe.ds1PipeLevels.ObvertLevel

                End Select
            Case modenumsVGE.pipelevellocations.dsTop
                Select Case direction
                    Case -1
                        getLevel = csdpipe.us2PipeLevels.TopLevel
                    Case 1
                        getLevel = csdpipe.ds1PipeLevels.TopLevel

                End Select

            Case modenumsVGE.pipelevellocations.dsBottom
                Select Case direction
                    Case -1
                        getLevel = csdpipe.us2PipeLevels.BottomLevel
                    Case 1
                        getLevel = csdpipe.ds1PipeLevels.BottomLevel
                End Select

            Case modenumsVGE.pipelevellocations.usInvert

                Select Case direction
                    Case -1
                        getLevel = csdpipe.ds1PipeLevels.InvertLevel
                    Case 1
                        getLevel = csdpipe.us2PipeLevels.InvertLevel
                End Select

            Case modenumsVGE.pipelevellocations.usObvert

                Select Case direction
                    Case -1
                        getLevel = csdpipe.ds1PipeLevels.ObvertLevel
                    Case 1
                        getLevel = csdpipe.us2PipeLevels.ObvertLevel
                End Select

            Case modenumsVGE.pipelevellocations.usTop
                Select Case direction
                    Case -1
                        getLevel = csdpipe.ds1PipeLevels.TopLevel
                    Case 1
                        getLevel = csdpipe.us2PipeLevels.TopLevel
                End Select
            Case modenumsVGE.pipelevellocations.usBottom
                Select Case direction
                    Case -1
                        getLevel = csdpipe.ds1PipeLevels.BottomLevel
                    Case 1
                        getLevel = csdpipe.us2PipeLevels.BottomLevel
                End Select
        End Select
    End Function
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    ''' <summary>
    ''' Rebuilds surface as a new list, so references to the old list are not updated. A direction
    ''' other than 1 or -1 leaves it empty.
    ''' </summary>
    Public Sub setupfromcsd()
        surface = New List(Of clsXYPoint)

        With csdpipe
            Select Case direction
                Case -1
                    ' Direction -1 reads the last PVI for maxch, so it needs at least one PVI.
                    Dim x As Integer = csdpipe.profilePVIsDStoUS.Count - 1
                    Dim maxch As Double = csdpipe.profilePVIsDStoUS.Item(x).station
                    ' Walks the PVIs backwards and measures each one from the far end. Stations 0,
                    ' 10 and 25 give x values 0, 15 and 25, with the elevations reversed to match.
                    ' The downstream end then comes first.
                    For I = csdpipe.profilePVIsDStoUS.Count - 1 To 0 Step -1
                        Dim pt As New clsXYPoint
                        pt.x = maxch - csdpipe.profilePVIsDStoUS.Item(I).station
                        pt.y = csdpipe.profilePVIsDStoUS.Item(I).elevation
                        surface.Add(pt)
                    Next
                Case 1
                    ' Direction 1 keeps the PVI order and stations as they are.
                    For Each currentPvi As clsMYPVI In csdpipe.profilePVIsDStoUS
                        Dim pt As New clsXYPoint
                        pt.x = currentPvi.station
                        pt.y = currentPvi.elevation
                        surface.Add(pt)
                    Next

            End Select

        End With
    End Sub

    ''' <summary>
    ''' usChainage is the start plus the pipe's plan length. The surface is then shifted so its
    ''' first point lands on dsChainage.
    ''' </summary>
    Public Sub adjustChainages(ByVal startCh As Double)
        dsChainage = startCh
        usChainage = startCh + csdpipe.ch.length
        ' An empty surface still gets both chainages set.
        If surface.Count = 0 Then Exit Sub
        ' adjust profile PVIs to fit
        Dim adjust As Double = dsChainage - surface.Item(0).x
        ' If startCh is 100 and the first x is 0, every point moves by +100. Spacing between
        ' points is kept.
        For Each pt As clsXYPoint In surface
            pt.x += adjust
        Next
    End Sub
    ''' <summary>
    ''' Widens minv and maxv in place and never narrows them, so callers must seed them first.
    ''' </summary>
    Public Sub maxminWholePipeXandY(ByVal minv As clsXYPoint, ByVal maxv As clsXYPoint)
        ' used for get max min
        ' checks all values of inverts, pvi's with  it's start and end. Only checks X and Y
        With csdpipe

            ' A pit ID of 0 at either end leaves minv and maxv untouched.
            If .ds1Pit.globalPitID = 0 Or .us2Pit.globalPitID = 0 Then
                ' don't think we should get here - must be missing amy
                Exit Sub
            Else
                Dim mm As New clsMaxMin


                'checks bottom, top  and pvi's as well

                mm.checkxy(dsChainage, getLevel(modenumsVGE.pipelevellocations.dsBottom))
                mm.checkxy(dsChainage, getLevel(modenumsVGE.pipelevellocations.dsTop))
                mm.checkxy(usChainage, getLevel(modenumsVGE.pipelevellocations.usBottom))
                mm.checkxy(usChainage, getLevel(modenumsVGE.pipelevellocations.usTop))
                For Each p As clsXYPoint In surface
                    mm.checkxy(p)
                Next

                ' Merges this pipe's extents into the running totals passed in.
                minv.x = Math.Min(mm.xmin, minv.x)
                minv.y = Math.Min(mm.ymin, minv.y)
                maxv.x = Math.Max(mm.xmax, maxv.x)
                maxv.y = Math.Max(mm.ymax, maxv.y)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Only levels are fed to mm. Chainages of the pipe ends and surface points are never checked.
    ''' </summary>
    Public Sub maxminNoXUseAllData(ByVal minv As clsXYPoint, ByVal maxv As clsXYPoint)
        ' used for get max min - but is also used to get max min value when dealing with a section.
        ' checks all values of inverts, pvi's with  it's start and end. Only checks X and Y
        With csdpipe

            If .ds1Pit.globalPitID = 0 Or .us2Pit.globalPitID = 0 Then
                ' don't think we should get here - must be missing amy
                Exit Sub
            Else
                ' A pit ID of 0 at either end exits before anything is checked.
                Dim mm As New clsMaxMin
                'checks bottom, top  and pvi's only - x values not chjecked
                mm.checky(getLevel(modenumsVGE.pipelevellocations.dsBottom))
                mm.checky(getLevel(modenumsVGE.pipelevellocations.usBottom))
                mm.checky(getLevel(modenumsVGE.pipelevellocations.dsTop))
                mm.checky(getLevel(modenumsVGE.pipelevellocations.usTop))
                For Each p As clsXYPoint In surface
                    mm.checky(p)
                Next
                minv.x = Math.Min(mm.xmin, minv.x)
                minv.y = Math.Min(mm.ymin, minv.y)
                maxv.x = Math.Max(mm.xmax, maxv.x)
                maxv.y = Math.Max(mm.ymax, maxv.y)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Returns False and leaves newlevel unchanged when a pit ID is 0 or the chainage lies more
    ''' than 0.0001 outside dsChainage to usChainage.
    ''' </summary>
    Public Function interpolateBottom(ByVal chainage As Double, ByRef newlevel As Double) As Boolean
        ' note computation always uses the math slope

        'only checks the start and end points which is what we want for most of the main grid
        With csdpipe

            If .ds1Pit.globalPitID = 0 Or .us2Pit.globalPitID = 0 Then

                Return (False)
            End If
            'make sure chainage is further down the pipe than start of pipe and then interpolate
            If chainage < dsChainage - 1 / 10000 Then
                Return False
            Else
                If chainage > usChainage + 1 / 10000 Then
                    Return False
                Else

                    ' Direction flips the slope's sign. With dsBottom 10.0, distance 20, slope
                    ' 0.01 and direction -1, the result is 10 - 0.2 = 9.8.
                    Dim dsDistance As Double = chainage - dsChainage
                    newlevel = getLevel(modenumsVGE.pipelevellocations.dsBottom) +
                        dsDistance * direction * .getMathSlope
                    Return True
                End If
            End If
        End With
    End Function


    ''' <summary>
    ''' Adds actualPipe.totalHeight to the bottom level. If the chainage is out of range it returns
    ''' False without adding anything.
    ''' </summary>
    Public Function interpolateTop(ByVal chainage As Double, ByRef newlevel As Double) As Boolean

        If interpolateBottom(chainage, newlevel) Then

            newlevel += csdpipe.actualPipe.totalHeight
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Reuses y for each interpolation, but each call sets it again before it is used.
    ''' </summary>
    Public Sub pipeMaxMinFromXRange(ByVal minpt As clsXYPoint, ByVal maxpt As clsXYPoint)
        ' interpolates along pipe and finds min and max
        ' from the points in the minpt and maxpt
        ' if these are within the pipe - extract the pipe min and max
        ' critically - the minpt and maxpt need to be updated from the 
        ' main function global min and max before being called.

        With csdpipe

            If .ds1Pit.globalPitID = 0 Or .us2Pit.globalPitID = 0 Then
                Exit Sub
            End If

            Dim y As Double
            ' First the levels are interpolated at both x limits. Then the end levels are added
            ' for any end inside the range. Together these cover a window that cuts into the pipe
            ' at one side only.
            If interpolateBottom(minpt.x, y) Then
                domaxminY(minpt, maxpt, y)
            End If

            If interpolateTop(minpt.x, y) Then
                domaxminY(minpt, maxpt, y)
            End If
            If interpolateBottom(maxpt.x, y) Then
                domaxminY(minpt, maxpt, y)
            End If

            If interpolateTop(maxpt.x, y) Then
                domaxminY(minpt, maxpt, y)
            End If
            ' now checks if the start and end of the pipe fit in the minx and maxx
            ' region. This could didd be down better as above - but it may turn out
            ' that ih the X region cuts into the pipe and covers the start of the pipe
            ' but not the end, the interpolation may not rightly have worked. Will have
            ' to do further testing.

            ' now works in case minpt and maxpt beyond limits of this pipe.

            If inBetweenWithTolerance(dsChainage, minpt.x, maxpt.x, 0.0001) Then
                domaxminY(minpt, maxpt, getLevel(modenumsVGE.pipelevellocations.dsBottom))
                domaxminY(minpt, maxpt, getLevel(modenumsVGE.pipelevellocations.dsTop))
            End If


            If inBetweenWithTolerance(usChainage, minpt.x, maxpt.x, 0.0001) Then
                domaxminY(minpt, maxpt, getLevel(modenumsVGE.pipelevellocations.usBottom))
                domaxminY(minpt, maxpt, getLevel(modenumsVGE.pipelevellocations.usTop))
            End If
        End With
    End Sub
    ''' <summary>
    ''' Uses only the two pit positions, and builds a new clsMaxMinXY on each call.
    ''' </summary>
    Public Function pipeMaxMinXYPlan() As clsMaxMinXY
        ' returns the max min xy of the pipe - only plan view of course - in this is the pit locations
        pipeMaxMinXYPlan = New clsMaxMinXY
        With csdpipe
            pipeMaxMinXYPlan.checkPt(.ds1Pit.x, .ds1Pit.y)
            pipeMaxMinXYPlan.checkPt(.us2Pit.x, .us2Pit.y)
        End With
    End Function
    Public Sub surfaceMaxMin(ByVal minpt As clsXYPoint, ByVal maxpt As clsXYPoint)
        ' works in case minpt and maxpt beyond limits of this pipe.
        ' In this version, the min and max points are not explicitly
        ' checked - only the surface points are interpolated.
        ' this is as we may be doing a defined data profile (set by
        ' specifying the chainage points we want x values for.
        ' consequently we will always interpolate each side of the
        ' surface profile and add this to the maxminrange
        ' Not the neatest code. Note we only do the step if we are sure
        ' the point is in the interval - not the best sort mot,
        ' but does the job.
        ' note the list is sequenced with the ds led furst to us led last,
        ' so a sort through this list should get an orderly result.
        ' The minx maxx values should be set approximately as we are looping
        ' through dsChain to usChain - so result should range.
        ' for section - need to check if furthest most left and furthest
        ' most right points in whole data are in the section range.
        ' that is , the main loop runs from ds surface item to the next up
        ' until they are between - we interpolate and then set - that orders
        ' them as well.
        Dim Y As Double
        ' Runs over consecutive segment pairs. Fewer than two surface points means nothing is
        ' checked.
        For I = 0 To surface.Count - 2
            ' Skipping segments that end before minpt.x, and exiting once a segment starts past
            ' maxpt.x, both rely on surface x values ascending.
            If surface.Item(I + 1).x < minpt.x Then
                Continue For
            ElseIf surface.Item(I).x > maxpt.x Then
                Exit For
            Else

                ' A segment holding a range limit contributes the level interpolated at that
                ' limit. A segment fully inside the range contributes both its end levels.
                If inBetweenWithTolerance(minpt.x, surface.Item(I).x, surface.Item(I + 1).x, 0.0001) Then
                    Y = interpolate(surface.Item(I), surface.Item(I + 1), minpt.x)
                    domaxminY(minpt, maxpt, Y)
                    If inBetweenWithTolerance(maxpt.x, surface.Item(I).x, surface.Item(I + 1).x, 0.0001) Then domaxminY(minpt, maxpt, interpolate(surface.Item(I), surface.Item(I + 1), maxpt.x))
                ElseIf inBetweenWithTolerance(maxpt.x, surface.Item(I).x, surface.Item(I + 1).x, 0.0001) Then
                    Y = interpolate(surface.Item(I), surface.Item(I + 1), maxpt.x)
                    domaxminY(minpt, maxpt, Y)
                Else
                    domaxminY(minpt, maxpt, surface.Item(I).y)
                    domaxminY(minpt, maxpt, surface.Item(I + 1).y)
                End If
            End If
        Next
    End Sub
End Class

' Builds and serves an ordered, 1-based array of horizontal alignment segments (curves, spirals
' and tangents), each holding start and end points, directions at both ends, radius, turning
' sense, station range and an intersection point. Either overload of makeAlignmentSegmentList
' walks the alignment's entities in order. For each entity it reads the data into the shared
' zdat.ardCurve scratch structure, re-reads end coordinates and directions through pointLocation,
' and copies the result into the next array slot. NumberOfElements and returnElement only read the
' array, so they see data only after a list has been made. Option Compare Text makes the Select
' Case on the entity type letters case-insensitive, so "c" is handled like "C".
Option Compare Text

Public Class clsAlignmentSegments
    ''' <summary>
    ''' Segment store. Slot 0 is never filled, so valid entries run from 1 to UBound, and UBound is
    ''' also the segment count.
    ''' </summary>
    Dim alignSeg() As myAlignmentSegmentTYPE
    Const cPI As Double = 3.14159265358979
    ''' <summary>
    ''' Two pi. Below, c2PI / 4 is a quarter turn, about 1.5708 radians.
    ''' </summary>
    Const c2PI As Double = 6.28318530717958#

    Private Sub Class_Initialize_Renamed()
        ' Starts with only the unused slot 0, so NumberOfElements reports 0 until a list is built.
        ReDim alignSeg(0)
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Fills alignSeg from an alignment object. A fresh clsMYAlignments helper queries the object's
    ''' entities by 0-based index. When the object is Nothing, nothing happens and any earlier list
    ''' is kept.
    ''' </summary>
    Public Sub makeAlignmentSegmentList(ByVal ardAlignment As clsMyAlignment)
        ' Populate a list of sequential alignment segments
        Dim nAl As Integer
        Dim loop1 As Integer
        Dim AlType As String
        Dim pos As Integer
        Dim nextelement As Integer

        ' these are read directly from alignment..example treated as global

        Dim bearingIn As Double
        Dim startEasting As Double
        Dim startNorthing As Double
        'Now we get their globals...shortcut
        'values to store in the structure
        Dim lineEasting1 As Double
        Dim lineEasting2 As Double
        Dim lineNorthing1 As Double
        Dim lineNorthing2 As Double


        'on the other end of the last curve
        Dim lineEasting3 As Double
        Dim lineEasting4 As Double
        Dim lineNorthing3 As Double
        Dim lineNorthing4 As Double

        ' subroutine variables
        Dim PiNorthing As Double
        Dim PiEasting As Double
        Dim pi2Easting As Double
        Dim pi2Northing As Double

        Dim alignments As New clsMYAlignments

        If ardAlignment Is Nothing Then Exit Sub

        nAl = alignments.entityCount(ardAlignment)

        ' Raising the count makes the loop ask for one index past the reported count. If
        ' typeEntity throws on that index, the Catch skips it before any slot is added.
        nAl = nAl + 1 'Make sure that all sub elements are there

        ' nextelement restarts at 0 on every call. On the first pass, ReDim Preserve therefore
        ' truncates a list left by an earlier call to a single slot, and later passes rebuild it
        ' from there.
        nextelement = 0 'the array pointer


        For loop1 = 1 To nAl
            ' Any exception ends only the current entity. If it comes before the slot is added,
            ' nothing is stored. If it comes after, the slot keeps whatever fields were already
            ' set and the loop moves on.
            Try
                ' get the type and get other data from alignment
                AlType = alignments.typeEntity(ardAlignment, loop1 - 1)
                ' A slot is added for every entity whose type could be read, including "G" and
                ' unrecognised letters. Those slots get no segment data, so a newly grown slot
                ' stays at its default values.
                nextelement = nextelement + 1
                ReDim Preserve alignSeg(nextelement)
                Dim segStart, segEnd, segRadius As Double, segType As String = ""
                ' Only the ipNumber output is kept from this call. Note that it is given the
                ' 1-based loop1, while the entity calls around it use loop1 - 1.
                ardAlignment.returnSegment(loop1, segStart, segEnd, segRadius, segType, alignSeg(nextelement).ipNumber)
                Select Case AlType
                    ' Both "C" and "A" entities end up with curveType "C".
                    Case "C", "A"
                        ' Fill curve data structures
                        alignments.curveEntity(ardAlignment, loop1 - 1, zdat.ardCurve.radius, zdat.ardCurve.ccwFlag, zdat.ardCurve.CenterEasting, zdat.ardCurve.CenterNorthing, zdat.ardCurve.startEasting, zdat.ardCurve.endEasting, zdat.ardCurve.startNorthing, zdat.ardCurve.endNorthing, zdat.ardCurve.length, zdat.ardCurve.startIngStation, zdat.ardCurve.endingStation, zdat.ardCurve.direction, zdat.ardCurve.delta, zdat.ardCurve.PiEasting, zdat.ardCurve.PiNorthing)
                        'fill the element
                        With alignSeg(nextelement)
                            ' These endpoints from curveEntity are provisional. The pointLocation
                            ' calls below overwrite them with the coordinates at the start and end
                            ' stations at zero offset.
                            .startx = zdat.ardCurve.startEasting
                            .startY = zdat.ardCurve.startNorthing
                            .endX = zdat.ardCurve.endEasting
                            .endY = zdat.ardCurve.endNorthing
                            .radius = zdat.ardCurve.radius
                            .ccwFlag = zdat.ardCurve.ccwFlag
                            .IPx = zdat.ardCurve.PiEasting
                            .IPy = zdat.ardCurve.PiNorthing

                            alignments.pointLocation(ardAlignment, zdat.ardCurve.startIngStation, 0#, startEasting, startNorthing, .bearingIn)
                            ' A quarter turn minus the angle swaps between an angle counted
                            ' counterclockwise from the easting axis and one counted clockwise
                            ' from the northing axis. For example, 0 becomes 1.5708 and 2.0
                            ' becomes about -0.4292; a result can be negative, which is why
                            ' FixBearing follows.
                            .bearingIn = c2PI / 4 - .bearingIn
                            .startx = startEasting
                            .startY = startNorthing
                            'direction at start is bearing
                            FixBearing(.bearingIn)
                            ' startEasting and startNorthing are reused here as scratch for the
                            ' end point.
                            alignments.pointLocation(ardAlignment, zdat.ardCurve.endingStation, 0#, startEasting, startNorthing, .bearingOut)
                            .bearingOut = c2PI / 4 - .bearingOut
                            .endX = startEasting
                            .endY = startNorthing
                            FixBearing(.bearingOut)
                            .curveType = "C"
                            .spiralLength = 0
                            .startChain = zdat.ardCurve.startIngStation
                            .endChain = zdat.ardCurve.endingStation
                            'make sure we did not read a spiral
                            If .endChain = .startChain Then .endChain = zdat.ardCurve.length


                            'test for pi intersection of radial lines
                            lineEasting1 = .startx
                            lineNorthing1 = .startY

                            'Make another point for a line going in the direction of design bearing
                            myUtility.sPBBandD(lineEasting1, lineNorthing1, .bearingIn, 1000, lineEasting2, lineNorthing2)

                            lineEasting3 = .endX
                            lineNorthing3 = .endY
                            'Make another point for a line going in the direction of design bearing
                            myUtility.sPBBandD(lineEasting3, lineNorthing3, .bearingOut, 1000, lineEasting4, lineNorthing4)

                            ' See if there is an intersection of the 2 lines
                            If myUtility.LineIntersectPts(lineEasting1, lineNorthing1, lineEasting2, lineNorthing2, lineEasting3, lineNorthing3, lineEasting4, lineNorthing4, pi2Easting, pi2Northing, True, 0#) Then
                                alignSeg(nextelement).IPx = pi2Easting
                                alignSeg(nextelement).IPy = pi2Northing
                            End If
                        End With

                    Case "S"
                        ' Spiral data also pass through zdat.ardCurve. Unlike curves, the start
                        ' and end points are taken only from pointLocation, and the entity length
                        ' is kept as spiralLength.
                        alignments.spiralEntity(ardAlignment, loop1 - 1, zdat.ardCurve.radius, zdat.ardCurve.ccwFlag, zdat.ardCurve.CenterEasting, zdat.ardCurve.CenterNorthing, zdat.ardCurve.startEasting, zdat.ardCurve.endEasting, zdat.ardCurve.startNorthing, zdat.ardCurve.endNorthing, zdat.ardCurve.length, zdat.ardCurve.startIngStation, zdat.ardCurve.endingStation, zdat.ardCurve.direction, zdat.ardCurve.startCOn, zdat.ardCurve.endCon, zdat.ardCurve.radialDistance, zdat.ardCurve.startDirection, zdat.ardCurve.spiralDirection, zdat.ardCurve.PiEasting, zdat.ardCurve.PiNorthing)

                        With alignSeg(nextelement)
                            .radius = zdat.ardCurve.radius
                            .ccwFlag = zdat.ardCurve.ccwFlag
                            .IPx = zdat.ardCurve.PiEasting
                            .IPy = zdat.ardCurve.PiNorthing

                            alignments.pointLocation(ardAlignment, zdat.ardCurve.startIngStation, 0#, startEasting, startNorthing, .bearingIn)
                            ' Same quarter-turn conversion as for curves, followed by FixBearing.
                            .bearingIn = c2PI / 4 - .bearingIn
                            .startx = startEasting
                            .startY = startNorthing

                            'direction at start is bearing
                            FixBearing(.bearingIn)
                            alignments.pointLocation(ardAlignment, zdat.ardCurve.endingStation, 0#, startEasting, startNorthing, .bearingOut)
                            .bearingOut = c2PI / 4 - .bearingOut
                            .endX = startEasting
                            .endY = startNorthing
                            FixBearing(.bearingOut)
                            .curveType = "S"
                            ' For spirals, spiralLength carries the entity length. Curves and
                            ' tangents store 0 here, so a nonzero value marks a spiral slot.
                            .spiralLength = zdat.ardCurve.length
                            .startChain = zdat.ardCurve.startIngStation

                            .endChain = zdat.ardCurve.endingStation
                            ' spiralDirection is set only for spirals. Other slot types leave it
                            ' at whatever value the slot already held.
                            .spiralDirection = zdat.ardCurve.spiralDirection

                        End With


                    Case "T"
                        ' Tangents have no radius, turning sense or IP, so those fields are
                        ' zeroed. Endpoints and directions come from pointLocation, as for curves.
                        alignments.tangentEntity(ardAlignment, loop1 - 1, zdat.ardCurve.radius, zdat.ardCurve.ccwFlag, zdat.ardCurve.CenterEasting, zdat.ardCurve.CenterNorthing, zdat.ardCurve.startEasting, zdat.ardCurve.endEasting, zdat.ardCurve.startNorthing, zdat.ardCurve.endNorthing, zdat.ardCurve.length, zdat.ardCurve.startIngStation, zdat.ardCurve.endingStation, zdat.ardCurve.direction)
                        'fill the element
                        With alignSeg(nextelement)
                            .startx = zdat.ardCurve.startEasting
                            .startY = zdat.ardCurve.startNorthing
                            .endX = zdat.ardCurve.endEasting
                            .endY = zdat.ardCurve.endNorthing
                            .radius = 0
                            .ccwFlag = False
                            .IPx = 0
                            .IPy = 0

                            alignments.pointLocation(ardAlignment, zdat.ardCurve.startIngStation, 0#, startEasting, startNorthing, .bearingIn)
                            .bearingIn = c2PI / 4 - .bearingIn
                            .startx = startEasting
                            .startY = startNorthing
                            'direction at start is bearing
                            FixBearing(.bearingIn)
                            alignments.pointLocation(ardAlignment, zdat.ardCurve.endingStation, 0#, startEasting, startNorthing, .bearingOut)
                            .bearingOut = c2PI / 4 - .bearingOut
                            .endX = startEasting
                            .endY = startNorthing
                            FixBearing(.bearingOut)
                            .curveType = "T"
                            .spiralLength = 0 'Tangent have no spirals
                            .startChain = zdat.ardCurve.startIngStation
                            .endChain = zdat.ardCurve.endingStation
                        End With


                    ' Vertical curve entities get a slot but no data.
                    Case "G"
                        'testing for intersection of vertical curves is difficult
                        ' so postpone
                End Select
            Catch ex As Exception
                'just ignore any errors. this may get the for option 0 set as the total length
            End Try 'error trap
        Next loop1
    End Sub
    ''' <summary>
    ''' Same build as the overload above, except the alignment is looked up by name in the shared
    ''' myalign collection and addressed by its position. This overload does not fill ipNumber.
    ''' </summary>
    Public Sub makeAlignmentSegmentList(ByRef name As String)
        ' Populate a list of sequential alignment segments
        Dim nAl As Integer
        Dim loop1 As Integer
        Dim AlType As String
        Dim pos As Integer
        Dim nextelement As Integer

        ' these are read directly from alignment..example treated as global

        Dim bearingIn As Double
        Dim startEasting As Double
        Dim startNorthing As Double
        'Now we get their globals...shortcut
        'values to store in the structure
        Dim lineEasting1 As Double
        Dim lineEasting2 As Double
        Dim lineNorthing1 As Double
        Dim lineNorthing2 As Double

        'on the other end of the last curve
        Dim lineEasting3 As Double
        Dim lineEasting4 As Double
        Dim lineNorthing3 As Double
        Dim lineNorthing4 As Double

        ' subroutine variables
        Dim PiNorthing As Double
        Dim PiEasting As Double
        Dim pi2Easting As Double
        Dim pi2Northing As Double

        pos = myalign.findAlignment(name)

        ' A position of 0 is treated as no alignment, and the existing list is left unchanged.
        If pos = 0 Then Exit Sub

        nAl = myalign.entityCount(pos)

        ' As in the other overload, this asks for one index past the count, and a failing read is
        ' dropped by the Catch.
        nAl = nAl + 1 'Make sure that all sub elements are there

        ' Restarting at 0 lets the first ReDim Preserve trim any list from an earlier call.
        nextelement = 0 'the array pointer


        For loop1 = 1 To nAl
            Try
                ' get the type and get other data from alignment

                AlType = myalign.typeEntity(pos, loop1 - 1)
                ' Every type that could be read gets a slot, including "G" and unknown letters.
                nextelement = nextelement + 1
                ReDim Preserve alignSeg(nextelement)
                Select Case AlType
                    Case "C", "A"
                        ' Fill curve data structures
                        myalign.curveEntity(pos, loop1 - 1, zdat.ardCurve.radius, zdat.ardCurve.ccwFlag, zdat.ardCurve.CenterEasting, zdat.ardCurve.CenterNorthing, zdat.ardCurve.startEasting, zdat.ardCurve.endEasting, zdat.ardCurve.startNorthing, zdat.ardCurve.endNorthing, zdat.ardCurve.length, zdat.ardCurve.startIngStation, zdat.ardCurve.endingStation, zdat.ardCurve.direction, zdat.ardCurve.delta, zdat.ardCurve.PiEasting, zdat.ardCurve.PiNorthing)
                        'fill the element
                        With alignSeg(nextelement)
                            ' These values are provisional. pointLocation below replaces the
                            ' endpoints with positions at the start and end stations.
                            .startx = zdat.ardCurve.startEasting
                            .startY = zdat.ardCurve.startNorthing
                            .endX = zdat.ardCurve.endEasting
                            .endY = zdat.ardCurve.endNorthing
                            .radius = zdat.ardCurve.radius
                            .ccwFlag = zdat.ardCurve.ccwFlag
                            .IPx = zdat.ardCurve.PiEasting
                            .IPy = zdat.ardCurve.PiNorthing

                            myalign.pointLocation(pos, zdat.ardCurve.startIngStation, 0#, startEasting, startNorthing, .bearingIn)
                            ' Quarter turn minus the returned angle, then FixBearing. For example,
                            ' an angle of 1.5708 becomes 0.
                            .bearingIn = c2PI / 4 - .bearingIn
                            .startx = startEasting
                            .startY = startNorthing
                            'direction at start is bearing
                            FixBearing(.bearingIn)
                            myalign.pointLocation(pos, zdat.ardCurve.endingStation, 0#, startEasting, startNorthing, .bearingOut)
                            .bearingOut = c2PI / 4 - .bearingOut
                            .endX = startEasting
                            .endY = startNorthing
                            FixBearing(.bearingOut)
                            .curveType = "C"
                            .spiralLength = 0
                            .startChain = zdat.ardCurve.startIngStation
                            .endChain = zdat.ardCurve.endingStation
                            'make sure we did not read a spiral
                            If .endChain = .startChain Then
                                If zdat.ardCurve.length > 0.001 Then
                                    .endChain = zdat.ardCurve.length
                                End If
                            End If

                            'test for pi intersection of radial lines
                            lineEasting1 = .startx
                            lineNorthing1 = .startY

                            'Make another point for a line going in the direction of design bearing
                            myUtility.sPBBandD(lineEasting1, lineNorthing1, .bearingIn, 1000, lineEasting2, lineNorthing2)

                            lineEasting3 = .endX
                            lineNorthing3 = .endY
                            'Make another point for a line going in the direction of design bearing
                            myUtility.sPBBandD(lineEasting3, lineNorthing3, .bearingOut, 1000, lineEasting4, lineNorthing4)

                            ' See if there is an intersection of the 2 lines
                            If myUtility.LineIntersectPts(lineEasting1, lineNorthing1, lineEasting2, lineNorthing2, lineEasting3, lineNorthing3, lineEasting4, lineNorthing4, pi2Easting, pi2Northing, True, 0#) Then
                                alignSeg(nextelement).IPx = pi2Easting
                                alignSeg(nextelement).IPy = pi2Northing
                            End If
                        End With

                    Case "S"
                        ' Spiral endpoints come only from pointLocation, and the entity length is
                        ' stored as spiralLength.
                        myalign.spiralEntity(pos, loop1 - 1, zdat.ardCurve.radius, zdat.ardCurve.ccwFlag, zdat.ardCurve.CenterEasting, zdat.ardCurve.CenterNorthing, zdat.ardCurve.startEasting, zdat.ardCurve.endEasting, zdat.ardCurve.startNorthing, zdat.ardCurve.endNorthing, zdat.ardCurve.length, zdat.ardCurve.startIngStation, zdat.ardCurve.endingStation, zdat.ardCurve.direction, zdat.ardCurve.startCOn, zdat.ardCurve.endCon, zdat.ardCurve.radialDistance, zdat.ardCurve.startDirection, zdat.ardCurve.spiralDirection, zdat.ardCurve.PiEasting, zdat.ardCurve.PiNorthing)

                        With alignSeg(nextelement)
                            .radius = zdat.ardCurve.radius
                            .ccwFlag = zdat.ardCurve.ccwFlag
                            .IPx = zdat.ardCurve.PiEasting
                            .IPy = zdat.ardCurve.PiNorthing

                            myalign.pointLocation(pos, zdat.ardCurve.startIngStation, 0#, startEasting, startNorthing, .bearingIn)
                            .bearingIn = c2PI / 4 - .bearingIn
                            .startx = startEasting
                            .startY = startNorthing

                            'direction at start is bearing
                            FixBearing(.bearingIn)
                            myalign.pointLocation(pos, zdat.ardCurve.endingStation, 0#, startEasting, startNorthing, .bearingOut)
                            .bearingOut = c2PI / 4 - .bearingOut
                            .endX = startEasting
                            .endY = startNorthing
                            FixBearing(.bearingOut)
                            .curveType = "S"
                            ' A nonzero spiralLength distinguishes spiral slots, since curves and
                            ' tangents store 0.
                            .spiralLength = zdat.ardCurve.length
                            .startChain = zdat.ardCurve.startIngStation

                            .endChain = zdat.ardCurve.endingStation
                            .spiralDirection = zdat.ardCurve.spiralDirection
                        End With


                    Case "T"
                        ' Tangents store zero radius, a False turning sense and a zero IP. Their
                        ' endpoints and directions come from pointLocation.
                        myalign.tangentEntity(pos, loop1 - 1, zdat.ardCurve.radius, zdat.ardCurve.ccwFlag, zdat.ardCurve.CenterEasting, zdat.ardCurve.CenterNorthing, zdat.ardCurve.startEasting, zdat.ardCurve.endEasting, zdat.ardCurve.startNorthing, zdat.ardCurve.endNorthing, zdat.ardCurve.length, zdat.ardCurve.startIngStation, zdat.ardCurve.endingStation, zdat.ardCurve.direction)
                        'fill the element
                        With alignSeg(nextelement)
                            .startx = zdat.ardCurve.startEasting
                            .startY = zdat.ardCurve.startNorthing
                            .endX = zdat.ardCurve.endEasting
                            .endY = zdat.ardCurve.endNorthing
                            .radius = 0
                            .ccwFlag = False
                            .IPx = 0
                            .IPy = 0

                            myalign.pointLocation(pos, zdat.ardCurve.startIngStation, 0#, startEasting, startNorthing, .bearingIn)
                            .bearingIn = c2PI / 4 - .bearingIn
                            .startx = startEasting
                            .startY = startNorthing
                            'direction at start is bearing
                            FixBearing(.bearingIn)
                            myalign.pointLocation(pos, zdat.ardCurve.endingStation, 0#, startEasting, startNorthing, .bearingOut)
                            .bearingOut = c2PI / 4 - .bearingOut
                            .endX = startEasting
                            .endY = startNorthing
                            FixBearing(.bearingOut)
                            .curveType = "T"
                            .spiralLength = 0 'Tangent have no spirals
                            .startChain = zdat.ardCurve.startIngStation
                            .endChain = zdat.ardCurve.endingStation
                        End With


                    ' Vertical curve entities get an empty slot.
                    Case "G"
                        'testing for intersection of vertical curves is difficult
                        ' so postpone
                End Select
            Catch ex As Exception
                'just ignore any errors. this may get the for option 0 set as the total length
            End Try 'error trap
        Next loop1
    End Sub
    ''' <summary>
    ''' Returns UBound(alignSeg), which equals the number of filled slots because slot 0 is unused.
    ''' For example, a list built from four readable entities gives 4, and an unbuilt list gives 0.
    ''' </summary>
    Public Function NumberOfElements() As Integer

        NumberOfElements = UBound(alignSeg)
    End Function

    ''' <summary>
    ''' Returns the segment at a 1-based position. Positions outside 1 to NumberOfElements return
    ''' False and leave thedata as it was. pos is never changed, even though it is ByRef.
    ''' </summary>
    Public Function returnElement(ByRef pos As Integer, ByRef thedata As myAlignmentSegmentTYPE) As Boolean
        ' With three segments, pos 0 and pos 4 both return False, and pos 3 returns the last
        ' segment.
        If pos < 1 Or pos > UBound(alignSeg) Then
            returnElement = False
        Else
            thedata = alignSeg(pos)
            returnElement = True
        End If
    End Function

End Class

' Finds the pipes that cross, or run close along, each cross-section of an alignment and records
' them for drawing. addchainage collects section centre points and bearings, computeOffsets
' derives each section line's left and right end points, and PipeOffsetsXsect tests every pipe
' against every section line. A crossing pipe is stored as a single point, and a nearby pipe as a
' two-ended run. Call them in that order, because PipeOffsetsXsect reads the end points that
' computeOffsets fills. A placeholder item at index 0 makes real sections start at 1.
Imports System.Collections.Generic

''' <summary>
''' One section: chainage, centre and bearing, then left (x1, y1) and right (x2, y2) end points set
''' by computeOffsets. pipes stays Nothing until PipeOffsetsXsect fills it.
''' </summary>
Public Class clsxsectplotpipes18Lists0
    Public chain As Double
    Public x As Double
    Public y As Double
    Public bear As Double

    Public x1 As Double
    Public y1 As Double

    Public x2 As Double
    Public y2 As Double
    'a list of pipes
    Public pipes As List(Of PipeDrawType)

    Public Sub New()
        MyBase.New()
    End Sub

End Class


Public Class clsxsectplotpipes18Lists1
    Public pipelist As List(Of clsxsectplotpipes18Lists0)

    Public Sub New()
        MyBase.New()
        pipelist = New List(Of clsxsectplotpipes18Lists0)
        'used dummy data to ensure index numbers start at 1 instead of 0
        ' and can tell if nothing entered by looking for an empty list
        Dim dummy As clsxsectplotpipes18Lists0
        dummy = New clsxsectplotpipes18Lists0
        pipelist.Add(dummy)

    End Sub

    ''' <summary>
    ''' Adds after the placeholder, so the first call creates index 1. The fields are set after Add,
    ''' and the stored item shows them because the list holds this same object.
    ''' </summary>
    Public Sub addchainage(ByVal chain As Double, ByVal x As Double, ByVal y As Double, ByVal bear As Double)
        Dim newItem As clsxsectplotpipes18Lists0
        newItem = New clsxsectplotpipes18Lists0
        pipelist.Add(newItem)
        With newItem
            .chain = chain
            .x = x
            .y = y
            .bear = bear
        End With
    End Sub

    ''' <summary>
    ''' Because of the sign forcing below, either sign gives the same end points. For example, left
    ''' 10 and right -15 are used as -10 and 15. The loop also gives end points to the placeholder
    ''' at index 0.
    ''' </summary>
    Public Sub computeOffsets(ByVal left As Double, ByVal right As Double)
        'make sure signed correctly
        left = -Math.Abs(left)
        right = Math.Abs(right)
        For Each bitDetail As clsxsectplotpipes18Lists0 In pipelist
            myUtility.sPBBandD(bitDetail.x, bitDetail.y, bitDetail.bear, left, bitDetail.x1, bitDetail.y1)
            myUtility.sPBBandD(bitDetail.x, bitDetail.y, bitDetail.bear, right, bitDetail.x2, bitDetail.y2)
        Next
    End Sub

    ''' <summary>
    ''' Starts each real section from index 1 with a fresh pipes list, then tests every pipe with a
    ''' positive externalWidth. A pipe crossing the section line becomes a one-point entry whose
    ''' level is interpolated at the crossing. Otherwise, a pipe whose box overlaps the section box
    ''' and whose two ends both lie within the tolerance of the line becomes a two-ended entry
    ''' carrying its own inverts.
    ''' </summary>
    Public Sub PipeOffsetsXsect(ByRef alignmentName As String, ByVal pipesfromcollection As Dictionary(Of String, RoadsDrainsCommunicator.clsCommonPipe))
        Dim crossX As Double = 0
        Dim crossY As Double = 0
        Dim usOffset As Double = 0
        Dim usDist As Double = 0
        Dim dsDist As Double = 0
        Dim dsOffset As Double = 0
        Dim lineDist As Double = 0
        Dim pointOffset As Double = 0
        Dim pointAlong As Double = 0
        Dim minY, minX, maxX, maxY As Double
        Dim pipeOffset As Double
        Dim tolerance As Double
        Dim leftDist, rightDist As Double
        Dim centreX, centreY, leftX, leftY, rightX, rightY As Double
        Dim alignIndex As Integer = myalign.findAlignment(alignmentName)
        Dim pipeDraw As PipeDrawType
        For sectionIndex As Integer = 1 To pipelist.Count - 1
            With pipelist(sectionIndex)
                centreX = .x
                centreY = .y
                leftX = .x1
                leftY = .y1
                rightX = .x2
                rightY = .y2
                leftDist = myUtility.distance(centreX, centreY, leftX, leftY)
                rightDist = myUtility.distance(centreX, centreY, rightX, rightY)
                ' A tolerance of 2 widens the search box on every side and is also the largest
                ' offset an end may have from the line. For example, ends at (0,0) and (30,0) give
                ' x from -2 to 32 and y from -2 to 2.
                tolerance = 2
                minX = Math.Min(leftX, rightX) - tolerance
                maxX = Math.Max(leftX, rightX) + tolerance
                minY = Math.Min(leftY, rightY) - tolerance
                maxY = Math.Max(leftY, rightY) + tolerance
                ' Replacing the list discards results from an earlier run, so calling the method
                ' again does not duplicate pipes.
                .pipes = New List(Of PipeDrawType)
                For Each pipeEntry As KeyValuePair(Of String, RoadsDrainsCommunicator.clsCommonPipe) In pipesfromcollection
                    With pipeEntry.Value
                        If .externalWidth > 0 Then
                            If myUtility.LineIntersectPts(leftX, leftY, rightX, rightY, .x1US, .y1US, .x2DS, .y2DS, crossX, crossY, False, 0) Then
                                ' From here, On Error Resume Next stays in effect for the rest of
                                ' the method, so later failing calls are passed over instead of
                                ' raised. The Err check below drops only this pipe when the
                                ' bearing or along-line step fails.
                                On Error Resume Next
                                Dim bearing As Double = modUtilStandard.myutilities.calcbearing(centreX, centreY, rightX, rightY)
                                modUtilStandard.myutilities.sPBUpAlong(bearing, centreX, centreY, crossX, crossY, pointOffset, pointAlong)
                                pipeOffset = pointOffset
                                If Err.Number <> 0 Then
                                    Err.Clear()
                                    Continue For
                                End If
                                ' Added before its fields are set. The list holds this same
                                ' object, so the assignments that follow appear in the stored
                                ' entry.
                                pipeDraw = New PipeDrawType
                                pipelist(sectionIndex).pipes.Add(pipeDraw)
                                pipeDraw.actualData = pipeEntry.Value
                                pipeDraw.numOffsets = 1
                                pipeDraw.offset1 = pipeOffset
                                pipeDraw.description = pipeEntry.Value.pipeID
                                ' internalHeight is multiplied by 1000, so 0.375 gives 375.
                                pipeDraw.DiameterMM = .internalHeight * 1000
                                modStandardRoutines.HeightInterpolate(.x1US, .y1US, .usInvert1, .x2DS, .y2DS, .dsInvert2, crossX, crossY, pipeDraw.level1)
                                pipeDraw.Class_Renamed = .pipeClass
                                ' Moves to the next pipe, so a crossing pipe is never also tested
                                ' as a nearby run.
                                Continue For
                            End If
                            If modStandardRoutines.overLap(minX, minY, maxX, maxY, .x1US, .y1US, .x2DS, .y2DS) Then
                                ' Both ends are measured against the centre-to-right line. usDist
                                ' and dsDist are then compared with the section half-widths, and
                                ' usOffset and dsOffset with the tolerance.
                                modStandardRoutines.qDistAlong(centreX, centreY, rightX, rightY, .x1US, .y1US, lineDist, usDist, usOffset)
                                modStandardRoutines.qDistAlong(centreX, centreY, rightX, rightY, .x2DS, .y2DS, lineDist, dsDist, dsOffset)
                                ' Both ends must lie within 2 of the line. A run lying wholly past
                                ' the right end, or wholly past the left end, is dropped. A run
                                ' with ends on both sides of the centre is kept. For example, with
                                ' rightDist 15, distances 16 and 20 are dropped, while 10 and 20
                                ' are kept.
                                If Math.Abs(usOffset) < tolerance And Math.Abs(dsOffset) < tolerance Then
                                    If dsDist > 0 And usDist > 0 Then
                                        If usDist > rightDist And dsDist > rightDist Then
                                            Continue For
                                        End If
                                    End If
                                    If dsDist < 0 And usDist < 0 Then
                                        If Math.Abs(usDist) > leftDist And Math.Abs(dsDist) > leftDist Then
                                            Continue For
                                        End If
                                    End If
                                    pipeDraw = New PipeDrawType
                                    pipelist(sectionIndex).pipes.Add(pipeDraw)
                                    pipeDraw.actualData = pipeEntry.Value
                                    pipeDraw.numOffsets = 2
                                    pipeDraw.level1 = .usInvert1
                                    pipeDraw.offset1 = usOffset
                                    pipeDraw.dist1 = usDist
                                    pipeDraw.level2 = .dsInvert2
                                    pipeDraw.offset2 = dsOffset
                                    pipeDraw.dist2 = dsDist
                                    ' Both half widths are stored as 0 for a two-ended entry.
                                    pipeDraw.hWidth1 = 0
                                    pipeDraw.hWidth2 = 0
                                    pipeDraw.description = pipeEntry.Value.pipeID
                                    pipeDraw.DiameterMM = .internalHeight * 1000
                                    pipeDraw.Class_Renamed = .pipeClass
                                End If
                            End If
                        End If
                    End With
                Next
            End With
        Next
    End Sub
End Class

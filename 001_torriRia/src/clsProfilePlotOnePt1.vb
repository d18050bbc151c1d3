' Keeps one profile as a list of points ordered by chainage, each with a level or a nolevel flag
' that marks a gap. It turns those points into polylines, reports extents, and interpolates a
' level at any chainage. It also answers IUSClipData queries by treating offset as chainage.
' interpolate does the searching for FindLevelOnSection and interpolateFromList, and it hands back
' an index so the next search can resume there. plotlines, maxmin, leftMostOffset and
' rightMostOffset index or walk the list as stored, so the ascending order must be kept.
Imports Teigha.Geometry
Public Class clsProfilePlotOnePt1
    Implements IUSClipData
    Public roadname As String
    Public shiftAlignName As String
    Public labelUsed As String
    Public offset As Double
    Public surfaceName As String
    Public startChainage As Double
    Public endChainage As Double

    ''' <summary>
    ''' Must stay in ascending chainage order, because interpolate scans forward and maxmin takes
    ''' the X extent from the first and last entries only.
    ''' </summary>
    Public plotPts As New List(Of clsProfilePlotOnePt0)


    ''' <summary>
    ''' Opens a new polyline each time a nolevel point is met, so gaps break the drawing. For
    ''' example, points L,L,N,L,L give two polylines of two vertices each. A leading nolevel point
    ''' leaves the first polyline empty.
    ''' </summary>
    Public Sub plotlines(xscale As Double, yscale As Double, lowestXValueWorld As Double, positionOfTopLine As Double, datumLevel As Double, layer As String, plines As List(Of clsAutocadPolyLine))
        Dim tx As Double
        Dim ty As Double
        Dim pline As New clsAutocadPolyLine


        pline.polyLineLayer = layer
        plines.Add(pline)

        For Each plotPt In plotPts
            If plotPt.nolevel Then
                pline = New clsAutocadPolyLine
                pline.polyLineLayer = layer
                plines.Add(pline)
            Else
                ' X is placed by plotmm with 0 and lowestXValueWorld, and Y with positionOfTopLine
                ' and datumLevel, each using its own scale.
                tx = plotmm(plotPt.chainage, 0, lowestXValueWorld, xscale)
                ty = plotmm(plotPt.level, positionOfTopLine, datumLevel, yscale)
                pline.coords.Add(New Point2d(tx, ty))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Throws on an empty list because it indexes element 0; points without a level are left out of
    ''' the Y range.
    ''' </summary>
    Public Sub maxmin(maxminthing As clsMaxMinVals)

        maxminthing.maxminXX(plotPts(0).chainage)
        maxminthing.maxminXX(plotPts(plotPts.Count - 1).chainage)

        For Each plotPt In plotPts
            If plotPt.nolevel Then
            Else
                    maxminthing.maxminYY(plotPt.level)

            End If
        Next



    End Sub
    ''' <summary>
    ''' Finds the pair of stored points around the chainage, with a 0.001 tolerance, and returns a
    ''' new point. Example: with points at 10 (level 5) and 20 (level 7), a query at 20.0005 matches
    ''' point 1, returns level 7 and sets nextStartPosition to 1. A query at 15 returns the level
    ''' from RoadPtsInterpolate and index 0.
    ''' </summary>
    Public Function interpolate(chainage As Double, startposition As Integer, ByRef nextStartPosition As Integer) As clsProfilePlotOnePt0

        Dim newPt As clsProfilePlotOnePt0

        If chainage < plotPts(0).chainage - 0.001 Then
            newPt = New clsProfilePlotOnePt0
            newPt.chainage = chainage
            newPt.nolevel = True
            ' -1 fails the range check on the next call, so that search restarts at 0.
            nextStartPosition = -1
            Return newPt

        ElseIf chainage > plotPts(plotPts.Count - 1).chainage + 0.001 Then
            newPt = New clsProfilePlotOnePt0
            newPt.chainage = chainage
            newPt.nolevel = True
            nextStartPosition = plotPts.Count - 1
            Return newPt

        Else
            If startposition < 0 Or startposition > plotPts.Count - 1 Then
                startposition = 0
            End If

            ' The loop only moves forward, so a query behind the resume point must restart from
            ' the beginning.
            If chainage < plotPts(startposition).chainage Then startposition = 0

            For i = startposition To plotPts.Count - 2
                If inBetweenWithTolerance(chainage, plotPts(i).chainage, plotPts(i + 1).chainage, 0.001) Then
                    '*** We have found the point!
                    If Not plotPts(i).nolevel Then
                        ' An exact match is checked before the gap test, so a level point next to
                        ' a gap still returns its own level.
                        If Math.Abs(chainage - plotPts(i).chainage) < 0.001 Then
                            newPt = New clsProfilePlotOnePt0
                            newPt.chainage = chainage
                            newPt.level = plotPts(i).level
                            nextStartPosition = i

                            Return newPt
                        End If
                    End If

                    If Not plotPts(i + 1).nolevel Then
                        If Math.Abs(chainage - plotPts(i + 1).chainage) < 0.001 Then
                            newPt = New clsProfilePlotOnePt0
                            newPt.chainage = chainage
                            newPt.level = plotPts(i + 1).level
                            nextStartPosition = i + 1

                            Return newPt
                        End If
                    End If

                    ' A gap on either end of the segment means no level can be interpolated.
                    If plotPts(i).nolevel Or plotPts(i + 1).nolevel Then
                        newPt = New clsProfilePlotOnePt0
                        newPt.chainage = chainage
                        newPt.nolevel = True
                        nextStartPosition = i

                        Return newPt
                    End If

                    newPt = New clsProfilePlotOnePt0
                    newPt.chainage = chainage
                    myUtility.RoadPtsInterpolate(plotPts(i).chainage, plotPts(i).level, plotPts(i + 1).chainage, plotPts(i + 1).level, chainage, newPt.level)
                    nextStartPosition = i

                    Return newPt

                End If
            Next

            ' Reached when no segment matched. For example, a one-point list queried at that
            ' point's chainage gives nolevel here.
            newPt = New clsProfilePlotOnePt0
            newPt.chainage = chainage
            newPt.nolevel = True
            nextStartPosition = 0

            Return newPt

        End If
    End Function
    ''' <summary>
    ''' The terminator point it builds always carries endchainage, even when the position simply ran
    ''' past the end of the list.
    ''' </summary>
    Public Function copyitemUNTESTED(position As Integer, endchainage As Double, ByRef finished As Boolean) As clsProfilePlotOnePt0
        'this function returns either a real point from the plotpts() array, if
        'position is inside the array, or a dummy point set back if positions greater
        'than the size of the theArray(). finished returns true once the dummy point has been set

        If position > plotPts.Count - 1 OrElse plotPts(position).chainage > endchainage + 0.001 Then
            finished = True

            Dim newpt As New clsProfilePlotOnePt0
            newpt.chainage = endchainage
            newpt.nolevel = True

            Return newpt
        Else
            finished = False
            Return plotPts(position)

        End If
    End Function
    ''' <summary>
    ''' Duplicates are checked only against the last stored point, so items must arrive in ascending
    ''' chainage for that check to catch them.
    ''' </summary>
    Public Sub addNewItemUNTESTED(startchainage As Double, endchainage As Double, newitem As clsProfilePlotOnePt0)
        'this is supposed to add a new item to the the existing list of points, so long
        'as it is between the startchainage and the endchainage, and obviously is a new item
        If newitem.chainage > endchainage + 0.001 Or newitem.chainage < startchainage - 0.001 Then
            Exit Sub
        End If

        If plotPts.Count = 0 Then
            plotPts.Add(newitem)
        Else
            If Math.Abs(newitem.chainage - plotPts(plotPts.Count - 1).chainage) < 0.001 Then
                'its the same
                Exit Sub
            Else
                plotPts.Add(newitem)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds the interpolated start point, the stored points between the two search indices, and
    ''' the interpolated end point. Example: with stored points 0,10,20,30, start 5 and end 25, the
    ''' start search gives index 0 and the end search gives index 2. j runs 1..2, so the list
    ''' becomes 5,10,20,25.
    ''' </summary>
    Public Sub interpolateFromList(startchainage As Double, endchainage As Double, ByRef newlist As List(Of clsProfilePlotOnePt0))
        Dim setOutPt As clsProfilePlotOnePt0
        Dim lastPoint As clsProfilePlotOnePt0
        Dim startposition, endposition As Integer

        ' The index returned here seeds the end search, so the second interpolate starts where the
        ' first stopped.
        setOutPt = interpolate(startchainage, 0, startposition)
        newlist = New List(Of clsProfilePlotOnePt0)
        newlist.Add(setOutPt)
        lastPoint = setOutPt

        setOutPt = interpolate(endchainage, startposition, endposition)

        For j = startposition + 1 To endposition
            ' Skips a stored point lying within 0.0005 of the point just added, so a start or end
            ' on a stored chainage is not listed twice.
            If Math.Abs(lastPoint.chainage - plotPts(j).chainage) > 0.0005 Then

                lastPoint = plotPts(j)
                newlist.Add(lastPoint)
            End If
        Next
        If Math.Abs(lastPoint.chainage - setOutPt.chainage) > 0.0005 Then
            newlist.Add(setOutPt)
        End If

    End Sub
    ''' <summary>
    ''' Takes the points after interpolatedStart up to interpolatedend inclusive, matching the
    ''' indices interpolate returns.
    ''' </summary>
    Public Sub addrangeUNTESTED(interpolatedStart As Integer, interpolatedend As Integer, newlist As List(Of clsProfilePlotOnePt0))
        For i = interpolatedStart + 1 To interpolatedend
            newlist.Add(plotPts(i))
        Next

    End Sub
    ''' <summary>
    ''' Search hint kept between calls; only the first FindLevelOnSection overload updates it.
    ''' </summary>
    Dim lastStartPosition As Integer

    ''' <summary>
    ''' The offset is looked up as a chainage. A gap or an out-of-range offset gives -10^30 and
    ''' False.
    ''' </summary>
    Public Function FindLevelOnSection(ByRef offset As Double, ByRef level As Double, ByRef offsetHere As Integer) As Boolean Implements IUSClipData.FindLevelOnSection
        Dim setOutPt As clsProfilePlotOnePt0
        setOutPt = interpolate(offset, Me.lastStartPosition, lastStartPosition)

        If setOutPt.nolevel Then
            level = -10 ^ 30
            Return False
        Else
            level = setOutPt.level
            Return True
        End If
    End Function


    Public Function FindLevelOnSection(ByRef offset As Double, ByRef level As Double, ByRef code1 As String, ByRef code2 As String) As Boolean Implements IUSClipData.FindLevelOnSection
        Dim setOutPt As clsProfilePlotOnePt0
        Dim linkno As Integer

        ' linkno receives the found index but is not used, so lastStartPosition keeps its value
        ' and code1 and code2 are left untouched.
        setOutPt = interpolate(offset, Me.lastStartPosition, linkno)

        If setOutPt.nolevel Then
            level = -10 ^ 30
            Return False
        Else
            level = setOutPt.level
            Return True
        End If
    End Function
    ''' <summary>
    ''' Tests the horizontal line at level between leftxval and rightxval against each stored
    ''' segment and appends the X of each hit. Segments that touch a gap are skipped.
    ''' </summary>
    Public Sub intersect(leftxval As Double, rightxval As Double, level As Double, intersects As List(Of Double)) Implements IUSClipData.intersect
        Dim xval, level1 As Double

        For i = 0 To plotPts.Count - 2
            If plotPts.Item(i).nolevel Or plotPts.Item(i + 1).nolevel Then Continue For
            If myUtility.LineIntersectPts(leftxval, level, rightxval, level, plotPts.Item(i).chainage, plotPts.Item(i).level, plotPts.Item(i + 1).chainage, plotPts.Item(i + 1).level, xval, level1, False, 0.001) Then

                intersects.Add(xval)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Both ends come straight from the first and last stored points, so an empty list throws.
    ''' </summary>
    Public Function leftMostOffset() As Double Implements IUSClipData.leftMostOffset
        Return plotPts(0).chainage
    End Function

    Public Function rightMostOffset() As Double Implements IUSClipData.rightMostOffset
        Return plotPts(plotPts.Count - 1).chainage
    End Function
End Class

' Turns one TIN triangle, whose vertices sit in pts(1) to pts(3), into contour segments or
' height-band sub-triangles. computeHighLow ranks the vertices, finds the side joining the highest
' and lowest, and nudges a middle vertex that ties either extreme. computeCutsContours and
' computeCutsHeightShading then intersect each level first with that side, which spans the whole
' height range, and then with one of the other two, keeping the segments in cuts() from index 1.
' AJEBdrawCuts and drawCuts emit those segments by contour type, and interpolateHeightZT finds
' where an edge reaches a level.
Option Compare Text
Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.BoundaryRepresentation
Imports Teigha.Geometry
Imports Teigha.GraphicsInterface
Imports Teigha.Colors
Imports Teigha.GraphicsSystem
Imports Teigha.DatabaseServices.Group
Imports System.Math


Public Class clsSubdivideTriangle
    ''' <summary>
    ''' Set by computeHighLow. computeCutsContours trusts it and does not recompute, so pts changed
    ''' afterwards are not seen while it stays True.
    ''' </summary>
    Public highLowCalculated As Boolean
    Public highestPoint As Integer
    Public lowestPoint As Integer
    Public middlePoint As Integer
    Public highLowSide As Integer
    Public highValue As Double
    Public lowValue As Double
    ''' <summary>
    ''' Vertices use indices 1 to 3; the constructor leaves slot 0 Nothing.
    ''' </summary>
    Public pts(3) As clsXyzPoint
    ''' <summary>
    ''' Segments occupy indices 1 to UBound(cuts); index 0 is never filled.
    ''' </summary>
    Public cuts() As clsLineCut
    Public majorColour As Teigha.Colors.EntityColor
    Public minorColour As Teigha.Colors.EntityColor
    Public userColour As Teigha.Colors.EntityColor
    Public majorLayer As Teigha.DatabaseServices.ObjectId
    Public minorLayer As Teigha.DatabaseServices.ObjectId
    Public userLayer As Teigha.DatabaseServices.ObjectId

    ''' <summary>
    ''' Record that the middle vertex tied the high or low height and was moved 0.00005 inside the
    ''' range.
    ''' </summary>
    Private highPointsEqual As Boolean
    Private lowPointsEqual As Boolean

    ''' <summary>
    ''' Bounds applied to lowValue and highValue at the end of computeHighLow; the defaults leave
    ''' the range open.
    ''' </summary>
    Public lowestContour As Double = -1.0E+30
    Public highestContour As Double = 1.0E+30


    Public Sub New()
        pts(1) = New clsXyzPoint
        pts(2) = New clsXyzPoint
        pts(3) = New clsXyzPoint
    End Sub

    ''' <summary>
    ''' Ties keep the lower index, because only strictly higher or lower heights replace the choice.
    ''' With three equal heights, highest and lowest are both 1, no branch sets highLowSide, the
    ''' middle point is 2 and nothing is nudged.
    ''' </summary>
    Public Sub computeHighLow()
        highLowCalculated = True
        lowValue = pts(1).z
        highValue = pts(1).z
        highestPoint = 1
        lowestPoint = 1

        Dim cc As Integer
        For cc = 2 To 3
            If pts(cc).z > highValue Then
                highestPoint = cc
                highValue = pts(cc).z
            End If
        Next

        For cc = 2 To 3
            If pts(cc).z < lowValue Then
                lowestPoint = cc
                lowValue = pts(cc).z
            End If
        Next

        ' Side k joins vertex k to vertex k+1, and side 3 joins 3 to 1.
        If highestPoint = 1 And lowestPoint = 2 Then
            highLowSide = 1
        ElseIf highestPoint = 2 And lowestPoint = 1 Then
            highLowSide = 1
        ElseIf highestPoint = 2 And lowestPoint = 3 Then
            highLowSide = 2
        ElseIf highestPoint = 3 And lowestPoint = 2 Then
            highLowSide = 2
        ElseIf highestPoint = 3 And lowestPoint = 1 Then
            highLowSide = 3
        ElseIf highestPoint = 1 And lowestPoint = 3 Then
            highLowSide = 3
        End If
        Dim pntAvail() As Integer
        ReDim pntAvail(3)
        pntAvail(highestPoint) = 1
        pntAvail(lowestPoint) = 1
        highPointsEqual = False
        lowPointsEqual = False
        For cc = 1 To 3
            If pntAvail(cc) = 0 Then
                middlePoint = cc
                ' Example: heights 10, 10, 12 give lowest 1 and highest 3, so vertex 2 is raised
                ' to 10.00005 and lowPointsEqual is set, leaving the middle vertex strictly
                ' between the extremes. A range of 0.0001 or less is left alone.
                If Math.Abs(highValue - lowValue) > 1.0E-04 Then
                    If pts(middlePoint).z <= lowValue Then
                        pts(middlePoint).z = lowValue + 0.00005
                        lowPointsEqual = True
                    End If
                    If pts(middlePoint).z >= highValue Then
                        pts(middlePoint).z = highValue - 0.00005
                        highPointsEqual = True
                    End If
                End If
                Exit For
            End If
        Next
        ' Clamping comes after the nudge, so the nudge uses the real extremes while the later
        ' level ranges use the clamped ones.
        lowValue = Math.Max(lowValue, lowestContour)
        highValue = Math.Min(highValue, highestContour)
    End Sub

    Private Function makeTri(ByVal p1 As clsXyzPoint, p2 As clsXyzPoint, p3 As clsXyzPoint) As clsTriangle
        Dim newtri As New clsTriangle(p1, p2, p3)
        Return newtri
    End Function

    ''' <summary>
    ''' Gives the largest multiple of contourInt at or below lowValue, rounded to 5 places. Example:
    ''' interval 0.5 and lowValue 12.3 give 12.0.
    ''' </summary>
    Public Function computeStartContour(contourInt As Double) As Double
        Dim res As Double
        res = contourInt * Math.Floor(lowValue / contourInt)
        Return Math.Round(res, 5)
    End Function

    ''' <summary>
    ''' contourSpecification(0) holds the major interval, (1) the minor interval, and entries from 2
    ''' on are single user levels. Each is used only when its chkDraw is "1".
    ''' </summary>
    Public Sub computeCutsContours(dtmlabelsettings As clsDTMLabelling, surfaceName As String)
        'Returns cuts() for a TIN triangle.  Changes point pts positions
        'to account for cut removal.
        Dim startContour As Double
        Dim p1Idx As Integer, p2Idx As Integer
        Dim cc As Integer
        Dim xi As Double
        Dim yi As Double
        Dim cutSet As clscontourValueAndSetting
        Dim majorCuts As Boolean
        Dim isMajor As Boolean


        If dtmlabelsettings.contourSpecification(0).chkDraw = "1" Then
            majorCuts = True
        Else
            majorCuts = False
        End If
        ' Reset first, so any early exit leaves UBound(cuts) at 0 and the draw loops do nothing.
        ReDim cuts(0)

        ' After computeHighLow the range is already clamped to the contour bounds. With under
        ' 0.0001 of range, as on a flat triangle, there are no contours.
        If Not highLowCalculated Then computeHighLow()

        'Find if triangle has any cuts to consider:
        If Math.Abs(highValue - lowValue) < 0.0001 Then
            Exit Sub
        End If

        'Need to avoid having too many calculations in case of '
        'WARNING.  highValue extremely high.  This should only happen if TIN is wrong.
        If Not dtmlabelsettings Is Nothing Then
            ' Only a limit above 0.01 is checked. A larger height range is reported and highValue
            ' is cut to lowValue plus the limit, which bounds how many levels follow.
            If dtmlabelsettings.txtmaxHeightDiff > 0.01 Then
                If highValue - lowValue > dtmlabelsettings.txtmaxHeightDiff Then
                    Dim herr As clsErrorReport
                    herr = New clsErrorReport("WARNING.  Max height difference exceeded " + surfaceName, errorlevel.isCrash4)
                    herr.dumptext = New List(Of String)
                    herr.dumptext.Add("Height difference exceeded. Surface is " + surfaceName + "  Elev: " + Trim(myutilities.fPbFormat(highValue, 25, 3) + "/" + Trim(myutilities.fPbFormat(lowValue, 25, 3))))
                    herr.fixlist.Add(routinetofix.dumpmessage)
                    highValue = lowValue + dtmlabelsettings.txtmaxHeightDiff
                    ' A failure while recording the error is swallowed and contouring continues.
                    Try
                        modStandardRoutines.addglobalerror(herr)
                    Catch ex As Exception
                    End Try
                End If
            End If
        End If

        Dim counter As Integer

        Dim cuts2See As New List(Of clscontourValueAndSetting)

        ' Minor pass: when majors are drawn, levels for which contourisMajor is true against the
        ' major interval are skipped here, since the major pass adds them.
        If dtmlabelsettings.contourSpecification(1).chkDraw = "1" Then
            Dim contourInterval As Double
            contourInterval = dtmlabelsettings.contourSpecification(1).value
            startContour = computeStartContour(contourInterval)
            counter = 0
            ' Example: interval 1 over a range of 12.3 to 14.9 gives levels 12, 13 and 14. Level
            ' 12 is below every vertex, so it later finds no crossing on the long side and is
            ' dropped.
            While startContour <= highValue + 0.0001
                isMajor = False
                If majorCuts Then
                    If contourisMajor(startContour, dtmlabelsettings.contourSpecification(0).value) Then
                        isMajor = True
                    End If
                End If
                If Not isMajor Then
                    cutSet = New clscontourValueAndSetting
                    cutSet.setting = contourType.minor
                    cutSet.value = startContour
                    cuts2See.Add(cutSet)
                End If
                startContour = startContour + contourInterval
                counter = counter + 1
                ' Pushing startContour past highValue ends the loop after txtmaxCuts plus one
                ' levels.
                If counter > dtmlabelsettings.txtmaxCuts Then
                    startContour = highValue + 1
                End If
            End While
        End If

        If majorCuts Then
            Dim contourInterval As Double
            contourInterval = dtmlabelsettings.contourSpecification(0).value
            startContour = computeStartContour(contourInterval)
            counter = 0
            While startContour <= highValue + 0.0001
                cutSet = New clscontourValueAndSetting
                cutSet.setting = contourType.major
                cutSet.value = startContour
                cuts2See.Add(cutSet)
                startContour = startContour + contourInterval
                counter = counter + 1
                If counter > dtmlabelsettings.txtmaxCuts Then
                    startContour = highValue + 1
                End If
            End While
        End If

        ' User levels are taken only when inBetweenWithTolerance accepts them against lowValue and
        ' highValue with tolerance 0.0001.
        For cc = 2 To dtmlabelsettings.contourSpecification.Count - 1
            If dtmlabelsettings.contourSpecification(cc).chkDraw = "1" Then
                If inBetweenWithTolerance(dtmlabelsettings.contourSpecification(cc).value, lowValue, highValue, 0.0001) Then
                    cutSet = New clscontourValueAndSetting
                    cutSet.setting = contourType.user
                    cutSet.value = dtmlabelsettings.contourSpecification(cc).value
                    cuts2See.Add(cutSet)
                End If
            End If
        Next

        ' Sized for every level plus the unused slot 0, then trimmed to the levels that crossed
        ' the long side.
        ReDim cuts(cuts2See.Count)

        Select Case highLowSide
            Case 1
                p1Idx = 1
                p2Idx = 2
            Case 2
                p1Idx = 2
                p2Idx = 3
            Case 3
                p1Idx = 3
                p2Idx = 1
        End Select

        'Now for the 'extra' points.
        'What about it if the cut is less than the low value?
        'Or the middle point value?

        Dim counterer As Integer
        counterer = 0
        For cc = 0 To cuts2See.Count - 1
            ' pt1 lies on the side from the highest to the lowest vertex.
            If interpolateHeightZT(p1Idx, p2Idx, cuts2See(cc).value, xi, yi) Then
                counterer = counterer + 1
                cuts(counterer) = New clsLineCut
                cuts(counterer).pt1 = New clsXyzPoint
                cuts(counterer).pt2 = New clsXyzPoint
                cuts(counterer).pt1.x = xi
                cuts(counterer).pt1.y = yi
                cuts(counterer).pt1.z = cuts2See(cc).value
                cuts(counterer).cutSettings = cuts2See(cc).setting
                cuts(counterer).pt1Side = highLowSide
            End If
        Next
        ReDim Preserve cuts(counterer)

        ' The second end is the first crossing found on either of the other sides. Both touch the
        ' middle vertex, so a level above it meets one side and a level below it meets the other.
        For cc = 1 To UBound(cuts)
            For pp As Integer = 1 To 3
                If pp <> highLowSide Then
                    Select Case pp
                        Case 1
                            p1Idx = 1
                            p2Idx = 2
                        Case 2
                            p1Idx = 2
                            p2Idx = 3
                        Case 3
                            p1Idx = 3
                            p2Idx = 1
                    End Select
                    ' When the middle vertex was nudged, a level at the extreme it tied would meet
                    ' the other side at the same vertex as pt1. Ending at the middle vertex
                    ' instead makes the segment follow the edge that had equal heights.
                    If highPointsEqual = True Then
                        If Math.Abs(cuts(cc).pt1.z - highValue) < 0.0001 Then
                            cuts(cc).pt2.x = pts(middlePoint).x
                            cuts(cc).pt2.y = pts(middlePoint).y
                            cuts(cc).pt2.z = cuts(cc).pt1.z
                            cuts(cc).pt2Side = pp
                            Exit For
                        End If
                    End If

                    If lowPointsEqual = True Then
                        If Math.Abs(cuts(cc).pt1.z - lowValue) < 0.0001 Then
                            cuts(cc).pt2.x = pts(middlePoint).x
                            cuts(cc).pt2.y = pts(middlePoint).y
                            cuts(cc).pt2.z = cuts(cc).pt1.z
                            cuts(cc).pt2Side = pp
                            Exit For
                        End If
                    End If


                    If interpolateHeightZT(p1Idx, p2Idx, cuts(cc).pt1.z, xi, yi) Then
                        cuts(cc).pt2.x = xi
                        cuts(cc).pt2.y = yi
                        cuts(cc).pt2.z = cuts(cc).pt1.z
                        cuts(cc).pt2Side = pp
                        Exit For
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Each segment adds its two ends to the list for its type, so consecutive pairs in a list form
    ''' segments.
    ''' </summary>
    Public Sub AJEBdrawCuts(ByRef pointListMajor As List(Of BELVETECGeom.point), ByRef pointListMinor As List(Of BELVETECGeom.point), ByRef pointListUser As List(Of BELVETECGeom.point))
        Dim cc As Integer
        Dim pt1 As Point3d
        Dim pt2 As Point3d
        For cc = 1 To UBound(cuts)
            pt1 = New Point3d(cuts(cc).pt1.x, cuts(cc).pt1.y, cuts(cc).pt1.z)
            pt2 = New Point3d(cuts(cc).pt2.x, cuts(cc).pt2.y, cuts(cc).pt2.z)

            Select Case cuts(cc).cutSettings
                Case contourType.major
                    pointListMajor.Add(New BELVETECGeom.point(pt1.X, pt1.Y, pt1.Z))
                    pointListMajor.Add(New BELVETECGeom.point(pt2.X, pt2.Y, pt2.Z))
                Case contourType.minor
                    pointListMinor.Add(New BELVETECGeom.point(pt1.X, pt1.Y, pt1.Z))
                    pointListMinor.Add(New BELVETECGeom.point(pt2.X, pt2.Y, pt2.Z))
                Case contourType.user
                    pointListUser.Add(New BELVETECGeom.point(pt1.X, pt1.Y, pt1.Z))
                    pointListUser.Add(New BELVETECGeom.point(pt2.X, pt2.Y, pt2.Z))
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Draws each segment as one world line in the colour chosen for its contour type.
    ''' </summary>
    Public Sub drawCuts(wd As WorldDraw, br As Mline, dtmSetting As clsDTMLabelling)
        Dim cc As Integer
        Dim pt1 As Point3d
        Dim pt2 As Point3d
        For cc = 1 To UBound(cuts)
            pt1 = New Point3d(cuts(cc).pt1.x, cuts(cc).pt1.y, cuts(cc).pt1.z)
            pt2 = New Point3d(cuts(cc).pt2.x, cuts(cc).pt2.y, cuts(cc).pt2.z)

            Select Case cuts(cc).cutSettings
                Case contourType.major
                    wd.SubEntityTraits.TrueColor = Me.majorColour
                Case contourType.minor
                    wd.SubEntityTraits.TrueColor = Me.minorColour
                Case contourType.user
                    wd.SubEntityTraits.TrueColor = Me.userColour
            End Select
            wd.Geometry.WorldLine(pt1, pt2)
        Next
    End Sub

    ''' <summary>
    ''' Splits the triangle into pieces between the levels values(1) to values(UBound), expected in
    ''' descending order. Each piece is tagged by triType: -1 above the first crossing level, k
    ''' between the k-th and (k+1)-th crossing levels, -2 below the last, and -3 for a flat
    ''' triangle. Early exits hand back a new list, while the main path appends to the caller's
    ''' list, which must already exist.
    ''' </summary>
    Public Sub computeCutsHeightShading(ByVal values() As Double, ByRef newTriangles As List(Of clsTriangle))
        'Returns cuts() for a TIN triangle.  Changes point pts positions
        'to account for cut removal.
        Dim p1Idx As Integer, p2Idx As Integer
        Dim cc As Integer
        Dim xi As Double
        Dim yi As Double
        Dim newtri As clsTriangle

        ' Always recomputed here, regardless of highLowCalculated.
        computeHighLow()

        ' If the top level is below the triangle or the bottom level is above it, an empty list is
        ' returned.
        If values(1) < lowValue Or values(UBound(values)) > highValue Then
            newTriangles = New List(Of clsTriangle)
            Exit Sub
        End If

        'Find if triangle has any cuts to consider:
        If Math.Abs(highValue - lowValue) < 1.0E-03 Then
            ' Under 0.001 of relief the triangle is kept whole and tagged -3.
            newTriangles = New List(Of clsTriangle)
            newtri = makeTri(pts(1), pts(2), pts(3))
            newtri.triType = -3
            newTriangles.Add(newtri)
            Exit Sub
        End If

        ReDim cuts(UBound(values))

        Select Case highLowSide
            Case 1
                p1Idx = 1
                p2Idx = 2
            Case 2
                p1Idx = 2
                p2Idx = 3
            Case 3
                p1Idx = 3
                p2Idx = 1
        End Select

        'Now for the 'extra' points.
        'What about it if the cut is less than the low value?
        'Or the middle point value?

        Dim counter As Integer
        counter = 0
        For cc = 1 To UBound(values)
            If interpolateHeightZT(p1Idx, p2Idx, values(cc), xi, yi) Then
                counter = counter + 1
                cuts(counter) = New clsLineCut
                cuts(counter).pt1 = New clsXyzPoint
                cuts(counter).pt2 = New clsXyzPoint
                cuts(counter).pt1.x = xi
                cuts(counter).pt1.y = yi
                cuts(counter).pt1.z = values(cc)
                cuts(counter).pt1Side = highLowSide
            End If
        Next

        ' No level crossed the long side, so the whole triangle is returned as one piece tagged
        ' -1.
        If counter = 0 Then 'What to do if no match to two points?
            newTriangles = New List(Of clsTriangle)
            newtri = makeTri(pts(1), pts(2), pts(3))
            newtri.triType = -1
            newTriangles.Add(newtri)
            Exit Sub
        End If

        ReDim Preserve cuts(counter)

        For cc = 1 To UBound(cuts)
            For pp As Integer = 1 To 3
                If pp <> highLowSide Then

                    Select Case pp
                        Case 1
                            p1Idx = 1
                            p2Idx = 2
                        Case 2
                            p1Idx = 2
                            p2Idx = 3
                        Case 3
                            p1Idx = 3
                            p2Idx = 1
                    End Select

                    If interpolateHeightZT(p1Idx, p2Idx, cuts(cc).pt1.z, xi, yi) Then
                        cuts(cc).pt2.x = xi
                        cuts(cc).pt2.y = yi
                        cuts(cc).pt2.z = cuts(cc).pt1.z
                        cuts(cc).pt2Side = pp
                        Exit For
                    End If

                End If
            Next
        Next

        ' Example: levels 14 and 12 on a triangle from 10 to 15 with middle 13 give a top piece
        ' tagged -1. Between 14 and 12 they give two triangles plus one at the middle vertex, all
        ' tagged 1, and a bottom piece tagged -2.
        newtri = New clsTriangle(cuts(1).pt1, cuts(1).pt2, pts(highestPoint))
        newtri.triType = -1
        newTriangles.Add(newtri)

        ' When the middle vertex is at or above the first level, the top piece is a quadrilateral,
        ' so a second triangle is added.
        If pts(middlePoint).z > cuts(1).pt1.z Or Math.Abs(pts(middlePoint).z - cuts(1).pt1.z) < 0.0005 Then
            newtri = New clsTriangle(cuts(1).pt2, pts(highestPoint), pts(middlePoint))
            newtri.triType = -1
            newTriangles.Add(newtri)
        End If

        For cc = 2 To UBound(cuts)
            newtri = New clsTriangle(cuts(cc - 1).pt1, cuts(cc - 1).pt2, cuts(cc).pt2)
            newtri.triType = cc - 1
            newTriangles.Add(newtri)

            newtri = New clsTriangle(cuts(cc).pt1, cuts(cc).pt2, cuts(cc - 1).pt1)
            newtri.triType = cc - 1
            newTriangles.Add(newtri)
            ' A middle vertex strictly between two levels adds a fifth corner to the band, filled
            ' by a third triangle.
            If pts(middlePoint).z < cuts(cc - 1).pt1.z And pts(middlePoint).z > cuts(cc).pt1.z Then
                newtri = New clsTriangle(cuts(cc).pt2, cuts(cc - 1).pt2, pts(middlePoint))
                newtri.triType = cc - 1
                newTriangles.Add(newtri)
            End If
        Next

        cc = UBound(cuts)
        newtri = New clsTriangle(cuts(cc).pt1, cuts(cc).pt2, pts(lowestPoint))
        newTriangles.Add(newtri)
        newtri.triType = -2

        ' Mirrors the top case for a middle vertex at or below the last level.
        If pts(middlePoint).z < cuts(cc).pt1.z Or Math.Abs(pts(middlePoint).z - cuts(cc).pt1.z) < 0.0005 Then
            newtri = New clsTriangle(cuts(cc).pt2, pts(lowestPoint), pts(middlePoint))
            newtri.triType = -2
            newTriangles.Add(newtri)
        End If
    End Sub

    ''' <summary>
    ''' Px is the input and Py the output. Callers pass heights as P1X and P2X and a plan coordinate
    ''' as P1Y and P2Y. Example: heights 10 and 20 at x 0 and 100 give x 30 for level 13. Equal
    ''' heights return P1Y.
    ''' </summary>
    Private Sub Interpolate(ByRef P1X As Double, ByRef P1Y As Double, _
                                   ByRef P2X As Double, ByRef P2Y As Double, _
                                   ByRef Px As Double, ByRef Py As Double)
        'Linear interpolation between 2 points
        Dim sx As Double
        Dim sy As Double
        sx = P2X - P1X
        sy = P2Y - P1Y
        If sx = 0 Then
            Py = P1Y
        Else
            Py = P1Y + (Px - P1X) * sy / sx
        End If
    End Sub

    ''' <summary>
    ''' Returns False only when level is strictly below or strictly above both heights, so a level
    ''' equal to a vertex height counts as a crossing. An edge lying flat at that level returns the
    ''' first vertex's position.
    ''' </summary>
    Private Function interpolateHeightZT(ByRef p1 As Integer, ByRef p2 As Integer, ByRef level As Double, ByRef xv As Double, ByRef yv As Double) As Boolean
        'Code written to investigate if either x or y are the same for two points or
        'are the level values used to interpolate for.  In these cases, no line.
        'Also, code to return x or y value if the sloping line is horizontal/vertical
        Dim x1 As Double
        Dim y1 As Double
        Dim z1 As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim z2 As Double
        interpolateHeightZT = True
        x1 = pts(p1).x
        y1 = pts(p1).y
        z1 = pts(p1).z
        x2 = pts(p2).x
        y2 = pts(p2).y
        z2 = pts(p2).z
        If level < z1 And level < z2 Then
            interpolateHeightZT = False
            Exit Function
        End If
        If level > z1 And level > z2 Then
            interpolateHeightZT = False
            Exit Function
        End If
        ' A constant x or y is copied directly rather than interpolated.
        If x1 = x2 Then
            xv = x1
        Else
            Interpolate(z1, x1, z2, x2, level, xv)
        End If
        If y1 = y2 Then
            yv = y1
        Else
            Interpolate(z1, y1, z2, y2, level, yv)
        End If
    End Function

End Class

' Works on the triangulated surface held in the class arrays: vertex coordinates x, y and z, the
' triangle vertex table v, the neighbour table E, the deletion codes in deletedINT and the visible
' flags, all indexed from 1 up to nPoints or NumTri. Triangle side j runs from v(j) to the next
' vertex, and E(j) holds the neighbour across that side, so the contour, edge and midpoint
' routines all walk the mesh in the same way. Slope and direction come from one upward-facing
' normal. Other routines trace contour crossings to place level labels, export the mesh as XML
' lines, copy it into another instance, and compare its triangles with a second surface.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.Windows
Imports Bricscad.ApplicationServices

Partial Public Class clsDelaunay


    ''' <summary>
    ''' Tests sides 1, 2 and 3 in order and stores up to two crossing points in cut(1) and cut(2),
    ''' so cut must have at least three slots. When the second crossing is found, nextTriangle is
    ''' the neighbour across the side just tested and nextTriSideUsed is that side's number inside
    ''' the neighbour. Returns False when fewer than two distinct crossings are found.
    ''' </summary>
    Public Function firstContourCut(triangle As Integer, contour As Double, ByRef cut() As BelneNia, ByRef nextTriangle As Integer, ByRef nextTriSideUsed As Integer) As Boolean

        Dim xp As Double, yp As Double, cutHits As Integer, p1 As Integer, p2 As Integer
        cutHits = 0
        p1 = v(1, triangle)
        p2 = v(2, triangle)
        If contourCoords(p1, p2, contour, xp, yp) = True Then
            cutHits = cutHits + 1
            cut(cutHits).X = xp
            cut(cutHits).Y = yp
        End If
        p1 = v(2, triangle)
        p2 = v(3, triangle)
        If contourCoords(p1, p2, contour, xp, yp) Then
            If cutHits > 0 Then
                ' A level that passes through a vertex is reported on both sides that meet there,
                ' so a point within 0.0002 of the first one is skipped here and side 3 is still
                ' tried.
                If samePt(cut(1).X, cut(1).Y, xp, yp, 0.0002) = True Then GoTo exitHere
            End If
            cutHits = cutHits + 1
            cut(cutHits).X = xp
            cut(cutHits).Y = yp
        End If
exitHere:

        If cutHits = 2 Then
            nextTriangle = E(2, triangle)
            nextTriSideUsed = findSideForPoints(nextTriangle, p1, p2)
            ' A deleted neighbour is returned as 0, so the caller treats that side as the surface
            ' edge, although the side number has already been worked out.
            If deletedINT(nextTriangle) > 0 Then nextTriangle = 0
            Return True
        End If

        p1 = v(3, triangle)
        p2 = v(1, triangle)
        If contourCoords(p1, p2, contour, xp, yp) Then
            If cutHits > 0 Then
                ' A repeated point on side 3 leaves only one crossing, so the code jumps straight
                ' to the False return.
                If samePt(cut(1).X, cut(1).Y, xp, yp, 0.0002) = True Then GoTo exitsecondCut
            End If
            cutHits = cutHits + 1
            cut(cutHits).X = xp
            cut(cutHits).Y = yp
        End If

        If cutHits = 2 Then
            nextTriangle = E(3, triangle)
            nextTriSideUsed = findSideForPoints(nextTriangle, p1, p2)
            If deletedINT(nextTriangle) > 0 Then nextTriangle = 0
            Return True
        End If
exitsecondCut:
        Return False

    End Function

    ''' <summary>
    ''' Both axes must differ by strictly less than the tolerance, so the test is a square and not a
    ''' circle; with tolerance 0.0002, (0,0) and (0.0001,0.00015) match.
    ''' </summary>
    Private Function samePt(x1 As Double, y1 As Double, x2 As Double, y2 As Double, tolerance As Double) As Boolean

        If Math.Abs(x1 - x2) < tolerance Then
            If Math.Abs(y2 - y1) < tolerance Then
                samePt = True
                Exit Function
            End If
        End If
        samePt = False

    End Function
    ''' <summary>
    ''' Same square test extended to z, so all three differences must be under the tolerance.
    ''' </summary>
    Private Function samePt(x1 As Double, y1 As Double, z1 As Double, x2 As Double, y2 As Double, z2 As Double, tolerance As Double) As Boolean

        If Math.Abs(x1 - x2) < tolerance Then
            If Math.Abs(y2 - y1) < tolerance Then
                If Math.Abs(z2 - z1) < tolerance Then
                    samePt = True
                    Exit Function
                End If
            End If
        End If
        samePt = False

    End Function
    ''' <summary>
    ''' Reports a crossing unless the level lies more than smcontnum above both ends or below both
    ''' ends. For end heights 10 and 12, level 11 is interpolated and level 13 returns False.
    ''' Because of the smcontnum band, a level equal to an end height also counts as a crossing.
    ''' </summary>
    Private Function contourCoords(p1 As Integer, p2 As Integer, contour As Double, ByRef xp As Double, ByRef yp As Double) As Boolean

        Dim zp1 As Double, zp2 As Double

        zp1 = z(p1)
        zp2 = z(p2)

        If contour > zp1 + smcontnum And contour > zp2 + smcontnum Then
            contourCoords = False
            Exit Function
        End If
        If contour < zp1 - smcontnum And contour < zp2 - smcontnum Then
            contourCoords = False
            Exit Function
        End If

        interpolateHeightZT(p1, p2, contour, xp, yp)
        contourCoords = True

    End Function

    ''' <summary>
    ''' Writes one line per point, with its index and x, y, z to three decimals, to a fixed file and
    ''' overwrites any earlier copy; edge points get a trailing "***".
    ''' </summary>
    Public Sub printStartPts()

        Dim i As Integer 'general integers used in loops

        Dim fileNameAndPath As String

        Dim tStartList As List(Of String)
        tStartList = New List(Of String)

        Dim temp As String, tempFormat As String
        tempFormat = "######0.000"

        For i = 1 To nPoints
            temp = i.ToString + "   " + Format(x(i), tempFormat) + "   " + Format(y(i), tempFormat) + "  " + Format(z(i), tempFormat) + "  "
            If edgePoint(i) = True Then temp = temp + "***"
            tStartList.Add(temp)
        Next


        fileNameAndPath = "c:\temp\total.txt"


        IO.File.WriteAllLines(fileNameAndPath, tStartList.ToArray)


    End Sub

    ''' <summary>
    ''' Builds the triangle's normal from its three vertices and turns it into a slope; the
    ''' direction and combined versions below share the same first step.
    ''' </summary>
    Public Sub triangleSlope(trinum As Integer, ByRef slope As Double)

        Dim gradNORTHvector As Double
        Dim gradWESTvector As Double
        Dim gradVERTvector As Double
        Dim p1 As Integer
        Dim p2 As Integer
        Dim p3 As Integer

        p1 = v(1, trinum)
        p2 = v(2, trinum)
        p3 = v(3, trinum)

        gradientVector(x(p1), y(p1), z(p1), x(p2), y(p2), z(p2), x(p3), y(p3), z(p3), gradNORTHvector, gradWESTvector, gradVERTvector)

        slope = triangleSlope(gradNORTHvector, gradWESTvector, gradVERTvector)

    End Sub
    Public Sub triangleDirection(trinum As Integer, ByRef direction As Double)

        Dim gradNORTHvector As Double
        Dim gradWESTvector As Double
        Dim gradVERTvector As Double
        Dim p1 As Integer
        Dim p2 As Integer
        Dim p3 As Integer

        p1 = v(1, trinum)
        p2 = v(2, trinum)
        p3 = v(3, trinum)

        gradientVector(x(p1), y(p1), z(p1), x(p2), y(p2), z(p2), x(p3), y(p3), z(p3), gradNORTHvector, gradWESTvector, gradVERTvector)

        direction = triangleDirection(gradNORTHvector, gradWESTvector)

    End Sub
    ''' <summary>
    ''' Computes the normal only once and derives both results from it.
    ''' </summary>
    Public Sub triangleDirectionAndSlope(trinum As Integer, ByRef direction As Double, ByRef slope As Double)

        Dim gradNORTHvector As Double
        Dim gradWESTvector As Double
        Dim gradVERTvector As Double
        Dim p1 As Integer
        Dim p2 As Integer
        Dim p3 As Integer

        p1 = v(1, trinum)
        p2 = v(2, trinum)
        p3 = v(3, trinum)

        gradientVector(x(p1), y(p1), z(p1), x(p2), y(p2), z(p2), x(p3), y(p3), z(p3), gradNORTHvector, gradWESTvector, gradVERTvector)

        direction = triangleDirection(gradNORTHvector, gradWESTvector)

        slope = triangleSlope(gradNORTHvector, gradWESTvector, gradVERTvector)

    End Sub

    ''' <summary>
    ''' Cross product of (p2-p1) and (p3-p1). It is flipped when needed so that zn is never
    ''' negative, which makes the horizontal part point downhill whatever the vertex order. For
    ''' (0,0,0), (1,0,1) and (0,1,0), on the plane z = x, the result is (-1,0,1).
    ''' </summary>
    Public Sub gradientVector(x1 As Double, y1 As Double, z1 As Double, x2 As Double, y2 As Double, z2 As Double, x3 As Double, y3 As Double, z3 As Double, ByRef xn As Double, ByRef yn As Double, ByRef zn As Double)

        xn = (y2 - y1) * (z3 - z1) - (y3 - y1) * (z2 - z1)
        yn = (z2 - z1) * (x3 - x1) - (z3 - z1) * (x2 - x1)
        zn = (x2 - x1) * (y3 - y1) - (x3 - x1) * (y2 - y1)
        If zn < 0 Then
            zn = -zn
            xn = -xn
            yn = -yn
        End If

    End Sub
    ''' <summary>
    ''' Bearing of the normal's horizontal part taken from the origin, moved into the non-negative
    ''' range by adding g2PI; a level triangle has no horizontal part and gives 0.
    ''' </summary>
    Public Function triangleDirection(xn As Double, yn As Double) As Double

        Dim Xstr As Double, Ystr As Double, direction As Double

        If xn = 0 And yn = 0 Then
            direction = 0
        Else
            Xstr = 0
            Ystr = 0
            direction = calcbearing(Xstr, Ystr, xn, yn)
            If direction < 0 Then
                direction = direction + g2PI
            End If
        End If

        Return direction

    End Function
    ''' <summary>
    ''' Horizontal length of the normal divided by its vertical part, which gives rise over run; the
    ''' example normal (-1,0,1) gives 1 and a level triangle gives 0. A vertical triangle, with zn
    ''' of 0, returns the sentinel -1.0E+30 instead of dividing.
    ''' </summary>
    Public Function triangleSlope(xn As Double, yn As Double, zn As Double) As Double

        Dim slope As Double, denominator As Double

        denominator = Math.Sqrt(xn * xn + yn * yn)
        If zn = 0 Then
            triangleSlope = -1.0E+30
        Else
            slope = denominator / zn
            triangleSlope = slope
        End If

    End Function


    ''' <summary>
    ''' Passes each line's end coordinates to the four-coordinate overload.
    ''' </summary>
    Public Sub deleteTriangleByLine(lineList As List(Of clsAutocadLine))

        For Each acl In lineList
            Call deleteTriangleByLine(acl.x1, acl.y1, acl.x2, acl.y2)
        Next

    End Sub
    ''' <summary>
    ''' Clears only deletion code 3, so triangles that carry any other nonzero code stay deleted.
    ''' </summary>
    Public Sub resetLinesToDeleteTri()

        For ap = 1 To NumTri
            If deletedINT(ap) = 3 Then deletedINT(ap) = 0
        Next

    End Sub

    ''' <summary>
    ''' Appends the lines of one Surface element: a points block, then a faces block, with zeros
    ''' written for the area and elevation attributes.
    ''' </summary>
    Public Sub writeXML(xmlList As List(Of String), name As String, USFUUT As clsUSFootConversion)

        Dim qu As String = Chr(34)

        '<Surface name="EG" desc="Description">

        xmlList.Add("<Surface name=" + qu + name + qu + " desc=" + qu + "Description" + qu + ">")
        '    <SourceData></SourceData>
        xmlList.Add("<SourceData></SourceData>")
        '    <Definition surfType="TIN" area2DSurf="0" area3DSurf="0" elevMax="0." elevMin="0.">
        xmlList.Add("<Definition surfType=" + qu + "TIN" + qu + " area2DSurf=" + qu + "0" + qu + " area3DSurf=" + qu + "0" + qu + " elevMax=" + qu + "0." + qu + " elevMin=" + qu + "0." + qu + ">")
        '      <Pnts>
        '        <P id="1">389627.488 4660350.665 10.236</P>
        xmlList.Add("<Pnts>")
        ' These locals hide the fields of the same name, which is why the loop reads the
        ' coordinates through Me.
        Dim x As Double, y As Double, z As Double
        ' A scale factor below 0.0001 is replaced by 1 on the passed object itself, so the caller
        ' sees the change.
        If USFUUT.scaleFactor < 0.0001 Then USFUUT.scaleFactor = 1
        For i = 1 To nPoints
            x = USFUUT.scaleFactor * Me.x(i)
            y = USFUUT.scaleFactor * Me.y(i)
            z = USFUUT.scaleFactor * Me.z(i)
            ' Point ids are the array indexes, so face vertex numbers can be written straight from
            ' v. The y value is written before x.
            xmlList.Add("<P id=" + qu + i.ToString + qu + ">" + y.ToString + " " + x.ToString + " " + z.ToString + "</P>")
        Next
        '      </Pnts>
        '      <Faces>
        xmlList.Add("</Pnts>")
        xmlList.Add("<Faces>")
        '        <F i="1" n="2 0 0">1 2 4</F>
        '        <F n="2 0 0">1 2 4</F>
        For i = 1 To NumTri
            ' Deleted or hidden triangles still get a face line but carry i="1", which LandXML
            ' uses to mark a face as invisible. The n attribute lists the three neighbours from E,
            ' and the body lists the three vertex indexes.
            If deletedINT(i) > 0 Or visible(i) = False Then
                xmlList.Add("<F i=" + qu + "1" + qu + " n=" + qu + E(1, i).ToString + " " + E(2, i).ToString + " " + E(3, i).ToString + qu + ">" + v(1, i).ToString + " " + v(2, i).ToString + " " + v(3, i).ToString + "</F>")
            Else
                xmlList.Add("<F n=" + qu + E(1, i).ToString + " " + E(2, i).ToString + " " + E(3, i).ToString + qu + ">" + v(1, i).ToString + " " + v(2, i).ToString + " " + v(3, i).ToString + "</F>")
            End If
        Next
        '      </Faces>
        xmlList.Add("</Faces>")
        '    </Definition>
        xmlList.Add("</Definition>")
        '  </Surface>
        xmlList.Add("</Surface>")

    End Sub

    ''' <summary>
    ''' Places level labels where the user's label lines cross contour levels. For each line,
    ''' ProfileSection gives the triangle segments crossed; interpolatecont finds the levels inside
    ''' each live, visible segment; each level is filtered by major/minor settings and becomes an
    ''' MText. Every label is gathered in one collection and added to the cache at the end.
    ''' </summary>
    Public Sub drawSpecContourLabels(name As String, dtmLabelSettings As clsDTMLabelling, guidName As String)

        Dim mText As clsautocadMText
        Dim mtextObject As clsMyObjectCollection
        Dim printLabelOnMajor As Boolean, printLabelOnMinor As Boolean, tobointerList As List(Of clsXyzPoint)
        Dim trinum As Integer, textSize As Double, currentScale As Double
        Dim mview As Teigha.DatabaseServices.AnnotationScale
        Dim interPs As List(Of clsTriLineInter1)
        Dim layerName As String
        Dim levelInterval As Double, isMajor As Boolean, printLabelOnThisOne As Boolean
        Dim txtab As String, angleBetween As Double



        mtextObject = New clsMyObjectCollection
        mtextObject.updateMtext = True


        'get the major and minor flag
        If dtmLabelSettings.contourLabelling(0).chkDraw = "1" And dtmLabelSettings.contourSpecification(0).chkDraw = "1" Then
            printLabelOnMajor = True
        Else
            printLabelOnMajor = False
        End If

        If dtmLabelSettings.contourLabelling(1).chkDraw = "1" And dtmLabelSettings.contourSpecification(1).chkDraw = "1" Then
            printLabelOnMinor = True
        Else
            printLabelOnMinor = False
        End If
        ' The active drawing's annotation scale is read once and used to divide every text size
        ' below.
        mview = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.Cannoscale
        currentScale = mview.Scale
        'need to find the triangle in which the contour lies to find the direction of the text

        If dtmLabelSettings.chkLinesForContours Then
            ' An empty font name falls back to "Standard" on the settings object itself.
            If Trim(dtmLabelSettings.cboLabelFont) = "" Then dtmLabelSettings.cboLabelFont = "Standard"


            For Each line In dtmLabelSettings.INPUTcontLines.contByLine

                Call findStartingTriangle(line.x1, line.y1)
                ' Lines whose first point is in no triangle are skipped.
                If startingTriangle = 0 Then Continue For
                tobointerList = New List(Of clsXyzPoint)
                interPs = ProfileSection(line.x1, line.y1, line.x2, line.y2, ("X"))
                If interPs.Count = 0 Then
                    Continue For
                End If
                For Each interPoint In interPs
                    ' Only crossings with exactly two intersection points form a segment that can
                    ' be interpolated.
                    If interPoint.interPoints.Count = 2 Then

                        trinum = interPoint.interPoints(0).triNum

                        If deletedINT(trinum) = 0 Then
                            If Me.triangleIsVisible(trinum) Then
                                Call Me.interpolatecont(interPoint.interPoints(0).x, interPoint.interPoints(0).y, interPoint.interPoints(0).z,
                                                        interPoint.interPoints(1).x, interPoint.interPoints(1).y, interPoint.interPoints(1).z,
                                                        trinum, tobointerList, dtmLabelSettings)

                            End If
                        End If
                    End If

                Next
                levelInterval = dtmLabelSettings.txtMajorInt

                For Each cL In tobointerList

                    printLabelOnThisOne = False

                    isMajor = contourisMajor(cL.z, levelInterval)

                    If isMajor = True And printLabelOnMajor = False Then Continue For
                    If isMajor <> True And printLabelOnMinor = False Then Continue For
                    ' "ALL" and any unknown setting print every level that passed the checkbox
                    ' tests above; "MAJOR" and "MINOR" keep only that class.
                    Select Case line.setting.ToUpper
                        Case "ALL"
                            printLabelOnThisOne = True
                        Case "MAJOR"
                            If isMajor <> True Then Continue For
                            printLabelOnThisOne = printLabelOnMajor
                        Case "MINOR"
                            If isMajor Then Continue For
                            printLabelOnThisOne = printLabelOnMinor
                        Case Else
                            printLabelOnThisOne = True
                    End Select
                    If printLabelOnThisOne <> True Then Continue For
                    mText = New clsautocadMText
                    ' The level is formatted with three decimals and then passed through the
                    ' trailing-zero and trailing-decimal trimmers.
                    txtab = Format(cL.z, "#######0.000")
                    txtab = removeTrailingZero(txtab)
                    txtab = removeTrailingDecimal(txtab)
                    mText.text = txtab

                    triangleDirection(cL.triNum, angleBetween)
                    ' The two quarter-turn steps cancel, so the net result is the negated bearing,
                    ' for example 0.5 becomes -0.5, before the readability adjustment.
                    angleBetween = 1.570796326794895 - angleBetween
                    angleBetween = angleBetween - 1.570796326794895
                    Call planReadableSoAngleChanged(angleBetween)

                    mText.textAngle = angleBetween

                    If isMajor = True Then
                        ' Size divided by the annotation scale, so with size 2.5 and scale 0.01
                        ' the text is 250 units; a result below 0.001 falls back to 1.
                        textSize = dtmLabelSettings.contourLabelling(0).size / currentScale
                        mText.textStyle = dtmLabelSettings.contourLabelling(0).style
                    Else
                        textSize = dtmLabelSettings.contourLabelling(1).size / currentScale
                        mText.textStyle = dtmLabelSettings.contourLabelling(1).style
                    End If
                    If textSize < 0.001 Then textSize = 1
                    mText.textSize = textSize
                    mText.backGroundFill = True
                    mText.textHeight = 0.01
                    mText.attachmentPoint = AttachmentPoint.MiddleCenter
                    mText.x = cL.x
                    mText.y = cL.y
                    Dim layerName1 As String, addLayerExt1 As Boolean
                    addLayerExt1 = False
                    If isMajor = True Then
                        If dtmLabelSettings.contourLabelling(0).chkAddName = "1" Then addLayerExt1 = True
                        layerName1 = DTMLayerNameMaker(name, dtmLabelSettings.contourLabelling(0).layerPrefix, dtmLabelSettings.contourLabelling(0).layerSuffix, addLayerExt1)
                    Else
                        If dtmLabelSettings.contourLabelling(1).chkAddName = "1" Then addLayerExt1 = True
                        layerName1 = DTMLayerNameMaker(name, dtmLabelSettings.contourLabelling(1).layerPrefix, dtmLabelSettings.contourLabelling(1).layerSuffix, addLayerExt1)
                    End If

                    mText.textLayer = layerName1
                    mText.backGroundFill = True
                    mtextObject.updateMtext = True
                    mtextObject.mText.Add(mText)

                Next
            Next
        End If
        ' All labels go into one cache entry named "XCLINE" plus the guid, while each MText still
        ' keeps its own layer name.
        layerName = "XCLINE" + guidName
        zdat.myCache.addEntities(layerName, False, Teigha.DatabaseServices.LineWeight.LineWeight000, mtextObject)

    End Sub
    ''' <summary>
    ''' Adds a point for each multiple of the minor interval that lies between the two ends of one
    ''' triangle segment. The ends are first swapped so z rises from the first to the second; the
    ''' swaps change only these local copies.
    ''' </summary>
    Private Sub interpolatecont(x1 As Double, y1 As Double, z1 As Double, x2 As Double, y2 As Double, z2 As Double, triNum As Integer,
                                list As List(Of clsXyzPoint),
                                dtmLabelSettings As clsDTMLabelling)
        Dim zstart As Double, zEnd As Double, i As Integer, zinterInt As Double
        Dim xyzPoint As clsXyzPoint

        ' A minor interval below 0.001 is rejected, which prevents a zero or tiny step in the loop
        ' below.
        If dtmLabelSettings.txtMinorInt < 0.001 Then Exit Sub

        zstart = z1
        zEnd = z2
        If zstart > zEnd Then
            swapDouble(zstart, zEnd)
            swapDouble(x1, x2)
            swapDouble(y1, y2)
            swapDouble(z1, z2)
        End If
        ' Starts at the largest multiple of the interval at or below the lower end, rounded to
        ' five places so that small float errors don't shift the levels. For z from 10.3 to 12.1
        ' with interval 0.5, it starts at 10.0, skips it, and adds 10.5, 11.0, 11.5 and 12.0.
        zinterInt = dtmLabelSettings.txtMinorInt * Math.Floor(zstart / dtmLabelSettings.txtMinorInt)
        zinterInt = Math.Round(zinterInt, 5)
        ' The loop stops after 5000 steps at most, or earlier once the level passes the upper end.
        For i = 1 To 5000
            If inBetweenWithTolerance(zinterInt, zstart, zEnd, smcontnum) Then
                xyzPoint = New clsXyzPoint
                ' The crossing x and y come from RoadPtsInterpolate, with the level as the value
                ' interpolated against.
                myUtility.RoadPtsInterpolate(z1, x1, z2, x2, zinterInt, xyzPoint.x)
                myUtility.RoadPtsInterpolate(z1, y1, z2, y2, zinterInt, xyzPoint.y)
                xyzPoint.z = zinterInt
                xyzPoint.triNum = triNum
                list.Add(xyzPoint)
            ElseIf zinterInt > zEnd Then
                Exit Sub
            End If
            zinterInt = zinterInt + dtmLabelSettings.txtMinorInt
            If zinterInt > zEnd Then Exit Sub
        Next
    End Sub
    ''' <summary>
    ''' Unpacks a flat x,y,z array into a 1-based point array. profile(0..8) gives (8+1)/3 = 3
    ''' points in slots 1 to 3, and slot 0 stays empty.
    ''' </summary>
    Private Sub createxyz(profile() As Double, ByRef profilexy() As clsXyzPoint)
        Dim i As Integer
        ReDim profilexy((UBound(profile) + 1) / 3)
        i = -1
        For ii = 1 To UBound(profilexy)
            profilexy(ii) = New clsXyzPoint
            i = i + 1
            profilexy(ii).x = profile(i)
            i = i + 1
            profilexy(ii).y = profile(i)
            i = i + 1
            profilexy(ii).z = profile(i)
        Next ii

    End Sub


    ''' <summary>
    ''' Grows finished when it has fewer than NumTri slots; ReDim drops the old values, but every
    ''' flag from 1 to NumTri is reset to False anyway.
    ''' </summary>
    Public Sub clearfinished()

        If UBound(finished) < NumTri Then
            ReDim finished(NumTri)
        End If
        For i = 1 To NumTri
            finished(i) = False
        Next

    End Sub

    ''' <summary>
    ''' Returns False without touching midx and midy when the side has no neighbour (E of 0 or
    ''' less), though adjacent is still set. Otherwise it returns the midpoint of the shared side,
    ''' so ends (0,0) and (4,2) give (2,1).
    ''' </summary>
    Public Function returnMidPt(triNum As Integer, sideNum As Integer, ByRef adjacent As Integer, ByRef midx As Double, ByRef midy As Double) As Boolean
        'this function looks at the side requested and if there is a triangle adjacent returns the midpoint x and y
        Dim p1 As Integer, p2 As Integer

        adjacent = E(sideNum, triNum)

        If adjacent <= 0 Then
            Return False
        End If

        Call findPointsForSide(triNum, sideNum, p1, p2)
        midx = (x(p1) + x(p2)) * 0.5
        midy = (y(p1) + y(p2)) * 0.5

        Return True

    End Function
    ''' <summary>
    ''' adj must have slots 1 to 3; slot 0 is not written.
    ''' </summary>
    Public Sub returnAdjacent(triNum As Integer, adj() As Integer)
        adj(1) = E(1, triNum)
        adj(2) = E(2, triNum)
        adj(3) = E(3, triNum)
    End Sub
    Public Function returnAdjacent(triNum As Integer, adj As Integer) As Integer
        returnAdjacent = E(adj, triNum)
    End Function

    ''' <summary>
    ''' Reads the three vertex coordinates and passes them to clsACW.drawsolid, returning the solid
    ''' it creates.
    ''' </summary>
    Public Function drawSolidTriangle(trinum As Integer) As BricscadDb.AcadSolid

        Dim x1 As Double, y1 As Double, z1 As Double
        Dim x2 As Double, y2 As Double, z2 As Double
        Dim x3 As Double, y3 As Double, z3 As Double

        returnCoords(v(1, trinum), x1, y1, z1)
        returnCoords(v(2, trinum), x2, y2, z2)
        returnCoords(v(3, trinum), x3, y3, z3)

        Return clsACW.drawsolid(x1, y1, z1, x2, y2, z2, x3, y3, z3, 1)

    End Function


    ''' <summary>
    ''' Deleted triangles keep whatever visible flag they already had.
    ''' </summary>
    Public Sub setInitialTriangleVisibility(startSetting As Boolean)
        For i = 1 To NumTri
            If deletedINT(i) > 0 Then Continue For
            visible(i) = startSetting
        Next

    End Sub

    ''' <summary>
    ''' Sizes each array of the target to the source's upper bound and then copies it element by
    ''' element. v and E are copied as whole two-dimensional blocks, which works because both sides
    ''' have the same shape. edgePoint and Bin are reset to one slot, tridata is sized but left
    ''' empty, and polyBreak starts empty. Fields not set here keep whatever the target already
    ''' held.
    ''' </summary>
    Public Sub deepClone(newSurf As clsDelaunay)

        With newSurf

            ReDim .list(UBound(list))
            ReDim .duplicates(UBound(duplicates))
            ReDim .x(UBound(x))
            ReDim .y(UBound(y))
            ReDim .z(UBound(z))
            ReDim .code(UBound(code))
            ReDim .edgePoint(0)
            .polyBreak = New List(Of polyLineSegmentTYPE)
            ReDim .v(3, UBound(v, 2))
            ReDim .E(3, UBound(E, 2))
            ReDim .Bin(0)
            ReDim .tridata(NumTri)
            ReDim .deletedINT(UBound(deletedINT))
            ReDim .visible(UBound(visible))

            Array.Copy(list, .list, list.Length)
            Array.Copy(duplicates, .duplicates, duplicates.Length)
            Array.Copy(x, .x, x.Length)
            Array.Copy(y, .y, y.Length)
            Array.Copy(z, .z, z.Length)
            Array.Copy(code, .code, code.Length)

            Array.Copy(v, .v, v.Length)
            Array.Copy(E, .E, E.Length)
            Array.Copy(deletedINT, .deletedINT, deletedINT.Length)
            Array.Copy(visible, .visible, visible.Length)


            .NumTri = NumTri
            .nPoints = nPoints

        End With

    End Sub
    ''' <summary>
    ''' Adds one boundary object holding the triangle's plan outline; the vertex heights are not
    ''' passed.
    ''' </summary>
    Public Sub addTriangleBdy(triNumber As Integer, abdy As List(Of clsDTMBDYPoly0))

        Dim eg As clsDTMBDYPoly0
        eg = New clsDTMBDYPoly0

        Dim n1 As Integer, n2 As Integer, n3 As Integer
        n1 = v(1, triNumber)
        n2 = v(2, triNumber)
        n3 = v(3, triNumber)
        eg.addTriangle(x(n1), y(n1), x(n2), y(n2), x(n3), y(n3))
        abdy.Add(eg)


    End Sub
    ''' <summary>
    ''' Shifts the level of every point from 1 to nPoints by the same amount; x, y and slot 0 are
    ''' left alone.
    ''' </summary>
    Public Sub adjustHeights(adjustBy As Double)

        Dim nozVerts As Integer

        nozVerts = nPoints
        For i = 1 To nozVerts
            z(i) += adjustBy
        Next

    End Sub

    ''' <summary>
    ''' For each live triangle side with no neighbour (E of 0), appends its two end points as a
    ''' consecutive pair, with side 3 wrapping back to vertex 1. A vertex shared by two edge sides
    ''' appears once for each side. Sides that face a deleted triangle but still have a nonzero E
    ''' are not listed.
    ''' </summary>
    Public Sub zeroEdgeList(zeroPtList As List(Of sectionTYPEQZ))

        Dim i1 As Integer, i2 As Integer

        For i = 1 To NumTri
            If deletedINT(i) > 0 Then Continue For
            For j = 1 To 3
                If E(j, i) = 0 Then
                    i1 = v(j, i)
                    If j < 3 Then
                        i2 = v(j + 1, i)
                    Else
                        i2 = v(1, i)
                    End If

                    Dim s As New sectionTYPEQZ
                    With s
                        .xQZ = x(i1)
                        .yQZ = y(i1)
                        .levelQZ = z(i1)
                    End With
                    zeroPtList.Add(s)
                    Dim s2 As New sectionTYPEQZ
                    With s2
                        .xQZ = x(i2)
                        .yQZ = y(i2)
                        .levelQZ = z(i2)
                    End With
                    zeroPtList.Add(s2)
                End If
            Next
        Next


    End Sub


    ''' <summary>
    ''' Lists live, visible triangles whose plan bounding box lies wholly inside the region. The
    ''' tests are strict, so a vertex lying exactly on a region limit still counts as inside.
    ''' </summary>
    Public Sub triangleListInRegion(xminRegion As Double, yminRegion As Double, xmaxRegion As Double, ymaxRegion As Double, triList As List(Of Integer))

        Dim i As Integer, j As Integer, xmin As Double, xmax As Double, ymin As Double, ymax As Double

        For i = 1 To NumTri
            If deletedINT(i) = 0 Then
                If triangleIsVisible(i) Then
                    ' The box starts at vertex 1, and findMaxMin widens it with vertices 2 and 3.
                    xmax = x(v(1, i))
                    xmin = xmax
                    ymax = y(v(1, i))
                    ymin = ymax
                    For j = 2 To 3
                        Call findMaxMin(x(v(j, i)), xmax, xmin)
                        Call findMaxMin(y(v(j, i)), ymax, ymin)
                    Next
                    If xmax > xmaxRegion Then Continue For
                    If xmin < xminRegion Then Continue For
                    If ymax > ymaxRegion Then Continue For
                    If ymin < yminRegion Then Continue For
                    triList.Add(i)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Decides whether a triangle of this surface lies within a single triangle of the other
    ''' surface and returns that triangle in otherTriangle2, or 0. A vertex outside the other
    ''' surface ends the test. If all three vertices fall in the same other triangle, the answer is
    ''' True at once.
    ''' </summary>
    Public Function triangleInsideOtherTriangle(otherSurf2 As clsDelaunay, thisTriangle1 As Integer, ByRef otherTriangle2 As Integer) As Boolean

        Dim p() As clsTrianglePoint, cx As Double, cy As Double, otherStart As Integer, vNum2 As Integer, vNum3 As Integer, vNum4 As Integer

        otherTriangle2 = 0
        Call returnPoints(thisTriangle1, p)
        For i = 1 To 3
            p(i).othertriangleNum = otherSurf2.findStartingTriangle(p(i).x, p(i).y)
            If p(i).othertriangleNum = 0 Then
                triangleInsideOtherTriangle = False
                Exit Function
            End If
        Next
        If p(1).othertriangleNum = p(2).othertriangleNum Then
            If p(2).othertriangleNum = p(3).othertriangleNum Then
                otherTriangle2 = p(1).othertriangleNum
                triangleInsideOtherTriangle = True
                Exit Function
            End If
        End If


        'first find the centroid of the triangle
        If computePointInTriangle(thisTriangle1, cx, cy) = False Then
            triangleInsideOtherTriangle = False
            Exit Function
        End If

        'get the first point of the section with Start of Profile of surface 1
        otherStart = otherSurf2.findStartingTriangle(cx, cy)

        If otherStart = 0 Then
            triangleInsideOtherTriangle = False
            Exit Function
        End If
        'ok we are ready to see if the the nodes are different points of the triangle
        vNum2 = otherSurf2.PointIsAVertex(otherStart, p(1).x, p(1).y, 0.001)
        vNum3 = otherSurf2.PointIsAVertex(otherStart, p(2).x, p(2).y, 0.001)
        vNum4 = otherSurf2.PointIsAVertex(otherStart, p(3).x, p(3).y, 0.001)
        If vNum2 > 0 And vNum3 > 0 And vNum4 > 0 Then
            otherTriangle2 = otherStart
            triangleInsideOtherTriangle = True
            Exit Function
        End If

        'we now have at least one and possibly two vertices which are not vertices in the other surface triangle, Time to find out what is going on
        If vNum2 = 0 Then Call otherSurf2.pointOnTriangleSide(p(1).x, p(1).y, otherStart, vNum2, 0.001)
        If vNum3 = 0 Then Call otherSurf2.pointOnTriangleSide(p(2).x, p(2).y, otherStart, vNum3, 0.001)
        If vNum4 = 0 Then Call otherSurf2.pointOnTriangleSide(p(3).x, p(3).y, otherStart, vNum4, 0.001)

        ' Any case not settled here falls through to the default False return with otherTriangle2
        ' left at 0.
        If vNum2 > 0 And vNum3 > 0 And vNum4 > 0 Then
            otherTriangle2 = otherStart
            triangleInsideOtherTriangle = True
            Exit Function
        End If

        'ok this is where we might need to think quite hard, but for the moment we will assume the triangle is not fully inside the other triangle

    End Function

    ''' <summary>
    ''' Each key holds two point numbers in fixed seven-character fields, characters 1-7 and 8-14,
    ''' which Val reads. The key "     12    345" gives 12 and 345. The dictionary values are
    ''' ignored, and each pair is appended to polyBreak.
    ''' </summary>
    Public Sub addInBreaklines(breakLines As Dictionary(Of String, String))

        Dim pointNumber1 As Integer, pointNumber2 As Integer
        Dim utriLine As clsDelaunay.polyLineSegmentTYPE


        For Each line In breakLines
            pointNumber1 = Val(Mid(line.Key, 1, 7))
            pointNumber2 = Val(Mid(line.Key, 8, 7))

            utriLine = New clsDelaunay.polyLineSegmentTYPE
            utriLine.p1 = pointNumber1
            utriLine.p2 = pointNumber2
            polyBreak.Add(utriLine)
        Next

    End Sub

    ''' <summary>
    ''' Returns a 1-based array of the triangle's three corners with their point numbers and
    ''' coordinates; slot 0 stays empty.
    ''' </summary>
    Public Sub returnPoints(triNumber As Integer, ByRef p() As clsTrianglePoint)

        ReDim p(3)
        For i = 1 To 3
            p(i) = New clsTrianglePoint
            p(i).triangleNumber = triNumber
            p(i).pointNum1to3 = i
            p(i).pointNum = v(i, triNumber)
            p(i).x = x(p(i).pointNum)
            p(i).y = y(p(i).pointNum)
            p(i).z = z(p(i).pointNum)

        Next


    End Sub


    ''' <summary>
    ''' Finds the triangle that follows a vertex along a bearing. It probes a point 0.0005 away from
    ''' the vertex and accepts the triangle there if that triangle has the vertex as a corner. If
    ''' not, it halves the step three times (0.00025, 0.000125, 0.0000625) and retries.
    ''' </summary>
    Public Function nextTriangleFromVertex(vertexPt As Integer, bearing As Double, xv As Double, yv As Double) As Integer
        'we have a vertex and want to know which is the next triangle past the vertex.
        'we know a point just on the other side of the vertex   
        Dim distSetForward As Double
        distSetForward = 0.0005
        Call myUtility.sPBBandD(x(vertexPt), y(vertexPt), bearing, distSetForward, xv, yv)

        Dim gTri As Integer = findStartingTriangle(xv, yv)

        Dim fvn As Integer = findVertexNumber(gTri, vertexPt)

        If fvn > 0 Then 'we are in the right triangle

            Return gTri 'done

        End If

        Dim gTriPrev As Integer

        For i = 1 To 3

            distSetForward = distSetForward * 0.5
            Call myUtility.sPBBandD(x(vertexPt), y(vertexPt), bearing, distSetForward, xv, yv)

            gTriPrev = findStartingTriangle(xv, yv)

            fvn = findVertexNumber(gTriPrev, vertexPt)
            If fvn > 0 Then
                Return gTriPrev
            End If
        Next

        ' When no probe lands in a triangle that has the vertex, the triangle found by the last,
        ' shortest probe is returned.
        Return gTriPrev


    End Function
    ''' <summary>
    ''' Checks every vertex of each live, visible triangle against the other surface, first by its
    ''' extents and then by locating a triangle. A vertex shared by several triangles is checked
    ''' once for each of them.
    ''' </summary>
    Public Sub findAllTriangles(otherSurface As clsDelaunay)

        Dim p As Integer, vx As Double, vy As Double, otherTri As Integer, found As Integer

        ' Runs computeTriangleMaxMin on the other surface before any of its points are queried.
        otherSurface.computeTriangleMaxMin()


        For i = 1 To NumTri
            If deletedINT(i) = 0 Then
                If triangleIsVisible(i) Then
                    For j = 1 To 3
                        p = v(j, i)
                        returnPoint(p, vx, vy)
                        If otherSurface.insideSurface(vx, vy, 0.001) Then
                            otherTri = otherSurface.findStartingTriangle(vx, vy)
                            If otherTri > 0 Then
                                found = found + 1
                            End If
                        End If
                    Next
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Each coordinate must lie at least the tolerance inside the surface's extents. With extents 0
    ''' to 100 and tolerance 0.001, x = 99.9995 fails because 99.9995 + 0.001 is more than 100.
    ''' </summary>
    Public Function insideSurface(xv As Double, yv As Double, tolerance As Double) As Boolean

        insideSurface = False
        If xv + tolerance > tinMaxX Then
            Exit Function
        End If
        If xv - tolerance < tinMinx Then
            Exit Function
        End If
        If yv + tolerance > tinMaxY Then
            Exit Function
        End If
        If yv - tolerance < tinMinY Then
            Exit Function
        End If
        insideSurface = True

    End Function


End Class

' Holds plain data records for CAD entities (lines, arcs, ellipses, solids, faces, points, blocks,
' text, 2D and 3D polylines, hatching) and converts between them and Teigha geometry in the active
' Bricscad drawing. Polylines build up their Point2d vertices through addNextPoint, which drops a
' point lying within 0.0005 of the previous one. Per-segment arc angles are stored by addArcAngle
' and only become bulges when setBulge is called on a database Polyline that already has its
' vertices. The colour index table is filled once in its constructor and then searched by
' findIndex. Option Compare Text makes every string comparison in this file case-insensitive.
Option Compare Text
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Colors
Imports Bricscad.ApplicationServices
Imports Teigha.Runtime



''' <summary>
''' Keeps a drawing handle, the ObjectId resolved from it and a status code whose meaning the
''' comments below give as a sum of flags.
''' </summary>
Public Class clsTalriLor
#Disable Warning IDE0044 ' Add readonly modifier
    ''' <summary>
    ''' Set only by getObjIDFromIntHandle. It keeps its previous value, or the null id, when that
    ''' lookup fails.
    ''' </summary>
    Public myObjId As ObjectId
#Enable Warning IDE0044 ' Add readonly modifier
    Public handle As Long
    '0 -> noproblem, 2 +  from add to para,  3 +  from create line, 1 +  from divide line - so sums tell whats happened
    '4 + drain point in sewer line  ( not used if not sewer line)
    '5 + drain point at end of sewer
    Public pointStatus As Integer
    Public entityFOund As Boolean

    ''' <summary>
    ''' Stores the handle first, then asks the active document's database for the matching ObjectId
    ''' without creating one. The handle is stored even if the lookup then fails.
    ''' </summary>
    Public Sub getObjIDFromIntHandle(intHandel As Long)
        Dim myDB As Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        handle = intHandel

        Dim aHandle As New Teigha.DatabaseServices.Handle(handle)
        Dim hasHandle As Integer
        ' Any failure, such as a handle that is not in this drawing, is swallowed. Callers must
        ' therefore check myObjId themselves instead of expecting an exception.
        Try
            myObjId = myDB.Database.GetObjectId(False, aHandle, hasHandle)
        Catch ex As Exception
        End Try
    End Sub

    Public Property XEntityData() As String

End Class
Public Class clsAutocadArc
    Public arcLayer As String = "0"
    Public xc As Double
    Public yc As Double
    Public radius As Double
    Public startAngle As Double
    Public endAngle As Double
End Class
Public Class clsAutocadEllipse
    Public Layer As String = "0"
    Public location(2) As Double
    Public pmajor(2) As Double
    Public radiusRatio As Double
End Class
''' <summary>
''' Four-corner filled solid. The parameterless constructor gives it layer "0" and a red colour.
''' </summary>
Public Class clsAutocadSolid
    Public p1 As clsXyzPoint
    Public p2 As clsXyzPoint
    Public p3 As clsXyzPoint
    Public p4 As clsXyzPoint
    Public solidLayer As String
    Public colour As modStructFromRoads.myColourRec
    Public colourbyLayer As Boolean

    Public Sub New()
        p1 = New clsXyzPoint
        p2 = New clsXyzPoint
        p3 = New clsXyzPoint
        p4 = New clsXyzPoint
        solidLayer = "0"
        colour.red = 255
        colour.green = 0
        colour.blue = 0
    End Sub
    Public Sub New(p1t() As Double, p2t() As Double, p3t() As Double, layer As String)
        p1 = New clsXyzPoint(p1t(0), p1t(1), p1t(2))
        p2 = New clsXyzPoint(p2t(0), p2t(1), p2t(2))
        p3 = New clsXyzPoint(p3t(0), p3t(1), p3t(2))
        ' p4 repeats p3, so this overload always yields a three-cornered shape. colour is not set
        ' here and keeps its default field values.
        p4 = New clsXyzPoint(p3t(0), p3t(1), p3t(2))
        solidLayer = layer
    End Sub

End Class
''' <summary>
''' Four-corner face record. It mirrors clsAutocadSolid but has no by-layer flag.
''' </summary>
Public Class clsAutocadFace
    Public p1 As clsXyzPoint
    Public p2 As clsXyzPoint
    Public p3 As clsXyzPoint
    Public p4 As clsXyzPoint
    Public FaceLayer As String
    Public colour As modStructFromRoads.myColourRec
    Public Sub New()
        p1 = New clsXyzPoint
        p2 = New clsXyzPoint
        p3 = New clsXyzPoint
        p4 = New clsXyzPoint
        FaceLayer = "0"
        colour.red = 255
        colour.green = 0
        colour.blue = 0
    End Sub
    Public Sub New(p1t() As Double, p2t() As Double, p3t() As Double, layer As String)
        p1 = New clsXyzPoint(p1t(0), p1t(1), p1t(2))
        p2 = New clsXyzPoint(p2t(0), p2t(1), p2t(2))
        p3 = New clsXyzPoint(p3t(0), p3t(1), p3t(2))
        ' As with the solid, the fourth corner copies the third. colour is left at its default
        ' field values.
        p4 = New clsXyzPoint(p3t(0), p3t(1), p3t(2))
        FaceLayer = layer
    End Sub

End Class
''' <summary>
''' Two-point line with a layer. Geometry is delegated to myUtility, so bearings follow that
''' module's convention.
''' </summary>
Public Class clsAutocadLine
    Public x1 As Double
    Public y1 As Double
    Public x2 As Double
    Public y2 As Double
    Public lineLayer As String

    Public Function bearing() As Double
        Return myUtility.calcbearing(x1, y1, x2, y2)
    End Function

    Public Function averageX() As Double


        ' 0.5! is a Single literal, but 0.5 is exact, so no precision is lost. For example, x1=2
        ' and x2=6 give 4.
        Return (Me.x1 + Me.x2) * 0.5!
    End Function
    Public Function averagey() As Double


        Return (Me.y1 + Me.y2) * 0.5!
    End Function

    ''' <summary>
    ''' Writes "x1|y1|x2|y2|" with a trailing separator; the layer is not included. The function has
    ''' no As clause, so it returns Object.
    ''' </summary>
    Public Function makeString()
        Return x1.ToString + "|" + y1.ToString + "|" + x2.ToString + "|" + y2.ToString + "|"
    End Function

    ''' <summary>
    ''' Reverses makeString. With On Error Resume Next, a string with fewer than four parts leaves
    ''' the missing coordinates at their old values. Non-numeric text reads as 0 through Val, and
    ''' the empty fifth part produced by the trailing pipe is ignored.
    ''' </summary>
    Public Sub breakString(data As String)
        On Error Resume Next

        Dim parts() As String
        parts = Split(data, "|")
        x1 = Val(parts(0))
        y1 = Val(parts(1))
        x2 = Val(parts(2))
        y2 = Val(parts(3))

    End Sub

    ''' <summary>
    ''' Passes both endpoints to the same matrix through multiplyBy, start point first.
    ''' </summary>
    Public Sub transformby(matrix As clsMatrixOLD)
        matrix.multiplyBy(x1, y1)
        matrix.multiplyBy(x2, y2)
    End Sub
    Public Sub rotateForVPLabels()

    End Sub

    ''' <summary>
    ''' Only this constructor sets the layer to "0". The four-coordinate and two-point constructors
    ''' leave lineLayer as Nothing.
    ''' </summary>
    Public Sub New()

        lineLayer = "0"
    End Sub
    Public Sub New(tx1 As Double, ty1 As Double, tx2 As Double, ty2 As Double, layer As String)
        x1 = tx1
        y1 = ty1
        x2 = tx2
        y2 = ty2
        lineLayer = layer
    End Sub
    Public Sub New(tx1 As Double, ty1 As Double, tx2 As Double, ty2 As Double)
        x1 = tx1
        y1 = ty1
        x2 = tx2
        y2 = ty2
    End Sub
    Public Sub New(p1 As clsXYPoint, p2 As clsXYPoint)
        x1 = p1.x
        y1 = p1.y
        x2 = p2.x
        y2 = p2.y
    End Sub
    Public Function length() As Double
        Return myUtility.distance(x1, y1, x2, y2)
    End Function
    ''' <summary>
    ''' returns a duplicate line indexted +ve left.
    ''' Line going north cal be made west offset to by giving a -ve offset...
    ''' </summary>
    ''' <param name="offset"></param>
    ''' <returns></returns>
    Sub returnOffsetLine(offset As Double, ByRef newline As clsAutocadLine)

        Dim maybe As Double

        maybe = Me.bearing + Math.PI / 2 'so is at right angles

        newline = New clsAutocadLine()
        myUtility.sPBBandD(x1, y1, maybe, offset, newline.x1, newline.y1)
        myUtility.sPBBandD(x2, y2, maybe, offset, newline.x2, newline.y2)

    End Sub

End Class
''' <summary>
''' Same two-point geometry and string format as clsAutocadLine, but it has no layer field and
''' carries a section object. No constructor sets xsect; a caller must assign it.
''' </summary>
Public Class clsAutocadLineSection
    Public x1 As Double
    Public y1 As Double
    Public x2 As Double
    Public y2 As Double
    Public xsect As clsSection1

    Public Function bearing() As Double
        Return myUtility.calcbearing(x1, y1, x2, y2)
    End Function

    Public Function averageX() As Double


        Return (Me.x1 + Me.x2) * 0.5!
    End Function
    Public Function averagey() As Double


        Return (Me.y1 + Me.y2) * 0.5!
    End Function

    Public Function makeString()
        Return x1.ToString + "|" + y1.ToString + "|" + x2.ToString + "|" + y2.ToString + "|"
    End Function

    Public Sub breakString(data As String)
        On Error Resume Next

        Dim parts() As String
        parts = Split(data, "|")
        x1 = Val(parts(0))
        y1 = Val(parts(1))
        x2 = Val(parts(2))
        y2 = Val(parts(3))

    End Sub

    Public Sub transformby(matrix As clsMatrixOLD)
        matrix.multiplyBy(x1, y1)
        matrix.multiplyBy(x2, y2)
    End Sub
    Public Sub New()

    End Sub
    Public Sub New(tx1 As Double, ty1 As Double, tx2 As Double, ty2 As Double, layer As String)
        x1 = tx1
        y1 = ty1
        x2 = tx2
        y2 = ty2
    End Sub
    Public Sub New(tx1 As Double, ty1 As Double, tx2 As Double, ty2 As Double)
        x1 = tx1
        y1 = ty1
        x2 = tx2
        y2 = ty2
    End Sub
    Public Sub New(p1 As clsXYPoint, p2 As clsXYPoint)
        x1 = p1.x
        y1 = p1.y
        x2 = p2.x
        y2 = p2.y
    End Sub
    Public Function length() As Double

        Return myUtility.distance(x1, y1, x2, y2)
    End Function

End Class
Public Class clsAutocadPoint
    Public x As Double
    Public y As Double
    Public z As Double
    Public pointLayer As String
End Class
''' <summary>
''' The scales default to 1, so a block with unset scales is inserted at its defined size.
''' </summary>
Public Class clsAutocadBlock
    Public x As Double
    Public y As Double
    Public z As Double
    Public name As String
    Public xScale As Double = 1.0#
    Public yScale As Double = 1.0#
    Public zScale As Double = 1.0#
    Public blockLayer As String = "0"
    Public angle As Double
    Public checkForAttributes As Boolean = False
    Public Sub rotateForVPLabels()

    End Sub
End Class
Public Class clsautocadMText
    Public x As Double
    Public y As Double
    Public textLayer As String = "0"
    Public text As String
    Public textStyle As String
    ''' <summary>
    ''' Defaults to MiddleCenter, so x,y is the centre of the text box unless a caller changes it.
    ''' </summary>
    Public attachmentPoint As Teigha.DatabaseServices.AttachmentPoint = Teigha.DatabaseServices.AttachmentPoint.MiddleCenter
    Public textAngle As Double
    Public textSize As Double
    Public backGroundFill As Boolean
    Public textHeight As Double
    Public textWidth As Double

End Class
Public Class clsAutocadText
    Public x As Double
    Public y As Double
    Public textLayer As String = "0"
    Public text As String
    Public textStyle As String = "Standard"
    Public horizontalMode As TextHorizontalMode
    Public verticalMode As TextVerticalMode
    Public textAngle As Double
    Public textSize As Double
    Public additionalData As String


    Public Sub rotateForVPLabels()

    End Sub


    Public Sub transformby(matrix As clsMatrixOLD)
        matrix.multiplyBy(x, y)
    End Sub
    Public Sub New()

    End Sub
    ''' <summary>
    ''' The table layer wins unless it is blank after trimming. For example, "  " falls back to
    ''' defaultlayer.
    ''' </summary>
    Public Sub setAlternateLayers(layerfromtable As String, defaultlayer As String)
        If Trim(layerfromtable) <> "" Then
            textLayer = layerfromtable
        Else
            textLayer = defaultlayer
        End If
    End Sub
    Public Sub setAltyerNatesize(sizefromtable As Double, defaultsize As Double)

        ' Any size of 0.0001 or less, including zero and negatives, counts as missing. For
        ' example, 0 gives defaultsize and 2.5 gives 2.5.
        If sizefromtable > 0.0001 Then
            textSize = sizefromtable
        Else
            textSize = defaultsize
        End If

    End Sub
End Class
Public Class clsTempPoint
    Public x As Double
    Public y As Double
    Public Sub transformby(matrix As clsMatrixOLD)
        matrix.multiplyBy(x, y)
    End Sub

    Public Sub New()

    End Sub

    Public Sub New(xx As Double, yy As Double)
        x = xx
        y = yy
    End Sub
End Class
''' <summary>
''' 2D polyline record. coords holds the vertices in drawing order, and elevation supplies Z when
''' converting to 3D.
''' </summary>
Public Class clsAutocadPolyLine
    Public polyLineLayer As String = "0"
    Public elevation As Double
    Public coords As New List(Of Point2d)
    ''' <summary>
    ''' Slot j holds the arc angle, in radians, of the segment from vertex j to vertex j+1, as read
    ''' by setBulge. It starts with one slot and is grown by addArcAngle.
    ''' </summary>
    Public arcANgle(0) As Double
    Public roadLabel As String
    Public width As Double
    Public labellingISLine As Integer
    Public isClosed As Boolean
    Public isPipe As Boolean
    Public lineTypeScale As Double
    Public colour As modStructFromRoads.myColourRec
    Public LINEtYPE As String
    ''' <summary>
    ''' Copies every vertex into a clsPoly and forces it closed, so point-in-polygon tests work even
    ''' on an open outline.
    ''' </summary>
    Public Function setUpForPointInPolygon() As clsPoly
        Dim p As New clsPoly

        For Each pt In coords
            p.AddPointsUnstable(pt.X, pt.Y)
        Next
        p.forceClose()
        Return p
    End Function
    ''' <summary>
    ''' Copies only the layer and the vertices, appending them after any points newpoly already has.
    ''' Because addNextPoint is used, near-duplicates are dropped. Arc angles, elevation, colour and
    ''' the other fields are not copied.
    ''' </summary>
    Public Sub clone(newpoly As clsAutocadPolyLine)
        With newpoly
            .polyLineLayer = polyLineLayer
            For Each pt In coords
                .addNextPoint(pt.X, pt.Y)
            Next
        End With

    End Sub
    ''' <summary>
    ''' Reads index Count-1, so calling it on an empty polyline throws.
    ''' </summary>
    Public Function lastPt() As Point2d
        Return coords.Item(coords.Count - 1)
    End Function
    ''' <summary>
    ''' Stays False until addArcAngle accepts a location, so setBulge leaves straight polylines
    ''' untouched.
    ''' </summary>
    Dim bulgeSet As Boolean = False
    ''' <summary>
    ''' The array is first grown to Count+1 slots, keeping existing values, even when location is
    ''' then rejected. Locations outside 0..Count are ignored. For example, with 3 vertices the
    ''' array grows to indices 0..3 and location 1 is stored.
    ''' </summary>
    Public Sub addArcAngle(location As Integer, theArc As Double)
        If UBound(arcANgle) < coords.Count Then
            ReDim Preserve arcANgle(coords.Count)
        End If
        If location < 0 Or location > coords.Count Then Exit Sub
        bulgeSet = True
        arcANgle(location) = theArc

    End Sub
    ''' <summary>
    ''' Must run after the database Polyline has its vertices. The loop covers segments 0 to
    ''' NumberOfVertices-2 and is capped at the array bound.
    ''' </summary>
    Public Sub setBulge(poly As Polyline)
        If Not bulgeSet Then Exit Sub
        Dim sign As Double
        Dim bulge As Double

        Dim angle As Double
        Dim maxV As Integer
        maxV = poly.NumberOfVertices - 2

        If maxV > UBound(arcANgle) Then maxV = UBound(arcANgle)

        '3/2/16 PROBLEM IF WE DO WE DELETE OUR POLYLINE OR MAKE IT ?
        For j = 0 To maxV
            ' The bulge is first reset to 0, so earlier bulges are cleared. Angles of 0.0001 or
            ' less stay straight. bulge = tan(θ/4) with the sign flipped; for example, a stored +π
            ' (a semicircle) gives bulge -1.
            angle = Math.Abs(arcANgle(j))
            poly.SetBulgeAt(j, 0)
            If angle > 0.0001 Then
                sign = -Math.Sign(arcANgle(j))
                bulge = sign * Math.Tan(angle / 4)
                poly.SetBulgeAt(j, bulge)
            End If

        Next
    End Sub
    ''' <summary>
    ''' Point2d values cannot be changed in place, so each vertex is replaced by a shifted copy.
    ''' </summary>
    Public Sub moveX(deltax As Double)
        Dim pt As Point2d
        Dim pt2 As Point2d

        For i = 0 To coords.Count - 1
            pt = coords.Item(i)
            pt2 = New Point2d(pt.X + deltax, pt.Y)
            coords.Item(i) = pt2
        Next
    End Sub
    ''' <summary>
    ''' Only the X of the first and last vertices changes, and their Y values are kept. With a
    ''' single vertex both writes hit the same point, so x2 wins.
    ''' </summary>
    Public Sub changeEnds(x1 As Double, x2 As Double)
        If coords.Count < 1 Then Exit Sub
        Dim pt As Point2d
        Dim pt2 As Point2d

        pt = coords.Item(0)
        pt2 = New Point2d(x1, pt.Y)
        coords.Item(0) = pt2
        pt = coords.Item(coords.Count - 1)
        pt2 = New Point2d(x2, pt.Y)
        coords.Item(coords.Count - 1) = pt2

    End Sub
    Public Sub movey(deltay As Double)
        Dim pt As Point2d
        Dim pt2 As Point2d

        For i = 0 To coords.Count - 1
            pt = coords.Item(i)
            pt2 = New Point2d(pt.X, pt.Y + deltay)
            coords.Item(i) = pt2
        Next
    End Sub
    Public Sub New()

    End Sub
    'making list of x,y s applying it to a polygon and makng a new 3dpolygon from that
    Public Sub forceclose()
        If coords.Count > 0 Then
            addNextPoint(coords.Item(0))
        End If
    End Sub
    Public Sub addLine(aLine As clsAutocadLine)
        addNextPoint(aLine.x1, aLine.y1)
        addNextPoint(aLine.x2, aLine.y2)
    End Sub
    Public Sub addNextPoint(x As Double, y As Double)
        Dim aPoint As New Point2d(x, y)
        addNextPoint(aPoint)
    End Sub
    ''' <summary>
    ''' A point is dropped only when both X and Y are within 0.0005 of the last vertex. For example,
    ''' after (10,5), the point (10.0003,5.0004) is skipped but (10.001,5) is added. Earlier
    ''' vertices are not checked.
    ''' </summary>
    Public Sub addNextPoint(pt As Point2d)
        Dim p2 As Point2d
        If coords.Count = 0 Then
            coords.Add(pt)
            Exit Sub
        End If
        p2 = coords.Item(coords.Count - 1)


        If Math.Abs(p2.X - pt.X) < 0.0005 Then
            If Math.Abs(p2.Y - pt.Y) < 0.0005 Then
                Exit Sub
                ' must be same poimt
            End If
        End If
        coords.Add(pt)
    End Sub

    ''' <summary>
    ''' Z comes from elevation for every vertex. Points are added straight to the list, so no second
    ''' duplicate check is applied, and the new 3D polyline keeps layer "0".
    ''' </summary>
    Public Sub returnAs3D(ByRef new3d As clsAutocad3dPolyLine)
        new3d = New clsAutocad3dPolyLine

        For Each apt In coords
            Dim p3d As New Point3d(apt.X, apt.Y, elevation)
            new3d.coords.Add(p3d)
        Next
    End Sub

    ''' <summary>
    ''' p is read as flat pairs x0,y0,x1,y1. j steps by two because of the increment inside the loop
    ''' plus Next. p must hold an even count, or p(j+1) reads past the end. Pairs are added without
    ''' the duplicate check.
    ''' </summary>
    Public Sub addArray(p() As Double)

        Dim apt As Point2d
        For j = 0 To UBound(p)

            apt = New Point2d(p(j), p(j + 1))
            coords.Add(apt)
            j = j + 1

        Next


    End Sub
    ''' <summary>
    ''' side is 1-based, so side n runs from vertex n-1 to vertex n and must lie in 1..Count-1. For
    ''' example, (0,0),(4,2) with side 1 gives (2,1).
    ''' </summary>
    Public Sub computeMidPoint(side As Integer, ByRef midx As Double, ByRef midy As Double)
        midx = (coords.Item(side - 1).X + coords.Item(side).X) * 0.5#
        midy = (coords.Item(side - 1).Y + coords.Item(side).Y) * 0.5#
    End Sub
    ''' <summary>
    ''' side is 1-based. The value sPBUpAlong returns in offset is used as a distance along the
    ''' side. When it falls within 0..side length, with a 0.0001 tolerance, the result is the point
    ''' that far from the side's start. sqBear is the side bearing minus π/2.
    ''' </summary>
    Public Function computePointOnPolySide(sideNo As Integer, x As Double, y As Double, ByRef newx As Double, ByRef newy As Double, ByRef sqBear As Double) As Boolean
        Dim lineBear As Double
        Dim offset As Double
        Dim distalong As Double
        Dim sideLength As Double

        lineBear = myUtility.calcbearing(coords.Item(sideNo - 1).X, coords.Item(sideNo - 1).Y, coords.Item(sideNo).X, coords.Item(sideNo).Y)
        sqBear = lineBear - Math.PI / 2
        myUtility.sPBUpAlong(lineBear, coords.Item(sideNo - 1).X, coords.Item(sideNo - 1).Y, x, y, offset, distalong)
        If offset < -0.0001 Then Return False
        sideLength = myUtility.distance(coords.Item(sideNo - 1).X, coords.Item(sideNo - 1).Y, coords.Item(sideNo).X, coords.Item(sideNo).Y)
        If offset > sideLength + 0.0001 Then Return False
        myUtility.sPBBandD(coords.Item(sideNo - 1).X, coords.Item(sideNo - 1).Y, lineBear, offset, newx, newy)
        Return True

    End Function


    ''' <summary>
    ''' Returns the same square bearing as sqBear in computePointOnPolySide, without computing a
    ''' point.
    ''' </summary>
    Public Function computeMidPointSquareBearing(side As Integer) As Double
        Dim lineBear As Double
        lineBear = myUtility.calcbearing(coords.Item(side - 1).X, coords.Item(side - 1).Y, coords.Item(side).X, coords.Item(side).Y)
        lineBear -= Math.PI / 2

        Return lineBear

    End Function

    ''' <summary>
    ''' Both polylines are read as vertical runs. Returns True if either Y extreme of poly lies
    ''' within this polyline's Y range, with a 0.001 tolerance, according to inBetweenWithTolerance.
    ''' </summary>
    Public Function testVerticalVCStartEnd(poly As clsAutocadPolyLine) As Boolean 'this line against the one passed
        Dim y1, y2 As Double

        y1 = minVerticalY()
        y2 = maxVerticalY()

        Dim y11, y12 As Double

        y11 = poly.minVerticalY()
        y12 = poly.maxVerticalY()

        If inBetweenWithTolerance(y11, y1, y2, 0.001) Then Return True
        If inBetweenWithTolerance(y12, y1, y2, 0.001) Then Return True
        Return False
    End Function

    ''' <summary>
    ''' location is clamped to 1..Count-1, so at least two vertices are needed. Flag 0 picks the
    ''' segment start, 1 its midpoint and 2 its end; any other flag leaves newx and newy unchanged.
    ''' </summary>
    Public Function segmentPointsUP(location As Integer, ByRef newx As Double, ByRef newy As Double, ByRef newangle As Double, segmentpositionflag As Integer, lineflipped As Boolean, planlower As Double, planupper As Double) As Boolean

        Dim pt1, pt2, pt3 As Point2d
        Dim bool As Boolean
        bool = False

        If location < 1 Then location = 1
        If location > coords.Count - 1 Then
            location = coords.Count - 1
            bool = True
        End If
        pt1 = coords.Item(location - 1)
        pt2 = coords.Item(location)
        newangle = myUtility.calcbearing(pt1.X, pt1.Y, pt2.X, pt2.Y)


        Dim anglecross As Double
        Dim pt As Point2d
        anglecross = newangle - Math.PI / 2
        myUtility.sPBBandD(pt1, anglecross, 5, pt)
        If bool Then
            Select Case segmentpositionflag
                Case 0
                    newx = pt1.X
                    newy = pt1.Y
                Case 1
                    newx = (pt1.X + pt2.X) * 0.5#
                    newy = (pt1.Y + pt2.Y) * 0.5#
                Case 2
                    newx = pt2.X
                    newy = pt2.Y
            End Select
        Else
            Select Case segmentpositionflag
                Case 0
                    newx = pt1.X
                    newy = pt1.Y
                Case 1
                    newx = (pt1.X + pt2.X) * 0.5#
                    newy = (pt1.Y + pt2.Y) * 0.5#
                Case 2
                    newx = pt2.X
                    newy = pt2.Y
            End Select
        End If

        ' The bearing becomes π/2 minus itself before FixBearing. For example, a bearing of 0
        ' becomes π/2. The result is True only when that angle falls outside planlower..planupper.
        newangle = Math.PI / 2 - newangle
        Dim answer As Boolean = False
        FixBearing(newangle)
        If inBetweenWithTolerance(newangle, planlower, planupper, 0.0001) Then
            answer = False
        Else
            answer = True
        End If
        Return answer
    End Function
    ''' <summary>
    ''' Needs at least one vertex; a single vertex is duplicated so there are two. The last point
    ''' moves to (fudgex,fudgey), unless both are zero. The vertex before it is then placed 1 unit
    ''' away along the reverse of bearing π/2-rotate, because the distance is -1.
    ''' </summary>
    Public Sub forceFudgedLine(rotate As Double, fudgex As Double, fudgey As Double)

        If coords.Count = 1 Then
            coords.Add(New Point2d(coords.Item(0).X, coords.Item(0).Y))
        End If
        Dim x, y As Double

        Dim loc As Integer
        loc = coords.Count - 1
        setLastXY(fudgex, fudgey)
        myUtility.sPBBandD(coords.Item(loc).X, coords.Item(loc).Y, Math.PI / 2 - rotate, -1, x, y)
        coords.Item(loc - 1) = New Point2d(x, y)
        ' LINES HAVE TO BE SHORT SO CAN GO SOMETIMES WRONG CAN DO ANY WAY CROSSED LINES

    End Sub
    ''' <summary>
    ''' Keeps X and replaces only Y of the last vertex. Throws on an empty list.
    ''' </summary>
    Public Sub setLastY(yval As Double)
        Dim st As Integer
        Dim pt As Point2d

        st = coords.Count - 1
        pt = coords.Item(st)
        pt = New Point2d(pt.X, yval)
        coords.Item(st) = pt
    End Sub
    Public Sub setLastXY(xval As Double, yval As Double)
        Dim st As Integer
        Dim pt As Point2d

        ' (0,0) is treated as "no value", so this method cannot move the last point to the origin.
        If xval = 0 And yval = 0 Then Exit Sub
        st = coords.Count - 1

        pt = New Point2d(xval, yval)
        coords.Item(st) = pt
    End Sub
    ''' <summary>
    ''' Sets every vertex to the same X, giving a vertical polyline whose Y values are unchanged.
    ''' </summary>
    Public Sub resetx(newxvalue As Double)
        Dim pt As Point2d
        Dim pt2 As Point2d

        For i = 0 To coords.Count - 1
            pt = coords.Item(i)
            pt2 = New Point2d(newxvalue, pt.Y)
            coords.Item(i) = pt2
        Next
    End Sub
    ''' <summary>
    ''' On an empty list the sentinel -1E+30 is returned. maxVerticalY and minVerticalY likewise
    ''' return -1E+30 and +1E+30.
    ''' </summary>
    Public Function maxX() As Double
        Dim thex As Double
        thex = -1.0E+30
        For Each pt In coords
            thex = Math.Max(thex, pt.X)
        Next

        Return thex
    End Function
    Public Function maxVerticalY() As Double 'assumed vertical
        Dim they As Double
        they = -1.0E+30
        For Each pt In coords
            they = Math.Max(they, pt.Y)
        Next

        Return they
    End Function
    Public Function minVerticalY() As Double 'assumed vertical
        Dim they As Double
        they = 1.0E+30
        For Each pt In coords
            they = Math.Min(they, pt.Y)
        Next

        Return they
    End Function
    ''' <summary>
    ''' puts x,y points in we amuch the same as addnext pt but change logic
    ''' checks to see if just added it.
    ''' for speed will just add the lines.
    ''' 
    ''' does not check too close together or etc
    ''' a,b is the lowerleft 
    ''' a1 b1 is the upper right
    ''' (a, b, a1, b2)
    ''' a,b = > a, b2 => a1,b2 => a1,b => a,b
    ''' </summary>
    ''' <param name="xmin"></param>
    ''' <param name="ymin"></param>
    ''' <param name="xmax"></param>
    ''' <param name="ymax"></param>
    ''' <param name="xshift"></param>
    ''' <param name="yshift"></param>
    Public Sub createFromMinAndMax(xmin As Double, ymin As Double, xmax As Double, ymax As Double, xshift As Double, yshift As Double)

        addNextPoint(xmin + xshift, ymin + yshift)
        addNextPoint(xmin + xshift, ymax + yshift)
        addNextPoint(xmax + xshift, ymax + yshift)
        addNextPoint(xmax + xshift, ymin + yshift)
        addNextPoint(xmin + xshift, ymin + yshift)

    End Sub

End Class
''' <summary>
''' Uses the inherited vertices as the boundary. Its layer field is separate from the inherited
''' polyLineLayer.
''' </summary>
Public Class clsautocadhatching
    Inherits clsAutocadPolyLine
    Public hatchPattern As String
    Public hatchScale As Double
    Public layer As String

End Class
Public Class clsAutocad3dPolyLine
    Public polyLineLayer As String = "0"
    Public coords As New List(Of Point3d)
    Public roadLabel As String
    Public Sub addNextPoint(x As Double, y As Double, z As Double)
        Dim aPoint As New Point3d(x, y, z)
        addNextPoint(aPoint)
    End Sub
    ''' <summary>
    ''' A point is dropped only when X, Y and Z are all within 0.0005 of the last vertex, so a
    ''' vertical step at the same X,Y is kept.
    ''' </summary>
    Public Sub addNextPoint(pt As Point3d)
        Dim p2 As Point3d
        If coords.Count = 0 Then
            coords.Add(pt)
            Exit Sub
        End If
        p2 = coords.Item(coords.Count - 1)


        If Math.Abs(p2.X - pt.X) < 0.0005 Then
            If Math.Abs(p2.Y - pt.Y) < 0.0005 Then
                If Math.Abs(p2.Z - pt.Z) < 0.0005 Then
                    Exit Sub
                    ' must be same poimt
                End If
            End If
        End If
        coords.Add(pt)
    End Sub
    Public Function ptCount() As Integer
        Return coords.Count
    End Function
End Class
''' <summary>
''' Table of 256 indexed colours as RGB. It is built once per instance and then searched by
''' findIndex.
''' </summary>
Public Class clsAutocadIndexColours
    Private indexCol(255) As modStructFromRoads.myColourRec
    Sub New()
        Dim t As Integer
        Dim b As Byte
        Dim Colour As Integer
        Dim r, g, bl As Long
        Dim rt, gt, bt As Integer
        ' LookUpRgb packs the colour as 0xRRGGBB. For example, 0x00FF8000 splits into r=255,
        ' g=128, b=0. A negative r means the high bit was set and is turned into white. Index 0
        ' gets red -100 so no real RGB ever matches it.
        For t = 0 To 255
            b = Convert.ToByte(t)
            Colour = EntityColor.LookUpRgb(b)

            bl = Colour And &HFF
            g = (Colour And &HFF00) >> 8
            r = Colour >> 16
            If t >= 1 Then
                If r < 0 Then
                    r = 255
                    bl = 255
                    g = 255
                End If
                rt = Convert.ToInt32(r)
                gt = Convert.ToInt32(g)
                bt = Convert.ToInt32(bl)
            Else
                rt = -100
            End If
            indexCol(t).red = rt
            indexCol(t).green = gt
            indexCol(t).blue = bt
        Next

    End Sub
    Public Function findIndex(red As Integer, green As Integer, blue As Integer, ByRef indexValue As Integer, startSearch As Integer) As Boolean
        Dim t As Integer
        ' Pure black is answered with index 7 without searching the table.
        If red = 0 And green = 0 And blue = 0 Then
            indexValue = 7
            Return True
        End If
        ' Linear search that returns the first match at or after startSearch. A caller can pass a
        ' start past a previous hit to find a later index with the same RGB. startSearch must be 0
        ' or more.
        For t = startSearch To 255

            If indexCol(t).red = red Then
                If indexCol(t).blue = blue Then
                    If indexCol(t).green = green Then
                        indexValue = t
                        Return True
                    End If
                End If
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' index must be in 0..255; index 0 returns the -100 marker entry.
    ''' </summary>
    Public Function IndexRGB(index As Integer) As modStructFromRoads.myColourRec
        Return indexCol(index)
    End Function
End Class

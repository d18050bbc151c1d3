Option Compare Text
Imports System.Windows.Forms
''' <summary>
''' The project's alignments (myalign). An alignment is asked for by its number, counted from 1 in
''' the order the alignments were read or added; 0 means none. Most members hand on to the
''' alignment's own clsMyAlignment member.
''' </summary>
Public Class clsMYAlignments
    Private aligns As New List(Of clsMyAlignment)
    ''' <summary>The alignment annotation is currently drawn for.</summary>
    Public annoAlignment As clsMyAlignment

    Public Function count() As Integer
        Return aligns.Count
    End Function

    ''' <summary>The alignment numbered no, or Nothing (also for a temporary one, ID 0, unless included).</summary>
    Public Function GetAlignmentByNo(ByVal no As Integer, Optional ByVal includeTemporary As Boolean = True) As clsMyAlignment
        If no < 1 OrElse no > aligns.Count Then Return Nothing
        If Not includeTemporary AndAlso aligns(no - 1).alignid = 0 Then Return Nothing
        Return aligns(no - 1)
    End Function

    Public Function GetAlignment(ByVal alName As String, Optional ByVal includeTemporary As Boolean = True) As clsMyAlignment
        Return GetAlignmentByNo(findAlignment(alName), includeTemporary)
    End Function

    ''' <summary>The number of the alignment with this name (case ignored) or GUID, or 0.</summary>
    Public Function findAlignment(ByVal alName As String) As Integer
        For i As Integer = 0 To aligns.Count - 1
            If Trim(aligns(i).name) = Trim(alName) Then Return i + 1
        Next
        Return findalignbyGUID(alName)
    End Function

    Public Function findalignbyGUID(ByVal guid As String) As Integer
        If Trim(guid) = "" Then Return 0
        For i As Integer = 0 To aligns.Count - 1
            If Trim(aligns(i).GUIDAL) = Trim(guid) Then Return i + 1
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Maps between an alignment's GUID and its name, as guidstuffSUrface does for surfaces: read
    ''' gives the GUID of a name, write and output the name of a GUID, removeGUID the name only for
    ''' a GUID. Text that matches nothing comes back as it was.
    ''' </summary>
    Public Function guidstuffCH(ByVal strData As String, ByVal mode As GUIDSTuff) As String
        Select Case mode
            Case GUIDSTuff.read
                Dim n As Integer = findAlignment(strData)
                If n > 0 AndAlso Trim(aligns(n - 1).GUIDAL) <> "" Then Return aligns(n - 1).GUIDAL
                Return strData
            Case GUIDSTuff.write, GUIDSTuff.output, GUIDSTuff.removeGUID
                If mode = GUIDSTuff.removeGUID AndAlso Not isGUID(strData) Then Return strData
                Dim n As Integer = findalignbyGUID(strData)
                If n > 0 Then Return aligns(n - 1).name
                Return strData
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads every alignment (AL-name.xml) of the data folder, in file name order, with its
    ''' geometry built.
    ''' </summary>
    Public Sub createAlignmentList()
        aligns.Clear()
        Dim folder As String = pbFixed(zdat.filePaths.datafolder)
        If Not System.IO.Directory.Exists(folder) Then Exit Sub
        Dim files As List(Of String) = System.IO.Directory.GetFiles(folder, "AL-*.xml").ToList
        files.Sort(StringComparer.OrdinalIgnoreCase)
        For Each f As String In files
            Dim al As New clsMyAlignment
            al.name = System.IO.Path.GetFileNameWithoutExtension(f).Substring(3)
            al.dataFolder = folder
            al.readAlignment(False)
            aligns.Add(al)
        Next
    End Sub

    ''' <summary>Adds an empty alignment and returns its number; an existing name is reused.</summary>
    Public Function add(ByVal alName As String, ByVal referenceChainage As Double, ByVal description As String, ByVal save As Boolean) As Integer
        Dim no As Integer = findAlignment(alName)
        If no = 0 Then
            Dim al As New clsMyAlignment
            al.name = alName
            aligns.Add(al)
            no = aligns.Count
        End If
        setReferenceChainage(no, referenceChainage)
        SetDescription(no, description)
        If save Then aligns(no - 1).saveAlignment()
        Return no
    End Function

    ''' <summary>Adds the alignments named (ADD) or drops them (anything else) from the list.</summary>
    Public Sub passInAmendedAlignments(ByVal amended As clsMyAlignment, ByVal alName As String, ByVal action As String)
        If action = "ADD" Then
            If amended IsNot Nothing AndAlso findAlignment(alName) = 0 Then aligns.Add(amended)
        Else
            delete(alName)
        End If
    End Sub

    Public Sub delete(ByVal alName As String)
        Dim no As Integer = findAlignment(alName)
        If no > 0 Then aligns.RemoveAt(no - 1)
    End Sub

    Public Sub SetDescription(ByVal no As Integer, ByVal description As String)
        GetAlignmentByNo(no).desCription = description
    End Sub

    Public Sub setReferenceChainage(ByVal no As Integer, ByVal chainage As Double)
        GetAlignmentByNo(no).setStartChainage(chainage)
    End Sub

    Public Function name(ByVal no As Integer) As String
        Return GetAlignmentByNo(no).name
    End Function
    Public Function get_name(ByVal no As Integer) As String
        Return name(no)
    End Function
    Public Function get_description(ByVal no As Integer) As String
        Return GetAlignmentByNo(no).desCription
    End Function
    Public Function returnGUID(ByVal no As Integer) As String
        Return GetAlignmentByNo(no).GUIDAL
    End Function
    ''' <summary>True for an alignment imported from outside rather than designed here.</summary>
    Public Function isc3d(ByVal no As Integer) As Boolean
        Return GetAlignmentByNo(no).isImported
    End Function

    Public Function startingStation(ByVal no As Integer) As Double
        Return GetAlignmentByNo(no).startingStation
    End Function
    Public Function endingStation(ByVal no As Integer) As Double
        Return GetAlignmentByNo(no).endingStation
    End Function
    ''' <summary>The alignment's first chainage.</summary>
    Default Public ReadOnly Property item(ByVal no As Integer) As Double
        Get
            Return startingStation(no)
        End Get
    End Property
    ''' <summary>A station before the start becomes the start, one past the end the end.</summary>
    Public Function checkSTation(ByVal no As Integer, ByVal station As Double) As Double
        Return Math.Min(Math.Max(station, startingStation(no)), endingStation(no))
    End Function

    Public Sub fillComboList(ByVal cbo As ComboBox, ByVal clearFirst As Boolean)
        If clearFirst Then cbo.Items.Clear()
        For Each al As clsMyAlignment In aligns
            cbo.Items.Add(al.name)
        Next
    End Sub
    Public Sub fillComboList(ByVal cbo As clsComboOptions, ByVal clearFirst As Boolean)
        If clearFirst Then cbo.comboitems.Clear()
        For Each al As clsMyAlignment In aligns
            cbo.addTRX1(al.name)
        Next
    End Sub

    Public Function pointLocation(ByVal no As Integer, ByVal station As Double, ByVal offset As Double, ByRef x As Double, ByRef y As Double, ByRef bear As Double) As Boolean
        Return GetAlignmentByNo(no).pointLocation(station, offset, x, y, bear)
    End Function
    Public Function pointLocation(ByVal al As clsMyAlignment, ByVal station As Double, ByVal offset As Double, ByRef x As Double, ByRef y As Double, ByRef bear As Double) As Boolean
        Return al.pointLocation(station, offset, x, y, bear)
    End Function

    ''' <summary>
    ''' The station and offset of x,y and the bearing there. A point beside neither end's
    ''' perpendicular throws, as callers expect; checkStartEndOffsets then allows the ends.
    ''' </summary>
    Public Sub stationOffset(ByVal no As Integer, ByVal x As Double, ByVal y As Double, ByRef station As Double, ByRef offset As Double, Optional ByRef bear As Double = 0, Optional ByVal maxOffset As Double = 0)
        stationOffset(GetAlignmentByNo(no), x, y, station, offset, bear, maxOffset)
    End Sub
    ''' <summary>A maxOffset over 0 also throws for a point farther than that from the alignment.</summary>
    Public Sub stationOffset(ByVal al As clsMyAlignment, ByVal x As Double, ByVal y As Double, ByRef station As Double, ByRef offset As Double, Optional ByRef bear As Double = 0, Optional ByVal maxOffset As Double = 0)
        If Not al.checkOffsetSeg(x, y, station, offset) Then Throw New ArgumentException("Point is not beside the alignment")
        If maxOffset > 0 AndAlso Math.Abs(offset) > maxOffset Then Throw New ArgumentException("Point is too far from the alignment")
        Dim px, py As Double
        al.pointLocation(station, 0, px, py, bear)
    End Sub

    ''' <summary>As stationOffset, allowing up to limit beyond either end; a miss gives -1E+30 and False.</summary>
    Public Function checkStartEndOffsets(ByVal no As Integer, ByVal x As Double, ByVal y As Double, ByRef station As Double, ByRef offset As Double, ByRef bear As Double, ByVal limit As Double) As Boolean
        Dim al As clsMyAlignment = GetAlignmentByNo(no)
        If Not al.checkOffsetSeg(x, y, station, offset, limit) Then
            station = -1.0E+30
            Return False
        End If
        Dim px, py As Double
        al.pointLocation(station, 0, px, py, bear)
        Return True
    End Function

    ''' <summary>
    ''' From station on alignment from, square across to alignment other: its station there and
    ''' the distance across. False when the point is not beside other.
    ''' </summary>
    Public Function getSHift(ByVal from As Integer, ByVal other As Integer, ByVal station As Double, ByRef otherStation As Double, ByRef offset As Double, ByVal mode As Integer) As Boolean
        Dim x, y, b As Double
        If Not pointLocation(from, station, 0, x, y, b) Then Return False
        Return GetAlignmentByNo(other).checkOffsetSeg(x, y, otherStation, offset)
    End Function
    ''' <summary>The form with one more ByRef before mode; that one is left as it was.</summary>
    Public Function getSHift(ByVal from As Integer, ByVal other As Integer, ByVal station As Double, ByRef otherStation As Double, ByRef offset As Double, ByRef unused As Double, ByVal mode As Integer) As Boolean
        Return getSHift(from, other, station, otherStation, offset, mode)
    End Function

    Public Sub getRadius(ByVal no As Integer, ByVal station As Double, ByRef radius As Double)
        Dim x, y, b As Double, elType, hand As Integer
        GetAlignmentByNo(no).pointSegLocation(station, 0, x, y, b, radius, elType, hand)
    End Sub

    Public Function numSegs(ByVal no As Integer) As Integer
        Return GetAlignmentByNo(no).numSegments
    End Function

    Public Function returnElement(ByVal no As Integer, ByVal segNo As Integer, ByRef seg As myAlignmentSegmentTYPE) As Boolean
        Dim segs As New clsAlignmentSegments
        segs.makeAlignmentSegmentList(GetAlignmentByNo(no))
        Return segs.returnElement(segNo, seg)
    End Function

    Public Sub returnBoundingBox(ByVal no As Integer, ByRef xl As Double, ByRef yl As Double, ByRef xh As Double, ByRef yh As Double, ByVal widen As Double)
        GetAlignmentByNo(no).returnBoundingBox(xl, yl, xh, yh)
        xl -= widen : yl -= widen : xh += widen : yh += widen
    End Sub

    Public Function insideBoundingBox(ByVal no As Integer, ByVal x As Double, ByVal y As Double, ByVal tolerance As Double) As Boolean
        Return GetAlignmentByNo(no).inBoundingBox(New Teigha.Geometry.Point3d(x, y, 0), tolerance)
    End Function

    Public Sub zoomToExtents(ByVal no As Integer, ByVal offset As Double)
        GetAlignmentByNo(no).zoomToExtents(offset)
    End Sub

    Public Function addTangent(ByVal no As Integer, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Boolean
        Return GetAlignmentByNo(no).addTangent(x1, y1, x2, y2)
    End Function

    ''' <summary>Highlights are keyed by the alignment's name, so each alignment has one.</summary>
    Public Sub HighLightDrawAlignment(ByVal no As Integer, ByVal startChainage As Double, ByVal endChainage As Double, ByVal spacing As Double,
                                      ByVal leftWidth As Double, ByVal rightWidth As Double, ByVal typeOfHL As Integer)
        GetAlignmentByNo(no).HighLightDrawAlignment(startChainage, endChainage, spacing, leftWidth, rightWidth, typeOfHL, "HL|" & name(no))
    End Sub
    Public Sub HighLightDrawAlignment_REMOVE(ByVal no As Integer)
        GetAlignmentByNo(no).HighLightDrawAlignment_REMOVE("HL|" & name(no))
    End Sub

    ''' <summary>Sets x, y and the square direction of each section from its chainage.</summary>
    Public Sub addCoords(ByVal sections As List(Of clsSection2), ByVal alName As String)
        For Each s As clsSection2 In sections
            setCoords(s.gch, alName)
        Next
    End Sub
    Public Sub addCoords(ByVal sections As List(Of clsUniversalDataSection0), ByVal alName As String)
        For Each s As clsUniversalDataSection0 In sections
            setCoords(s.coords, alName)
        Next
    End Sub
    Private Sub setCoords(ByVal g As clssection2Geom, ByVal alName As String)
        Dim b As Double
        pointLocation(GetAlignment(alName), g.chainage, 0, g.x, g.y, b)
        ' pointLocation answers counterclockwise from the x axis; sections take bearings clockwise from north.
        g.bearingAhead = Math.PI / 2 - b
        g.bearingSquare = g.bearingAhead + Math.PI / 2
        g.sinSq = Math.Sin(g.bearingSquare)
        g.cosSq = Math.Cos(g.bearingSquare)
    End Sub

#Region "elements, counted from 0"
    Public Function entityCount(ByVal al As clsMyAlignment) As Integer
        Return al.numSegments
    End Function
    Public Function entityCount(ByVal no As Integer) As Integer
        Return entityCount(GetAlignmentByNo(no))
    End Function

    ''' <summary>"T" tangent, "C" arc or "S" spiral; an index past the last throws.</summary>
    Public Function typeEntity(ByVal al As clsMyAlignment, ByVal index As Integer) As String
        Return al.EntType(index + 1)
    End Function
    Public Function typeEntity(ByVal no As Integer, ByVal index As Integer) As String
        Return typeEntity(GetAlignmentByNo(no), index)
    End Function

    Public Sub curveEntity(ByVal al As clsMyAlignment, ByVal index As Integer, ByRef radius As Double, ByRef ccwFlag As Boolean, ByRef centreEasting As Double, ByRef centreNorthing As Double,
                           ByRef startEasting As Double, ByRef endEasting As Double, ByRef startNorthing As Double, ByRef endNorthing As Double, ByRef length As Double,
                           ByRef startStation As Double, ByRef endingStation As Double, ByRef direction As Double, ByRef delta As Double, ByRef PiEasting As Double, ByRef PiNorthing As Double)
        al.returnArc(index + 1, radius, ccwFlag, centreEasting, centreNorthing, startEasting, startNorthing, endEasting, endNorthing, length, startStation, endingStation, delta, PiEasting, PiNorthing)
        Dim x, y As Double
        al.pointLocation(startStation, 0, x, y, direction)
    End Sub
    Public Sub curveEntity(ByVal no As Integer, ByVal index As Integer, ByRef radius As Double, ByRef ccwFlag As Boolean, ByRef centreEasting As Double, ByRef centreNorthing As Double,
                           ByRef startEasting As Double, ByRef endEasting As Double, ByRef startNorthing As Double, ByRef endNorthing As Double, ByRef length As Double,
                           ByRef startStation As Double, ByRef endingStation As Double, ByRef direction As Double, ByRef delta As Double, ByRef PiEasting As Double, ByRef PiNorthing As Double)
        curveEntity(GetAlignmentByNo(no), index, radius, ccwFlag, centreEasting, centreNorthing, startEasting, endEasting, startNorthing, endNorthing, length, startStation, endingStation, direction, delta, PiEasting, PiNorthing)
    End Sub

    ''' <summary>
    ''' A spiral gives its stations, length, the radius it runs to, its curve's hand, centre and IP and
    ''' "I" (in) or "O" (out); startCon and endCon are the radius at each end (0 at the straight),
    ''' radialDistance the curve's shift and startDirection the bearing at its start.
    ''' </summary>
    Public Sub spiralEntity(ByVal al As clsMyAlignment, ByVal index As Integer, ByRef radius As Double, ByRef ccwFlag As Boolean, ByRef centreEasting As Double, ByRef centreNorthing As Double,
                            ByRef startEasting As Double, ByRef endEasting As Double, ByRef startNorthing As Double, ByRef endNorthing As Double, ByRef length As Double,
                            ByRef startStation As Double, ByRef endingStation As Double, ByRef direction As Double, ByRef startCon As Double, ByRef endCon As Double,
                            ByRef radialDistance As Double, ByRef startDirection As Double, ByRef spiralDirection As String, ByRef piEasting As Double, ByRef piNorthing As Double)
        Dim delta As Double
        al.returnArc(index + 1, radius, ccwFlag, centreEasting, centreNorthing, startEasting, startNorthing, endEasting, endNorthing, length, startStation, endingStation, delta, piEasting, piNorthing)
        al.returnSPiral(index + 1, startStation, endingStation, spiralDirection)
        al.returnRadius(index + 1, radius)
        length = endingStation - startStation
        al.pointLocation(startStation, 0, startEasting, startNorthing, direction)
        startDirection = direction
        Dim b As Double
        al.pointLocation(endingStation, 0, endEasting, endNorthing, b)
        If spiralDirection = "I" Then startCon = 0 : endCon = radius Else startCon = radius : endCon = 0
        Dim shift As New grassedAreas.clsSpiralParam
        shift.computeSpiral2(length, Math.Abs(radius))
        radialDistance = shift.computedShift
    End Sub
    Public Sub spiralEntity(ByVal no As Integer, ByVal index As Integer, ByRef radius As Double, ByRef ccwFlag As Boolean, ByRef centreEasting As Double, ByRef centreNorthing As Double,
                            ByRef startEasting As Double, ByRef endEasting As Double, ByRef startNorthing As Double, ByRef endNorthing As Double, ByRef length As Double,
                            ByRef startStation As Double, ByRef endingStation As Double, ByRef direction As Double, ByRef startCon As Double, ByRef endCon As Double,
                            ByRef radialDistance As Double, ByRef startDirection As Double, ByRef spiralDirection As String, ByRef piEasting As Double, ByRef piNorthing As Double)
        spiralEntity(GetAlignmentByNo(no), index, radius, ccwFlag, centreEasting, centreNorthing, startEasting, endEasting, startNorthing, endNorthing, length, startStation, endingStation, direction, startCon, endCon, radialDistance, startDirection, spiralDirection, piEasting, piNorthing)
    End Sub

    Public Sub tangentEntity(ByVal al As clsMyAlignment, ByVal index As Integer, ByRef radius As Double, ByRef ccwFlag As Boolean, ByRef centreEasting As Double, ByRef centreNorthing As Double,
                             ByRef startEasting As Double, ByRef endEasting As Double, ByRef startNorthing As Double, ByRef endNorthing As Double, ByRef length As Double,
                             ByRef startStation As Double, ByRef endingStation As Double, ByRef direction As Double)
        al.returnTangent(index + 1, startEasting, endEasting, startNorthing, endNorthing, length, startStation, endingStation, direction)
        radius = 0
    End Sub
    Public Sub tangentEntity(ByVal no As Integer, ByVal index As Integer, ByRef radius As Double, ByRef ccwFlag As Boolean, ByRef centreEasting As Double, ByRef centreNorthing As Double,
                             ByRef startEasting As Double, ByRef endEasting As Double, ByRef startNorthing As Double, ByRef endNorthing As Double, ByRef length As Double,
                             ByRef startStation As Double, ByRef endingStation As Double, ByRef direction As Double)
        tangentEntity(GetAlignmentByNo(no), index, radius, ccwFlag, centreEasting, centreNorthing, startEasting, endEasting, startNorthing, endNorthing, length, startStation, endingStation, direction)
    End Sub
#End Region
End Class

' Keeps a road's vertical profile as a chainage-ordered list of clsNRVC0 points and draws it in an
' Eyeshot viewport. addIP places each new IP by chainage. createVC, called from addIP or later by
' the caller, then links every IP to its neighbours and computes each curve, and level queries
' depend on that having run. vclevel caches the last IP it used and falls back to searchIP scans.
' draw builds the polyline through the IPs once and afterwards only replaces its vertices.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports subEyeShot
Public Class clsnrvc1
    Implements IDrawVGE
    Public parentRoad As clsNRRoad
    Public vc As New List(Of clsNRVC0)
    Private currentIP As clsNRVC0
    Private drawidentifier As New clsIDStuff
    Public linear As clsMyLinearPath
    Public Sub New(fromroad As clsNRRoad)
        drawidentifier.dataType = modenumsVGE.VGEDrawingENTITY.roadDesignProfile
        ' The drawing identifier is named after the parent road's GUID, or "Road" when there is no
        ' parent.
        parentRoad = fromroad
        If parentRoad IsNot Nothing Then
            drawidentifier.name = parentRoad.GUID
        Else
            drawidentifier.name = "Road"
        End If
    End Sub
    ''' <returns>return count of number of ips in road</returns>
    Public Function count() As Integer
        Return vc.Count
    End Function
    ''' <summary>
    ''' adds new IP song name should be called addVC not addIP
    ''' </summary>
    ''' <param name="chain">chainage of ip</param>
    ''' <param name="level">level of ip</param>
    ''' <param name="value">value coreesponding to iptype length,k or radius</param>
    ''' <param name="iptype">what does the value stand for </param>
    ''' <param name="update"> if every thing has to be updated or not</param>
    Public Sub addIP(chain As Double, level As Double, value As Double, iptype As newRoads, update As Boolean)
        ' With vcByK or vcByR the value is not stored, so the IP keeps its default type and zero
        ' length, which computeABC treats as no curve. With update False, the links and curves
        ' stay stale until createVC is called.
        Dim ip As New clsNRVC0
        Dim mysearch As Integer
        ip.IPCh.chainage = chain
        ip.IPCh.level = level
        Select Case iptype
            Case newRoads.vcByLen
                ip.IPtype = iptype
                ip.vclength.Value = value
            Case newRoads.vcByK
            Case newRoads.vcByR
        End Select
        If vc.Count = 0 Then
            vc.Add(ip)
            If update Then
                createVC()
            End If
            If parentRoad IsNot Nothing Then parentRoad.modified = True
        Else
            If chain < firstChainage() Then
                vc.Insert(0, ip)
                If update Then
                    createVC()
                End If
                If parentRoad IsNot Nothing Then parentRoad.modified = True
            ElseIf chain > lastChainage() Then
                vc.Add(ip)
                If update Then
                    createVC()
                End If
                If parentRoad IsNot Nothing Then parentRoad.modified = True
            Else
                ' For example, with IPs at 0, 100 and 200, chainage 150 falls between indices 1
                ' and 2, so findafter returns 2 and the IP goes there. On -1, for example a
                ' chainage equal to a lone IP's, nothing is added.
                mysearch = findafter(chain)
                If mysearch >= 0 Then
                    vc.Insert(mysearch, ip)
                    If parentRoad IsNot Nothing Then parentRoad.modified = True
                End If
                If update Then
                    createVC()
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' The first pass numbers the IPs and sets their links, with Nothing at the two ends. The
    ''' second pass runs after every link is in place, so each computeABC sees its final neighbours.
    ''' </summary>
    Public Sub createVC()
        Dim myprev As Integer
        Dim mycurrent As Integer
        Dim mynext As Integer
        Dim j As Integer
        Dim count As Integer = vc.Count - 1
        For j = 0 To vc.Count - 1
            vc.Item(j).IPNO = j
            myprev = j - 1
            mycurrent = j
            mynext = j + 1
            If myprev >= 0 Then
                vc.Item(j).previousIP = vc.Item(myprev)
            Else
                vc.Item(j).previousIP = Nothing
            End If
            If mynext <= count Then
                vc.Item(j).nextIP = vc.Item(mynext)
            Else
                vc.Item(j).nextIP = Nothing
            End If
        Next
        For Each myvc As clsNRVC0 In vc
            myvc.computeABC()
        Next

    End Sub
    ''' <summary>
    ''' Returns the index of the later IP of the first pair whose chainages bracket chain within
    ''' 0.01, or -1.
    ''' </summary>
    Public Function findafter(chain As Double) As Integer
        For j = 0 To vc.Count - 2
            If inBetweenWithTolerance(chain, vc.Item(j).IPCh.chainage, vc.Item(j + 1).IPCh.chainage, 0.01) Then
                Return j + 1
            End If
        Next
        Return -1
    End Function
    Public Function firstChainage() As Double
        If vc.Count = 0 Then
            ' On an empty list these sentinels let every chainage pass vclevel's range checks, and
            ' searchIP then finds nothing.
            Return -1.0E+30
        End If
        Return vc.Item(0).IPCh.chainage
    End Function
    Public Function lastChainage() As Double
        Dim lastip As Integer = vc.Count - 1
        If vc.Count = 0 Then
            Return 1.0E+30
        End If
        Return vc.Item(lastip).IPCh.chainage
    End Function
    ''' <summary>
    ''' Rejects chainages more than 0.0001 outside the IP range, then tries the cached IP so
    ''' repeated queries on one curve skip the scan. On a miss it scans from the cached IP's number,
    ''' then from the start, and keeps what it finds. The grade is discarded.
    ''' </summary>
    Public Function vclevel(chainage As Double, ByRef level As Double) As Boolean
        Dim dummy As Double
        If chainage < firstChainage() - 0.0001 Then Return False
        If chainage > lastChainage() + 0.0001 Then Return False
        If currentIP Is Nothing Then
            currentIP = searchIP(chainage, 0)
        End If
        If currentIP IsNot Nothing AndAlso currentIP.vcLevel(chainage, level, dummy) Then
            Return True
        Else
            Dim found As clsNRVC0 = Nothing
            If currentIP IsNot Nothing Then found = searchIP(chainage, currentIP.IPNO)
            If found Is Nothing Then found = searchIP(chainage, 0)
            If found Is Nothing Then Return False
            currentIP = found
            Return currentIP.vcLevel(chainage, level, dummy)
        End If
    End Function

    ''' <summary>
    ''' Scanning from startPos, it returns the first IP whose own-to-next IP span, approach tangent
    ''' or departure tangent holds the chainage within 0.0001, tested in that order, or Nothing.
    ''' </summary>
    Public Function searchIP(chainage As Double, startPos As Integer) As clsNRVC0
        Dim lastNo As Integer = vc.Count - 1
        For j = startPos To vc.Count - 1
            If j < lastNo AndAlso inBetweenWithTolerance(chainage, vc.Item(j).IPCh.chainage, vc.Item(j + 1).IPCh.chainage, 0.0001) Then
                Return vc.Item(j)
            End If
            If j > 0 Then
                ' sometimes on the tangent
                If inBetweenWithTolerance(chainage, vc.Item(j - 1).endVC.chainage, vc.Item(j).startVC.chainage, 0.0001) Then
                    Return vc.Item(j)
                End If
            End If
            If j < lastNo Then
                If inBetweenWithTolerance(chainage, vc.Item(j).endVC.chainage, vc.Item(j + 1).startVC.chainage, 0.0001) Then
                    Return vc.Item(j)
                End If
            End If
        Next
        Return Nothing
    End Function
    'draw interface
    Public ReadOnly Property identifier As clsIDStuff Implements IDrawVGE.identifier
        Get
            Return drawidentifier
        End Get
    End Property

    ''' <summary>
    ''' Only widens the bounds it is given, so the caller seeds them, and only IP points count, not
    ''' curve levels.
    ''' </summary>
    Public Sub maxMin(min As clsXYPoint, max As clsXYPoint, computeXmaxMin As Boolean) Implements IDrawVGE.maxMin
        Dim myvc As clsNRVC0
        If computeXmaxMin Then
            For Each myvc In vc
                min.x = Math.Min(min.x, myvc.IPCh.chainage)
                max.x = Math.Max(max.x, myvc.IPCh.chainage)
                min.y = Math.Min(min.y, myvc.IPCh.level)
                max.y = Math.Max(max.y, myvc.IPCh.level)
            Next
        Else

            For Each thisvc As clsNRVC0 In vc
                min.x = Math.Min(min.x, thisvc.IPCh.chainage)
                max.x = Math.Max(max.x, thisvc.IPCh.chainage)
                min.y = Math.Min(min.y, thisvc.IPCh.level)
                max.y = Math.Max(max.y, thisvc.IPCh.level)
            Next
        End If

    End Sub

    Public Sub translate(x As Double, y As Double, sx As Double, sy As Double) Implements IDrawVGE.translate
        ' not defined yet
    End Sub

    Public Sub computeTranslationAndScaling(scaling As clsVGEScaling, ByRef transx As Double, ByRef transy As Double, ByRef sx As Double, ByRef sy As Double) Implements IDrawVGE.computeTranslationAndScaling
        'not used
    End Sub

    Public Sub draw(picVertPlot As myViewPort, scaling As clsVGEScaling) Implements IDrawVGE.draw
        Dim polylinepoints As New List(Of Point3D)
        Dim worldintersectionPoint1 As New clsXYPoint
        Dim myColor As System.Drawing.Color
        If vc.Count = 0 Then
            Exit Sub
        End If
        ' Each segment adds both of its end points, so interior IPs appear twice and a single IP
        ' gives no vertices. Points go through scaleToControl into control coordinates.
        For j = 0 To vc.Count - 2
            worldintersectionPoint1.x = vc(j).IPCh.chainage
            worldintersectionPoint1.y = vc(j).IPCh.level
            polylinepoints.Add(scaling.scaleToControl(worldintersectionPoint1))
            worldintersectionPoint1.x = vc(j + 1).IPCh.chainage
            worldintersectionPoint1.y = vc(j + 1).IPCh.level
            polylinepoints.Add(scaling.scaleToControl(worldintersectionPoint1))
        Next
        myColor = System.Drawing.Color.Yellow

        ' The yellow colour is applied only when the entity is first created and added; later
        ' calls only swap its vertices.
        If linear Is Nothing Then
            Dim mylinear As New devDept.Eyeshot.Entities.LinearPath(polylinepoints.ToArray)
            linear = New clsMyLinearPath(mylinear)
            picVertPlot.Entities.Add(linear, 0, myColor)
            Exit Sub
        End If
        linear.Vertices = polylinepoints.ToArray


    End Sub
End Class

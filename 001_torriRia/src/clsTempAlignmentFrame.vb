''' <summary>
''' Keeps an editable list of clsPolyGeometryIP points (alignFrame), filled from a polyline, from a
''' clsMyAlignment via returnFrame, or point by point. findNearestIP returns the closest point's
''' index, and findNearestIPfromOffset returns the start index of the lPerp-accepted segment with
''' the smallest absolute distAlongLine; both return -1 when nothing qualifies. Callers then move,
''' delete or insert by index, and only updateIP checks the range. drawAlignFrame caches one line
''' per consecutive point pair on the "Frame" colour of cboRoadColourList's group (else "Default")
''' under the alignmentFrameTemp handle, which hideFrame refills with an empty collection.
''' setUpNewAlignment and deepClone copy the points out.
''' </summary>
Public Class clsTempAlignmentFrame
    Private alignFrame As List(Of clsPolyGeometryIP)
    Public cboRoadColourList As String
    Sub New(polyline As BricscadDb.AcadLWPolyline)
        alignFrame = New List(Of clsPolyGeometryIP)
        clsACW.polyToCoords(polyline, alignFrame, 0.8, 0.00001)
    End Sub
    Sub New(align As clsMyAlignment)
        alignFrame = New List(Of clsPolyGeometryIP)
        align.returnFrame(alignFrame)
        cboRoadColourList = align.cboRoadColourList
    End Sub
    Sub New()
        alignFrame = New List(Of clsPolyGeometryIP)
    End Sub
    Function count() As Integer
        count = alignFrame.Count
    End Function

    Sub clear()
        alignFrame = New List(Of clsPolyGeometryIP)
    End Sub

    Sub readAlignment(align As clsMyAlignment)
        alignFrame = New List(Of clsPolyGeometryIP)
        align.returnFrame(alignFrame)
        cboRoadColourList = align.cboRoadColourList
    End Sub

    Function findNearestIPfromOffset(x As Double, y As Double) As Integer
        Dim minOffset As Double, offset, distAlongLine As Double
        findNearestIPfromOffset = -1
        minOffset = 10 ^ 30
        For i = 0 To alignFrame.Count - 2
            If lPerp(alignFrame(i).x, alignFrame(i).y, alignFrame(i + 1).x, alignFrame(i + 1).y, x, y, distAlongLine) Then
                offset = Math.Abs(distAlongLine)
                If offset < minOffset Then
                    minOffset = offset
                    findNearestIPfromOffset = i
                End If
            End If
        Next i
    End Function
    Function findNearestIP(x As Double, y As Double) As Integer
        Dim minDist As Double, dist As Double
        findNearestIP = -1
        minDist = 10 ^ 30
        For i = 0 To alignFrame.Count - 1
            dist = myUtility.distance(x, y, alignFrame(i).x, alignFrame(i).y)
            If dist < minDist Then
                minDist = dist
                findNearestIP = i
            End If
        Next i
    End Function
    Sub updateIP(num As Integer, x As Double, y As Double)
        If num < 0 Or num >= alignFrame.Count Then Exit Sub
        With alignFrame(num)
            .x = x
            .y = y
        End With

    End Sub

    Sub deleteip(num As Integer)
        alignFrame.RemoveAt(num)
    End Sub

    Sub insertAfter(position As Integer, x As Double, y As Double)
        Dim newIP As clsPolyGeometryIP
        newIP = New clsPolyGeometryIP
        newIP.x = x
        newIP.y = y
        alignFrame.Insert(position, newIP)
    End Sub
    Sub insertAtStart(x As Double, y As Double)
        Dim newIP As clsPolyGeometryIP
        newIP = New clsPolyGeometryIP
        newIP.x = x
        newIP.y = y
        alignFrame.Insert(0, newIP)
    End Sub

    Sub addIP(x As Double, y As Double)
        Dim newIP As clsPolyGeometryIP
        newIP = New clsPolyGeometryIP
        newIP.x = x
        newIP.y = y
        alignFrame.Add(newIP)
    End Sub
    Sub addIP(IP As clsPolyGeometryIP)
        alignFrame.Add(IP)
    End Sub
    Sub addIP(x As Double, y As Double, radius As Double)
        Dim newIP As clsPolyGeometryIP
        newIP = New clsPolyGeometryIP
        newIP.x = x
        newIP.y = y
        newIP.radius = radius
        alignFrame.Add(newIP)
    End Sub

    Sub drawAlignFrame()
        Dim handle As String
        handle = garsaTor.alignmentFrameTemp
        Dim myColl As New clsMyObjectCollection
        Dim newLine As clsAutocadLine
        Dim colGroup As clsNameColours1
        Dim lineColour As String
        Dim lWeight As Teigha.DatabaseServices.LineWeight
        Dim myCol As myColourRec, strMaterial As String
        lWeight = Teigha.DatabaseServices.LineWeight.ByLayer
        If Not zdat.localRoadColourList33.returnColourGroup(cboRoadColourList, colGroup) Then zdat.localRoadColourList33.returnColourGroup("Default", colGroup)
        colGroup.returnRGB("Frame", lineColour)
        zdat.localRoadLayers.findlayer(lineColour, myCol, strMaterial)
        zdat.myLayers.createLayer(lineColour, myCol, strMaterial, lWeight, False)
        For i = 0 To alignFrame.Count - 2
            newLine = New clsAutocadLine
            newLine.x1 = alignFrame(i).x
            newLine.y1 = alignFrame(i).y
            newLine.x2 = alignFrame(i + 1).x
            newLine.y2 = alignFrame(i + 1).y
            newLine.lineLayer = lineColour
            myColl.lines.Add(newLine)
        Next i
        myColl.updateLines = True
        zdat.myCache.addEntities(handle, True, zdat.myDefaults.alignmentFrameLineWeight, myColl)

    End Sub

    Sub hideFrame()
        Dim handle As String
        handle = garsaTor.alignmentFrameTemp
        Dim myColl As New clsMyObjectCollection
        myColl.updateLines = True
        myColl.updateArcs = True
        zdat.myCache.addEntities(handle, True, Teigha.DatabaseServices.LineWeight.ByLayer, myColl)

    End Sub

    Sub returnIPXY(ipNo As Integer, ByRef x As Double, ByRef y As Double)
        x = alignFrame(ipNo).x
        y = alignFrame(ipNo).y
    End Sub

    Sub setUpNewAlignment(newAlign As clsMyAlignment)
        For Each IP As clsPolyGeometryIP In alignFrame
            newAlign.addHorizIP(IP.x, IP.y, IP.radius, 0, 0, -1)
        Next
    End Sub

    Sub deepClone(newTempFrame As clsTempAlignmentFrame)
        newTempFrame.clear()
        For Each vert As clsPolyGeometryIP In alignFrame
            Dim newVert As New clsPolyGeometryIP
            vert.deepClone(newVert)
            newTempFrame.addIP(newVert)
        Next
    End Sub

End Class

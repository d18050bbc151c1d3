' Collects general helpers for drawing and road-section work. They clean up a polyline's small
' loops by offsetting it out and back, clip segments and offset ranges to left and right limits,
' and build superelevation entries between two chainages. They also move profile text
' specifications between a DataGridView, objects and a delimited string, and parse and format
' numbers. Many numeric helpers treat any value below -1E29 as undefined and return -1E30 for
' blank input; writeDoubleToTextBox, startEndChainagesDefined and interpolateValue all honour
' this. Option Compare Text makes string comparisons here case-insensitive, which affects the
' Select Case on entity codes and the digit test in getnumber.
Option Compare Text
Option Strict Off
Option Explicit On
Imports BricscadApp
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports BricscadDb
Imports BricscadGe
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.Compatibility
Imports RoadsDrainsCommunicator
Partial Public Module modStandardRoutines


    ''' <summary>
    ''' Offsets the polyline by +0.01 and offsets each result back by -0.01, then repeats with -0.01
    ''' followed by +0.01, and keeps only the returned piece with the largest absolute area. Every
    ''' intermediate result and every other final piece is deleted. newlayer receives the source
    ''' layer name plus "-Offset" and that layer is created, but the kept polyline's layer is not
    ''' set here. If an offset throws, the original polyline is returned. The clsIgnoreObjectModify
    ''' instance is reset on each exit path.
    ''' </summary>
    Public Function fixpolyloops(ByVal polyLine As AcadLWPolyline, ByRef newlayer As String) As AcadLWPolyline

        'first delete all the small pieces.
        'get the original area
        Dim keep As AcadLWPolyline
        Dim holdingArea As Double = polyLine.Area
        Dim areaSq As Double
        Dim maxArea As Double = 0
        Dim deletedPolys As New List(Of AcadLWPolyline)
        Dim deletedOriginal As New List(Of AcadLWPolyline)
        Dim delta As Double
        Dim results As Object
        Dim piece As AcadLWPolyline
        Dim newPieces As Object
        Dim newPiece As AcadLWPolyline
        Dim ignored As New clsIgnoreObjectModify
        delta = 0.01
        Try
            ' Offset returns an array of new entities, which may hold more than one piece when the
            ' outline splits.
            results = polyLine.Offset(delta)
        Catch ex As Exception
            ignored.resetIgnoreSetting()
            Return polyLine
        End Try

        newlayer = polyLine.Layer & "-Offset"
        clsACW.addLayer(newlayer)
        ' Each first-stage piece is recorded so it can be deleted at the end, then offset back by
        ' the opposite distance so its outline returns near the original.
        For j As Integer = 0 To UBound(results)
            piece = results(j)
            deletedOriginal.Add(piece)
            Try
                newPieces = piece.Offset(-delta)
            Catch ex As Exception
                ' If the back-offset fails in this pass, the pieces created so far and all
                ' first-stage results are deleted before the original is returned.
                For Each poly In deletedPolys
                    poly.Delete()
                Next
                For m As Integer = 0 To UBound(results)
                    results(m).Delete()
                Next m
                ignored.resetIgnoreSetting()
                Return polyLine
            End Try

            For k As Integer = 0 To UBound(newPieces)
                newPiece = newPieces(k)
                deletedPolys.Add(newPiece)
            Next k
        Next j

        'now do the same for negative offset
        delta = -0.01
        Try
            results = polyLine.Offset(delta)
        Catch ex As Exception
            ignored.resetIgnoreSetting()
            Return polyLine
        End Try
        For j As Integer = 0 To UBound(results)
            piece = results(j)
            deletedOriginal.Add(piece)
            Try
                newPieces = piece.Offset(-delta)
            Catch ex As Exception
                ignored.resetIgnoreSetting()
                Return polyLine
            End Try
            For k As Integer = 0 To UBound(newPieces)
                newPiece = newPieces(k)
                deletedPolys.Add(newPiece)
            Next k
        Next j
        ' Area is compared as an absolute value so a piece's direction doesn't matter; for
        ' example, pieces of area 0.002 and 150.3 leave 150.3 as keep.
        For Each poly In deletedPolys
            areaSq = Math.Abs(poly.Area)
            If areaSq > maxArea Then
                maxArea = areaSq
                keep = poly
            End If
        Next
        For Each poly In deletedPolys
            ' Pieces are matched to keep by Handle, so only the largest one survives.
            If poly.Handle <> keep.Handle Then
                poly.Delete()
            End If
        Next
        For Each poly In deletedOriginal
            'delete the original polys.
            poly.Delete()
        Next
        ignored.resetIgnoreSetting()
        Return keep
    End Function
    ''' <summary>
    ''' Membership test that ignores case and surrounding spaces; checkValue is normalised once, so
    ''' " abc " matches "ABC".
    ''' </summary>
    Public Function inmylist(ByVal thelist() As String, ByVal checkValue As String) As Boolean
        Dim value As String
        checkValue = Trim(UCase(checkValue))
        For Each value In thelist
            If Trim(UCase(value)) = checkValue Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Same test as the array overload, for a List.
    ''' </summary>
    Public Function inmylist(ByVal thelist As List(Of String), ByVal checkValue As String) As Boolean
        Dim value As String
        checkValue = Trim(UCase(checkValue))
        For Each value In thelist
            If Trim(UCase(value)) = checkValue Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Returns distToCl, made negative when the point is nearer the centreline than the auxiliary
    ''' point, but only when at least one distance reaches testDist. Example: 5, 8 and 3 give -5; 1,
    ''' 2 and 3 give +1 because neither distance reaches 3.
    ''' </summary>
    Public Function figureOffsetFrom2Pts(ByVal distToCl As Double, ByVal distToAuxPt As Double, ByVal testDist As Double) As Double
        'sorts out the sign with -ve to the left.
        If distToCl >= testDist Or distToAuxPt >= testDist Then
            If distToCl < distToAuxPt Then

                'point is to left
                Return -distToCl
            Else
                Return distToCl
            End If
        Else
            Return distToCl
        End If
    End Function
    ''' <summary>
    ''' Builds interpolatedlist for the range startx to endx from startlist, which the search
    ''' expects in ascending returnX order. The first entry is interpolated at startx, each original
    ''' entry inside the range follows, and an entry interpolated at endx ends the list when endx
    ''' doesn't fall on an original point. startEntry is where the search starts, and nextentry
    ''' returns where the next call can continue.
    ''' </summary>
    Public Sub interpolateIntoSuperList(ByVal startx As Double,
            ByVal endx As Double,
            ByRef startEntry As Integer,
            ByVal startlist As List(Of clsSuperEntry0),
            ByRef interpolatedlist As List(Of clsSuperEntry0),
            ByRef nextentry As Integer)

        interpolatedlist = New List(Of clsSuperEntry0)
        Dim newentry As clsSuperEntry0
        Dim lastStartEntryAdded As clsSuperEntry0 = Nothing
        Dim lastStartEntryAddedNo As Integer
        'first work out where we start, go back one.
        Dim i As Integer
        Dim firstx As Double
        Dim lastx As Double
        Dim checky As Double = 0.001
        Dim spec1 As Double

        ' The loop stops at Count-2 because each step reads the pair i and i+1.
        For i = startEntry To startlist.Count - 2 'let the check below handle the last entry
            firstx = startlist(i).returnX
            lastx = startlist(i + 1).returnX
            If inBetweenWithTolerance(startx, firstx, lastx, checky) = True Then
                'this is the first entry
                newentry = New clsSuperEntry0
                newentry.chainage = startx
                ' leftXFall comes from the returnY1 values of the bracketing pair and rightXFall
                ' from returnY2, both evaluated at startx.
                myUtility.RoadPtsInterpolate(startlist(i).returnX, startlist(i).returnY1,
                            startlist(i + 1).returnX, startlist(i + 1).returnY1,
                            newentry.chainage, newentry.leftXFall)
                myUtility.RoadPtsInterpolate(startlist(i).returnX, startlist(i).returnY2,
                            startlist(i + 1).returnX, startlist(i + 1).returnY2,
                            newentry.chainage, newentry.rightXFall)

                interpolatedlist.Add(newentry)
                lastStartEntryAdded = newentry
                nextentry = i + 1
                Exit For
            End If
        Next
        Dim j As Integer
        ' When no pair brackets startx, the list stays empty and nextentry is left as passed in.
        If interpolatedlist.Count = 0 Then Exit Sub
        For j = nextentry To startlist.Count - 1
            spec1 = startlist(j).returnX
            If inBetweenWithTolerance(spec1, startx, endx, checky) = True Then
                'store this entry number
                lastStartEntryAddedNo = j
                ' Skips an original entry within 0.001 of the last added one, so a point on startx
                ' isn't added twice.
                If Math.Abs(startlist(j).returnX - lastStartEntryAdded.returnX) > 0.001 Then
                    lastStartEntryAdded = startlist(j)
                    interpolatedlist.Add(lastStartEntryAdded)
                End If
            Else
                ' The first entry past the range marks where copying ends; its index is used below
                ' as the upper point for the endx interpolation.
                lastStartEntryAddedNo = j
                Exit For
            End If
        Next
        ' Steps back one, so the next call begins its search at the pair that brackets this
        ' range's end.
        nextentry = lastStartEntryAddedNo - 1
        'lastStartEntryAddedNo is one higher than any point in the end range. so we test to see if we need to interpolate.
        If Math.Abs(endx - startlist(lastStartEntryAddedNo).returnX) > 0.001 Then
            If inBetweenWithTolerance(endx, startlist(lastStartEntryAddedNo - 1).returnX, startlist(lastStartEntryAddedNo).returnX, checky) = True Then
                newentry = New clsSuperEntry0
                newentry.chainage = endx
                ' Here the later point of the pair is passed first, the reverse of the startx
                ' case.
                myUtility.RoadPtsInterpolate(startlist(lastStartEntryAddedNo).returnX, startlist(lastStartEntryAddedNo).returnY1, startlist(lastStartEntryAddedNo - 1).returnX, startlist(lastStartEntryAddedNo - 1).returnY1, newentry.chainage, newentry.leftXFall)
                myUtility.RoadPtsInterpolate(startlist(lastStartEntryAddedNo).returnX, startlist(lastStartEntryAddedNo).returnY2, startlist(lastStartEntryAddedNo - 1).returnX, startlist(lastStartEntryAddedNo - 1).returnY2, newentry.chainage, newentry.rightXFall)
                interpolatedlist.Add(newentry)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies the tangent's end points into OLType values and uses the OLType overload.
    ''' </summary>
    Public Function clip(ByVal vctangent As clsFrmVCElementTangent,
            ByRef leftLimit As Double,
            ByRef rightLimit As Double,
            ByRef x1 As Double,
            ByRef y1 As Double,
            ByRef x2 As Double,
            ByRef y2 As Double) As Boolean
        'clips a double into x1,y1 (-ve to left) to x2,y2
        Dim p1, p2 As OLType
        p1.offset = vctangent.x1
        p1.level = vctangent.y1
        p2.offset = vctangent.x2
        p2.level = vctangent.y2
        Return clip(p1, p2, leftLimit, rightLimit, x1, y1, x2, y2)
    End Function
    ''' <summary>
    ''' Clips the segment p1 to p2 to the limits, expecting p1.offset &lt;= p2.offset. It returns
    ''' False, with outputs untouched, when the segment lies wholly beyond either limit. Example: p1
    ''' (-10, 5), p2 (10, 7) with limits -4 and 20 gives x1 = -4 with y1 interpolated, x2 = 10 and
    ''' y2 = 7.
    ''' </summary>
    Public Function clip(ByRef p1 As OLType,
            ByRef p2 As OLType,
            ByRef leftLimit As Double,
            ByRef rightLimit As Double,
            ByRef x1 As Double,
            ByRef y1 As Double,
            ByRef x2 As Double,
            ByRef y2 As Double) As Boolean
        'clips a double into x1,y1 (-ve to left) to x2,y2
        clip = False
        If p1.offset >= rightLimit Then Exit Function
        If p2.offset <= leftLimit Then Exit Function
        ' The 0.0001 tolerance keeps an end point that is only just outside a limit, instead of
        ' interpolating a new one.
        If p1.offset + 0.0001 >= leftLimit Then
            x1 = p1.offset
            y1 = p1.level
        Else
            x1 = leftLimit
            myUtility.RoadPtsInterpolate(p1.offset, p1.level, p2.offset, p2.level, x1, y1)
        End If
        If p2.offset - 0.0001 <= rightLimit Then
            x2 = p2.offset
            y2 = p2.level
        Else
            x2 = rightLimit
            myUtility.RoadPtsInterpolate(p1.offset, p1.level, p2.offset, p2.level, x2, y2)
        End If
        Return True
    End Function
    ''' <summary>
    ''' Offset-only form of the clip; for example, offsets 2 and 12 with limits 0 and 10 give 2 and
    ''' 10.
    ''' </summary>
    Public Function clip(ByVal offset1 As Double,
            ByVal offset2 As Double,
            ByRef leftLimit As Double,
            ByRef rightLimit As Double,
            ByRef x1 As Double,
            ByRef x2 As Double) As Boolean
        'clips rso
        clip = False
        If offset1 >= rightLimit Then Exit Function
        If offset2 <= leftLimit Then Exit Function
        If offset1 + 0.0001 >= leftLimit Then
            x1 = offset1
        Else
            x1 = leftLimit
        End If
        If offset2 - 0.0001 <= rightLimit Then
            x2 = offset2
        Else
            x2 = rightLimit
        End If
        Return True
    End Function
    ''' <summary>
    ''' Appends one item for each grid row whose first cell isn't blank, adding to whatever
    ''' itemsFromFlex already holds. Val turns non-numeric decimals or heights into 0.
    ''' </summary>
    Public Sub readProfileTextSpecification(ByVal itemsFromFlex As List(Of clsFrmProfLevelsVC0), ByVal flex As DataGridView)
        Dim newItem As clsFrmProfLevelsVC0
        For j As Integer = 0 To flex.Rows.Count - 1
            If Trim(flex.Rows(j).Cells(0).Value) <> "" Then
                newItem = New clsFrmProfLevelsVC0
                itemsFromFlex.Add(newItem)
                newItem.itemNo = flex.Rows(j).Cells(0).Value
                newItem.prefix = flex.Rows(j).Cells(1).Value
                newItem.suffix = flex.Rows(j).Cells(2).Value
                newItem.decimals = Val(flex.Rows(j).Cells(3).Value)
                newItem.overRideLayer = flex.Rows(j).Cells(4).Value
                newItem.textHt = Val(flex.Rows(j).Cells(5).Value)
                newItem.chkActive = "0"
                Try
                    ' CBool throws on an empty or non-boolean cell, and the catch leaves the flag
                    ' at "0".
                    If CBool(flex.Rows(j).Cells(6).Value) Then
                        newItem.chkActive = "1"
                    Else
                        newItem.chkActive = "0"
                    End If

                Catch ex As Exception

                End Try
                newItem.chkMerge = "0"
                Try
                    If CBool(flex.Rows(j).Cells(7).Value) Then
                        newItem.chkMerge = "1"
                    Else
                        newItem.chkMerge = "0"
                    End If

                Catch ex As Exception

                End Try
            End If
        Next
    End Sub
    ''' <summary>
    ''' Clears the grid, then writes one row per item. A row is added whenever fewer than j+2 rows
    ''' exist, so at least one row stays below the last row written.
    ''' </summary>
    Public Sub writeProfileTextSpecification(ByVal items As List(Of clsFrmProfLevelsVC0), ByVal flex As DataGridView)
        Dim j As Integer = 0
        clearFlex(flex, False)
        For Each t In items
            If j + 2 > flex.Rows.Count Then
                flex.Rows.Add()
            End If
            flex.Rows(j).Cells(0).Value = t.itemNo
            flex.Rows(j).Cells(1).Value = t.prefix
            flex.Rows(j).Cells(2).Value = t.suffix
            flex.Rows(j).Cells(3).Value = t.decimals.ToString
            flex.Rows(j).Cells(4).Value = t.overRideLayer
            ' Text height is shown via fPbFormat with width 10 and 3 decimals, trimmed.
            flex.Rows(j).Cells(5).Value = Trim(myUtility.fPbFormat(t.textHt, 10, 3))
            Try
                If t.chkActive = "1" Then
                    flex.Rows(j).Cells(6).Value = True
                Else
                    flex.Rows(j).Cells(6).Value = False
                End If
            Catch ex As Exception

            End Try
            Try
                If t.chkMerge = "1" Then
                    flex.Rows(j).Cells(7).Value = True
                Else
                    flex.Rows(j).Cells(7).Value = False
                End If
            Catch ex As Exception
            End Try

            j += 1
        Next
    End Sub
    ''' <summary>
    ''' Each item's makeString is followed by the "\#@" separator, including after the last, so the
    ''' string ends with a separator.
    ''' </summary>
    Public Function makeStringProfileTextSpecification(ByVal items As List(Of clsFrmProfLevelsVC0)) As String
        Dim theString As String = ""
        For Each t In items
            theString = theString & t.makeString & "\#@"
        Next
        Return theString
    End Function
    ''' <summary>
    ''' Replaces items with a new list; blank pieces, including the one after the trailing
    ''' separator, are skipped, so makeStringProfileTextSpecification output splits back into the
    ''' same number of items.
    ''' </summary>
    Public Sub breakStringProfileTextSpecification(ByVal data As String, ByRef items As List(Of clsFrmProfLevelsVC0))
        Dim thePieces() As String
        thePieces = Split(data, "\#@")
        items = New List(Of clsFrmProfLevelsVC0)
        Dim newitem As clsFrmProfLevelsVC0
        For Each t In thePieces
            If Trim(t) <> "" Then
                newitem = New clsFrmProfLevelsVC0
                newitem.breakString(t)
                items.Add(newitem)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Corners may come in any order because reversed pairs are swapped. The 0.0001 tolerance
    ''' widens the box, so (10.00005, 5) lies inside (10, 0)-(0, 5).
    ''' </summary>
    Public Function fPBPointInRange(ByVal XMin As Double,
        ByVal YMin As Double,
        ByVal XMax As Double,
        ByVal YMax As Double,
        ByVal X As Double,
        ByVal Y As Double) As Boolean

        If XMin > XMax Then swapDouble(XMin, XMax)
        If YMin > YMax Then swapDouble(YMin, YMax)
        If X + 0.0001 < XMin Then Return False
        If X - 0.0001 > XMax Then Return False
        If Y + 0.0001 < YMin Then Return False
        If Y - 0.0001 > YMax Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Tests only the angular position of the point between the start and end radii, not its
    ''' distance from the centre. A radius below 0.0001 counts as inside. The cross products against
    ''' the start and end points are scaled by the radius before the 0.0001 tests. iHand = 1 selects
    ''' one sign pattern and any other value the mirrored pattern.
    ''' </summary>
    Public Function fPBPointInArc(ByRef CurveCentrex As Double,
        ByRef CurveCentreY As Double,
      ByRef StartCveX As Double,
      ByRef StartCveY As Double,
      ByRef EndCveX As Double,
      ByRef EndCveY As Double,
      ByRef radius As Double,
      ByRef X As Double,
      ByRef Y As Double,
      ByRef iHand As Integer) As Boolean
        'assume p1 start, p2 end
        If Math.Abs(radius) < 0.0001 Then
            Return True
        End If
        Dim centre As BelneNia
        Dim s As BelneNia
        Dim e As BelneNia
        Dim t As BelneNia
        centre.X = CurveCentrex : centre.Y = CurveCentreY
        s.X = StartCveX : s.Y = StartCveY
        e.X = EndCveX : e.Y = EndCveY
        t.X = X : t.Y = Y

        Dim crossSE As Double = CrossProd(centre, s, t)
        Dim crossES As Double = CrossProd(centre, e, t)
        crossSE = crossSE / Math.Abs(radius)
        crossES = crossES / Math.Abs(radius)
        If iHand = 1 Then
            ' Points lying on the start or end radius within tolerance are accepted before the
            ' strict sign test.
            If Math.Abs(crossSE) < 0.0001 And crossES < 0.0001 Then
                Return True
            End If
            If Math.Abs(crossES) < 0.0001 And crossSE > -0.0001 Then
                Return True
            End If
            If crossSE >= 0.0# And crossES <= 0.0# Then Return True
        Else
            If Math.Abs(crossES) < 0.0001 And crossSE < -0.0001 Then
                Return True
            End If
            If Math.Abs(crossSE) < 0.0001 And crossES > 0.0001 Then
                Return True
            End If
            If crossSE <= 0.0# And crossES >= 0.0# Then Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' IntPtr.Size gives the pointer size of the running process, so a 32-bit process on a 64-bit
    ''' Windows returns False.
    ''' </summary>
    Public Function is64() As Boolean
        Dim is64bitSystem As Boolean
        If IntPtr.Size = 4 Then
            is64bitSystem = False
            Return False
        ElseIf IntPtr.Size = 8 Then
            is64bitSystem = True
            Return True
        End If

    End Function
    ''' <summary>
    ''' Chooses the settings folder by process bitness; the path ends in a backslash so callers can
    ''' append a file name.
    ''' </summary>
    Public Function autocadIniFilePath() As String
        If is64() Then
            Return "C:\ProgramData\DORMELIA\ARD\Program Settings\"
        Else
            Return "C:\Documents and Settings\All Users\DORMELIA\ARD\Program Settings\"
        End If
    End Function
    ''' <summary>
    ''' Chooses the help folder by process bitness; the returned path ends in a backslash.
    ''' </summary>
    Public Function autocadHelpFilePath() As String
        If is64() Then
            Return "C:\ProgramData\Autodesk\ApplicationPlugins\ARD.bundle\Contents\Resources\Help\"
        Else
            Return "C:\Documents and Settings\All Users\Autodesk\ApplicationPlugins\ARD.bundle\Contents\Resources\Help\"
        End If
    End Function
    ''' <summary>
    ''' Prefixes the routine name to the caller's first line, which changes the passed list. It then
    ''' adds a blank separator line and appends everything to logfileName; a null or empty list
    ''' writes nothing.
    ''' </summary>
    Sub logmessage(ByVal routine As String, ByVal message As List(Of String))
        If message Is Nothing Then Exit Sub
        If message.Count = 0 Then Exit Sub
        message(0) = routine & "   " & message(0)
        message.Add("")
        File.AppendAllLines(logfileName, message)

    End Sub
    ''' <summary>
    ''' Wraps a single message in a list for the list overload.
    ''' </summary>
    Sub logmessage(ByVal routine As String, ByVal message As String)
        Dim message1 As New List(Of String)
        message1.Add(message)
        logmessage(routine, message1)
    End Sub
    ''' <summary>
    ''' Scans from the last argument back, so it returns the last non-blank value, untrimmed; ("a",
    ''' "", "b", " ") gives "b".
    ''' </summary>
    Public Function firstNonBlank(ByVal ParamArray tvals() As String) As String
        For j As Integer = UBound(tvals) To 0 Step -1
            If Trim(tvals(j)) <> "" Then Return tvals(j)
        Next
        Return ""
    End Function
    ''' <summary>
    ''' Looks up key in zdat.myCache by entity code and tags a found result with that code in
    ''' objectMoved. Under Option Compare Text, lower-case codes match too. Other codes leave
    ''' entityXYFound as passed.
    ''' </summary>
    Public Sub lookUpEntityType(ByVal entitytype As String, ByVal key As String, ByRef entityXYFound As clsAutocadEntityReturn)
        Select Case entitytype
            Case "T"
                'first try the text
                zdat.myCache.returnXYText(key, entityXYFound)
                If entityXYFound Is Nothing = False Then
                    entityXYFound.objectMoved = entitytype
                    Exit Sub
                End If
            Case "B"
                zdat.myCache.returnXYBlock(key, entityXYFound)
                If entityXYFound Is Nothing = False Then
                    entityXYFound.objectMoved = entitytype
                    Exit Sub
                End If
            Case "P"
                zdat.myCache.returnXYPoly(key, entityXYFound)
                If entityXYFound Is Nothing = False Then
                    entityXYFound.objectMoved = entitytype
                    Exit Sub
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Same lookup as the overload above, against the cache passed in.
    ''' </summary>
    Public Sub lookUpEntityType(ByVal thecache As clsAutocadEntities, ByVal entitytype As String, ByVal key As String, ByRef entityXYFound As clsAutocadEntityReturn)
        Select Case entitytype
            Case "T"
                'first try the text

                thecache.returnXYText(key, entityXYFound)
                If entityXYFound Is Nothing = False Then
                    entityXYFound.objectMoved = entitytype
                    Exit Sub
                End If
            Case "B"
                thecache.returnXYBlock(key, entityXYFound)
                If entityXYFound Is Nothing = False Then
                    entityXYFound.objectMoved = entitytype
                    Exit Sub
                End If
            Case "P"

                thecache.returnXYPoly(key, entityXYFound)
                If entityXYFound Is Nothing = False Then
                    entityXYFound.objectMoved = entitytype
                    Exit Sub
                End If
        End Select
    End Sub
    ''' <summary>
    ''' True only for plot codes 100 and 101.
    ''' </summary>
    Public Function profilePlotCodeFound(ByVal value As Integer) As Boolean
        Select Case value
            Case 100
                Return True
            Case 101
                Return True
            Case Else
                Return False
        End Select

    End Function
    ''' <summary>
    ''' Turns the angle into a bearing with pi/2 - angle and moves xdist along it. It then takes a
    ''' quarter turn off the bearing to move ydist at right angles, and writes the final point back
    ''' to x and y.
    ''' </summary>
    Public Sub labelsNewPoint(ByRef x As Double,
            ByRef y As Double,
            ByVal xdist As Double,
            ByVal ydist As Double,
            ByVal angle As Double)
        'first change the angle to fit with the compass system
        angle = 1.570796326794895 - angle
        Dim newx, newy As Double
        myUtility.sPBBandD(x, y, angle, xdist, newx, newy)
        angle -= 1.570796326794895
        myUtility.sPBBandD(newx, newy, angle, ydist, newx, newy)
        x = newx
        y = newy
    End Sub
    ''' <summary>
    ''' Values below -1E29 are undefined and show blank. For totalWidth 10 and numdec 3 the format
    ''' is "#####0.000", so 12.3456 becomes "12.346".
    ''' </summary>
    Public Function writeDoubleToTextBox(ByVal value As Double, ByVal totalWidth As Integer, ByVal numdec As Integer) As String
        If value < -1 * 10 ^ 29 Then Return ""
        Dim formatString As String = New String("#"c, totalWidth - numdec - 2) & "0." & New String("0"c, numdec)
        Return Format(value, formatString)
    End Function
    ''' <summary>
    ''' Blank text gives -1E30 for undefined. Commas become dots, and Val stops at the first
    ''' character that isn't part of a number, so "12,5m" gives 12.5 while "abc" gives 0.
    ''' </summary>
    Public Function myVal(ByVal data As String) As Double
        If Trim(data) = "" Then Return (-1 * 10 ^ 30)
        Try
            data = Replace(data, ",", ".")
            Return Val(data)
        Catch ex As Exception
            Return (-1 * 10 ^ 30)
        End Try

    End Function
    ''' <summary>
    ''' Blank or non-numeric text gives 0 through myUVal, not defaultVal.
    ''' </summary>
    Public Function valWithDefault(ByVal Data As String, ByVal defaultVal As Double) As Double
        Try
            Return myUVal(Data)
        Catch ex As Exception
            Return defaultVal
        End Try
    End Function
    ''' <summary>
    ''' Like myVal, but blank text gives 0 instead of -1E30.
    ''' </summary>
    Public Function myUVal(ByVal data As String) As Double
        Try
            data = Replace(data, ",", ".")
            Return Val(Trim(data))
        Catch ex As Exception
            Return (0.0#)
        End Try
    End Function
    ''' <summary>
    ''' Collects every digit wherever it appears and drops all other characters, so "A12B3" gives
    ''' 123, "1.5" gives 15 and "-5" gives 5.
    ''' </summary>
    Public Function getnumber(ByVal astring As Object) As Integer
        'extracts the last numbers from a string.
        Dim s As String = ""
        Dim c As String
        For j As Integer = 1 To Len(astring)
            c = Mid(astring, j, 1)
            If c >= "0" And c <= "9" Then
                s = s & c
            End If
        Next
        Return Val(s)
    End Function
    ''' <summary>
    ''' Joins the strings with no separator.
    ''' </summary>
    Public Function returnOneString(ByVal alist As List(Of String)) As String
        Dim t As New StringBuilder
        For Each s In alist
            t.Append(s)
        Next
        Return t.ToString
    End Function
    ''' <summary>
    ''' False only when both chainages are undefined; a single missing one copies the other, so 250
    ''' and -1E30 give 250 for both and True.
    ''' </summary>
    Public Function startEndChainagesDefined(ByVal startFromForm As Double,
            ByVal endFromForm As Double,
            ByRef chstart As Double,
            ByRef chend As Double) As Boolean
        chstart = startFromForm
        chend = endFromForm
        If chstart < -1 * 10 ^ 29 And chend < -1 * 10 ^ 29 Then
            Return False
        ElseIf chstart < -1 * 10 ^ 29 Then
            chstart = chend
        ElseIf chend < -1 * 10 ^ 29 Then
            chend = chstart
        End If

        Return True
    End Function
    ''' <summary>
    ''' With constantFlag "1" the end value is replaced by the start value, so the result is
    ''' startVal at every chainage.
    ''' </summary>
    Public Function interpolateValue(ByVal chainage As Double, ByVal chstart As Double, ByVal chend As Double, ByVal startVal As Double, ByVal endVal As Double, ByVal constantFlag As String) As Double
        'if constantflag = "1" then the endval = startval
        Dim nr As Double
        If constantFlag = "1" Then endVal = startVal
        ' If either end value is undefined, -1E30 is returned instead of an interpolated value.
        If startVal < -1 * 10 ^ 29 Or endVal < -1 * 10 ^ 29 Then Return -1 * 10 ^ 30
        myUtility.RoadPtsInterpolate(chstart, startVal, chend, endVal, chainage, nr)
        Return nr
    End Function
    ''' <summary>
    ''' Like myVal but commas are not converted, so "12,5" gives 12.
    ''' </summary>
    Public Function convertStr(ByVal aStr As String) As Double
        If Trim(aStr) = "" Then
            Return (-1 * 10 ^ 30)
        End If
        Try
            Return Val(aStr)

        Catch ex As Exception
            Return (-1 * 10 ^ 30)
        End Try

    End Function
    ''' <summary>
    ''' Builds a two-item section list, a blank section followed by one carrying the chainage and
    ''' the given section's x, y, cosSq and sinSq. It passes the list to addSections for the named
    ''' surface within the limits and returns the second item's existing section.
    ''' </summary>
    Public Sub updateExistingAnyWhere(ByVal chainage As Double, ByVal thesect As clsSection2, ByVal leftLim As Double, ByVal rightLim As Double, ByVal surfaceNo As Integer, ByRef nssect As clsSection1)
        Dim nc As String
        Dim dummys As New clsSection2
        Dim dummyOriginal As New clsSection1
        dummys.gch.chainage = chainage
        With thesect
            dummys.gch.x = .gch.x : dummys.gch.y = .gch.y
            dummys.gch.cosSq = .gch.cosSq : dummys.gch.sinSq = .gch.sinSq
        End With
        Dim adummyCollection As New List(Of clsSection2)
        adummyCollection.Add(New clsSection2)
        adummyCollection.Add(dummys)

        nc = zdat.mysurface.name(surfaceNo)
        zdat.mysurface.addSections(adummyCollection, nc, leftLim, rightLim)
        nssect = dummys.existing
    End Sub
    ''' <summary>
    ''' As above, but the section's coordinates come from the numbered alignment through
    ''' myalign.addCoords.
    ''' </summary>
    Public Sub updateExistingAnyWhere(ByVal chainage As Double, ByVal alignmentNo As Integer, ByVal leftLim As Double, ByVal rightLim As Double, ByVal surfaceNo As Integer, ByRef nssect As clsSection1)
        Dim nc As String
        Dim dummys As New clsSection2
        Dim dummyOriginal As New clsSection1
        dummys.gch.chainage = chainage
        Dim adummyCollection As New List(Of clsSection2)
        adummyCollection.Add(New clsSection2)
        adummyCollection.Add(dummys)
        myalign.addCoords(adummyCollection, myalign.name(alignmentNo))
        nc = zdat.mysurface.name(surfaceNo)
        zdat.mysurface.addSections(adummyCollection, nc, leftLim, rightLim)
        nssect = dummys.existing

    End Sub
    ''' <summary>
    ''' Gives every tab page the system Control background colour.
    ''' </summary>
    Public Sub setTabPagesBackGround(ByVal tabItem As TabControl)
        For Each t As TabPage In tabItem.TabPages
            t.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Control)
        Next
    End Sub
End Module

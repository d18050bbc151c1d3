' Loads an alignment from its XML project file and edits or queries its list of intersection
' points (IPs), held in HorizAlignIntPt with slot 0 unused, so IPs run from 1 to UBound. The
' editing routines change only HorizAlignIntPt. Reading, reverse and moveAlignment then call
' makeAlign(0) and expandAlign to rebuild horizFullPt and expandPt, which several queries read, so
' those queries reflect the state as of the last rebuild. Option Compare Text makes every string
' comparison here case-insensitive, including the Select Case tests on XML node names and on
' position codes.
Option Compare Text

Imports System.Math

Partial Public Class clsMyAlignment



    ''' <summary>
    ''' Reads the Headers first, then the geometry. If the IPS section yields at least two IPs
    ''' (indices 1 and 2), they become the editable alignment; otherwise the expanded points under
    ''' ELEMENTS are loaded into expandPt instead. Any exception is swallowed, so a file that breaks
    ''' partway leaves the fields read up to that point in place.
    ''' </summary>
    Public Sub readAlignment(filename As String, skipGeometry As Boolean)
        'this procedure reads in the project item for the alignment
        'if skipgeometry is true then only the attribute information is read in

        Dim savFlag As Boolean

        Dim xmlDoc As New Xml.XmlDocument()
        Try
            Dim lockF As String = lookupLockFile(filename, "")

            ' Retries until the lock is acquired, with no exit otherwise, so the read waits for as
            ' long as another holder keeps the lock. Each attempt's helper is disposed by Using
            ' before the next try.
            Do
                Using lockFile As New clsLockFileHelper(lockF)
                    If lockFile.LockAcquire(16) Then
                        xmlDoc.Load(filename)
                        Exit Do
                    End If
                End Using
            Loop

            For Each Node As Xml.XmlNode In xmlDoc.GetElementsByTagName("Headers")
                For Each subNode As Xml.XmlNode In Node.ChildNodes
                    Select Case subNode.Name
                        ' isImported is a class member here, not a parameter. Val reads leading
                        ' numeric text and gives 0 for non-numeric text, so a blank or garbled
                        ' header yields 0 rather than an error.
                        Case "ID" : If isImported Then alignid = 99999999 Else alignid = CInt(Val(subNode.InnerText))
                        ' The start chainage is attribute data tied to geometry, so it is left
                        ' untouched when only attributes are wanted.
                        Case "Start" : If Not skipGeometry Then startChainage = Val(subNode.InnerText)
                        Case "Anno" : annotationStyle = CInt(Val(subNode.InnerText))
                        Case "Counter" : ipCounter = CInt(Val(subNode.InnerText))
                        Case "cboRoadColourList" : cboRoadColourList = subNode.InnerText
                        Case "alignmentChainageReport1" : alignmentChainageReport1 = subNode.InnerText
                        Case "alignmentCurveReport99" : alignmentCurveReport99 = subNode.InnerText
                        Case "txtSAlignmentChainageFile" : txtSAlignmentChainageFile = subNode.InnerText
                        Case "GUID" : GUIDAL = subNode.InnerText
                        Case "dateTime"
                            dateTime = New clsDateString
                            dateTime.breakDateTimeString(subNode.InnerText)
                        Case "source" : alignSource = subNode.InnerText
                        Case "autocadEntity" : autocadEntity = subNode.InnerText
                    End Select
                Next
            Next
            ' A missing GUID is generated and flagged, so the file is re-saved with it at the end
            ' of the method.
            If Trim$(GUIDAL) = "" Then
                GUIDAL = createAlignmentGUID()
                savFlag = True
            End If
            If Trim$(cboRoadColourList) = "" Then cboRoadColourList = zdat.myDefaults.cboAlignmentDefaultColourSetting


            If Not skipGeometry Then
                notEditableXML = False
                ' Resets the array to the empty state (only slot 0) before the IP entries are
                ' parsed, so the count test below sees only this file's IPs.
                ReDim HorizAlignIntPt(0)
                For Each Node As Xml.XmlNode In xmlDoc.GetElementsByTagName("IPS")
                    For Each subNode As Xml.XmlNode In Node.ChildNodes
                        Select Case subNode.Name
                            Case "IP"
                                Call breakString(subNode.InnerText)
                            Case Else
                        End Select
                    Next
                Next
                ' A bound above 1 means at least two IPs were read from IPS; the empty branch just
                ' accepts them.
                If UBound(HorizAlignIntPt) > 1 Then
                    'horizalignmenthasbeeninitialisedandmadewithIpscounter nowproperly defined
                Else
                    Dim tempRecord As AlignmentPtTYP
                    ReDim expandPt(0)
                    Dim i As Integer
                    i = 0
                    ' The ELEMENTS records are appended to expandPt starting at index 1, and any
                    ' found marks the alignment as not editable. For example, three IP nodes give
                    ' expandPt(1..3) and expandCount = 3.
                    For Each Node As Xml.XmlNode In xmlDoc.GetElementsByTagName("ELEMENTS")
                        For Each subNode As Xml.XmlNode In Node.ChildNodes
                            Select Case subNode.Name
                                Case "IP"
                                    notEditableXML = True
                                    breakGeomString(subNode.InnerText, tempRecord)
                                    i = i + 1
                                    ReDim Preserve expandPt(i)
                                    expandPt(i) = tempRecord
                                Case Else
                            End Select
                        Next
                    Next
                    expandCount = i
                    ' The bounding box is computed only when expanded points exist.
                    If expandCount > 0 Then Call boundingBox()


                End If


            End If

            ' A fresh annotation object replaces any earlier one; if there are several Annotate
            ' nodes, each one's text is passed to the same object in turn.
            alignAnnotate_cc = New clsAlignAnnotation_cc
            For Each Node As Xml.XmlNode In xmlDoc.GetElementsByTagName("Annotate")
                alignAnnotate_cc.breakString(Node.InnerText)
            Next


            annotateChainageRange = New clsAlignmentChainageRangeAnnotationCollection1
            ' Every child of a RANGES element becomes one range record, whatever the child's name.
            For Each Node As Xml.XmlNode In xmlDoc.GetElementsByTagName("RANGES")
                For Each subNode As Xml.XmlNode In Node.ChildNodes
                    Dim record As New clsAlignmentChainageRangeAnnotation0
                    record.breakString(subNode.InnerText)
                    annotateChainageRange.rangeSelect.Add(record)
                Next
            Next
        Catch ex As Exception
        End Try
        ' This runs outside the Try, so the GUID save still happens if parsing failed after the
        ' headers were read.
        If savFlag Then Call saveAlignment(filename, False)
    End Sub

    ''' <summary>
    ''' Gives dateTime a placeholder value before the read, so it is set even when the file has no
    ''' dateTime header. The file path depends on driveWay: for example, name "Main" gives
    ''' dataFolder &amp; "AL-Main.xml". The full geometry is always read, then rebuilt into the
    ''' derived arrays.
    ''' </summary>
    Public Sub readAlignment(isImported As Boolean)
        dateTime = New clsDateString
        dateTime.breakDateTimeString("1900|1|1|1|1|1|1|1|1|1")

        Dim filename As String
        If driveWay Then
            Dim fldr As String = createDrivewayFolder()
            filename = pbFixed(fldr) & "DriveAlign-" & name & ".xml"
        Else

            filename = dataFolder & "AL-" & name & ".xml"

        End If

        readAlignment(filename, False)
        Call makeAlign(0)
        Call expandAlign()
    End Sub

    ''' <summary>
    ''' Reverses the IP order in place, then rebuilds. For n = 4 it swaps 1↔4 and 2↔3. For odd n,
    ''' the converted loop limit may include the middle index, which then swaps with itself and
    ''' changes nothing.
    ''' </summary>
    Public Sub reverse()
        'this procedure reverses the direction of the alignment
        Dim i As Integer
        Dim n As Integer = UBound(HorizAlignIntPt)


        Dim trLength As Double

        Dim startChain As Double = horizFullPt(1).startChainage

        For i = 1 To n / 2
            Dim temp As HorizAlignIntPtTYP = HorizAlignIntPt(i)
            HorizAlignIntPt(i) = HorizAlignIntPt(n - i + 1)
            HorizAlignIntPt(n - i + 1) = temp
        Next
        ' After reversal, travel through each interior IP runs the other way, so entry and exit
        ' transition lengths trade places; the end IPs 1 and n are skipped.
        For i = 2 To n - 1
            trLength = HorizAlignIntPt(i).LengthTransIn
            HorizAlignIntPt(i).LengthTransIn = HorizAlignIntPt(i).LengthTransOut
            HorizAlignIntPt(i).LengthTransOut = trLength
        Next
        Call makeAlign(0)
        Call expandAlign()
        ' Driveway alignments are rebuilt but not saved here.
        If Not driveWay Then Call saveAlignment()
    End Sub

    ''' <summary>
    ''' Translates every IP by the same offset, so radii and transitions keep their meaning. It then
    ''' rebuilds and always saves, including for driveways.
    ''' </summary>
    Public Sub moveAlignment(ByRef delx As Double, ByRef dely As Double)
        Dim i As Integer
        Dim n As Integer = UBound(HorizAlignIntPt)

        Dim startChain As Double = horizFullPt(1).startChainage

        For i = 1 To n
            HorizAlignIntPt(i).IntPtX += delx
            HorizAlignIntPt(i).IntPtY += dely
        Next
        Call makeAlign(0)
        Call expandAlign()
        saveAlignment()
    End Sub


#Region "input"


#End Region


#Region "Editing Routines"

    ''' <summary>
    ''' Appends a straight from (x1,y1) to (x2,y2). An empty alignment becomes two IPs. Otherwise
    ''' the start must match the last IP within 0.001 on each axis, or False is returned with
    ''' nothing added. The modification time is stamped even when the call is rejected.
    ''' </summary>
    Public Function addTangent(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double) As Boolean
        dateTime.dateTime = Now
        Dim n As Integer
        Dim dx As Double, dy As Double
        Dim ptEnd As point, ptStart As point, ptPrev As point
        Dim offset As Double
        If UBound(HorizAlignIntPt) = 0 Then
            ReDim HorizAlignIntPt(2)
            HorizAlignIntPt(1).IntPtX = x1
            HorizAlignIntPt(1).IntPtY = y1
            HorizAlignIntPt(2).IntPtX = x2
            HorizAlignIntPt(2).IntPtY = y2
            Return True
        Else
            n = UBound(HorizAlignIntPt)
            dx = HorizAlignIntPt(n).IntPtX - x1
            dy = HorizAlignIntPt(n).IntPtY - y1
            If Abs(dx) > 0.001 Then
                Return False
            ElseIf Abs(dy) > 0.001 Then
                Return False
            Else
                ' When the last IP carries a radius and LPerp reports the previous IP within 0.001
                ' of the new line, the last IP is moved to (x2,y2) instead of a new IP being
                ' added.
                If Abs(HorizAlignIntPt(n).radius) > XsectTol Then
                    ptStart.X = x1
                    ptStart.Y = y1
                    ptEnd.X = x2
                    ptEnd.Y = y2
                    ptPrev.X = HorizAlignIntPt(n - 1).IntPtX
                    ptPrev.Y = HorizAlignIntPt(n - 1).IntPtY
                    If LPerp(ptStart, ptEnd, ptPrev, offset) Then
                        If Abs(offset) < 0.001 Then
                            HorizAlignIntPt(n).IntPtX = x2
                            HorizAlignIntPt(n).IntPtY = y2
                            Return True
                        End If
                    End If
                End If
                n = n + 1
                ReDim Preserve HorizAlignIntPt(n)
                HorizAlignIntPt(n).IntPtX = x2
                HorizAlignIntPt(n).IntPtY = y2
                Return True
            End If
        End If
    End Function

    Public Sub clearStartEndLine()
        startLine = Nothing
        endLine = Nothing
    End Sub

    ''' <summary>
    ''' Adds an arc from (x1,y1) to (x2,y2) about centre (x3,y3). Both radii must agree within
    ''' XsectTol. When IPs already exist, the arc must start on the last IP and at least two IPs are
    ''' needed, because the previous IP is used in the LPerp test.
    ''' </summary>
    Public Function addCurve(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef x3 As Double, ByRef y3 As Double, ByRef ccwFlag As Boolean) As Boolean
        Dim result As Boolean
        Dim xb As Double, xa As Double, ya As Double, yb As Double, xInt As Double, yInt As Double, offset As Double
        dateTime.dateTime = Now
        Call clearStartEndLine()
        Dim radius1 As Double, radius2 As Double, bearing2 As Double, bearing1 As Double
        Dim ptEnd As point, ptStart As point, ptPrev As point
        Dim n As Integer = UBound(HorizAlignIntPt)
        If n > 0 Then
            Dim diffX As Double = Abs(x1 - HorizAlignIntPt(n).IntPtX)
            If diffX > 0.001 Then
                Return False
            End If
            Dim diffY As Double = Abs(y1 - HorizAlignIntPt(n).IntPtY)
            If diffY > 0.001 Then
                Return False
            End If
            If n = 1 Then
                Return False
            End If
        End If
        radius1 = fPBDist(x1, y1, x3, y3)
        radius2 = fPBDist(x2, y2, x3, y3)
        If Abs(radius1 - radius2) > XsectTol Then
            result = False
        Else
            ' Adding RTAngle to the bearing from the centre gives the tangent direction at each
            ' arc end. A point 100 units along each tangent defines the two tangent lines, and
            ' their crossing is the curve IP.
            bearing1 = calcBearing(x3, y3, x1, y1) + RTAngle
            bearing2 = calcBearing(x3, y3, x2, y2) + RTAngle
            sPBBandD(x1, y1, bearing1, 100, xa, ya)
            sPBBandD(x2, y2, bearing2, 100, xb, yb)
            ' CalcRegardless = True yields the intersection of the infinite lines. Parallel
            ' tangents, as for a half circle, give no IP, and the call returns False.
            If LineIntersectPts(x1, y1, xa, ya, x2, y2, xb, yb, xInt, yInt, True) Then
                If n = 0 Then
                    ReDim HorizAlignIntPt(3)
                    HorizAlignIntPt(1).IntPtX = x1
                    HorizAlignIntPt(1).IntPtY = y1
                    HorizAlignIntPt(2).IntPtX = xInt
                    HorizAlignIntPt(2).IntPtY = yInt
                    HorizAlignIntPt(3).IntPtX = x2
                    HorizAlignIntPt(3).IntPtY = y2
                    HorizAlignIntPt(2).radius = radius1
                    result = True
                Else
                    ptStart.X = x1
                    ptStart.Y = y1
                    ptEnd.X = x2
                    ptEnd.Y = y2
                    ptPrev.X = HorizAlignIntPt(n - 1).IntPtX
                    ptPrev.Y = HorizAlignIntPt(n - 1).IntPtY
                    ' If LPerp puts the previous IP within 0.001 of the start-to-end line, the
                    ' last IP is replaced by the curve IP; otherwise the curve IP is added after
                    ' it. Either way the arc end is appended. If LPerp fails, nothing changes and
                    ' False is returned.
                    If LPerp(ptStart, ptEnd, ptPrev, offset) Then
                        If Abs(offset) < 0.001 Then
                            HorizAlignIntPt(n).IntPtX = xInt
                            HorizAlignIntPt(n).IntPtY = yInt
                            HorizAlignIntPt(n).radius = radius1
                            n = n + 1
                            ReDim Preserve HorizAlignIntPt(n)
                            HorizAlignIntPt(n).IntPtX = x2
                            HorizAlignIntPt(n).IntPtY = y2
                            result = True
                        Else
                            n = n + 1
                            ReDim Preserve HorizAlignIntPt(n)
                            HorizAlignIntPt(n).IntPtX = xInt
                            HorizAlignIntPt(n).IntPtY = yInt
                            HorizAlignIntPt(n).radius = radius1
                            n = n + 1
                            ReDim Preserve HorizAlignIntPt(n)
                            HorizAlignIntPt(n).IntPtX = x2
                            HorizAlignIntPt(n).IntPtY = y2
                            result = True
                        End If
                    End If
                End If
            Else
                result = False
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Intersects segment (x1,y1)-(x2,y2) with segment (x3,y3)-(x4,y4) and returns the point in
    ''' (x5,y5). Bounding boxes that do not overlap are rejected first. Then ua = numA/denom and ub
    ''' = numB/denom must each lie in [0,1], tested sign-aware without dividing. With CalcRegardless
    ''' set, these failures do not stop the calculation and result is later set True, so any
    ''' non-parallel pair returns True.
    ''' </summary>
    Public Function LineIntersectPts(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef x3 As Double, ByRef y3 As Double, ByRef x4 As Double, ByRef y4 As Double, ByRef x5 As Double, ByRef y5 As Double, ByRef CalcRegardless As Boolean) As Boolean
        Dim result As Boolean
        Dim temp As Double, denom As Double, numA As Double, dx13 As Double, dy12 As Double
        Dim dx12 As Double = x2 - x1
        Dim dx34 As Double = x3 - x4
        Dim dy34 As Double, dy13 As Double, numB As Double, minY As Double, minX As Double, maxX As Double
        If dx12 < 0 Then
            minX = x2
            maxX = x1
        Else
            minX = x1
            maxX = x2
        End If
        If dx34 > 0 Then
            If maxX < x4 Or x3 < minX Then
                result = False
                x5 = 0
                y5 = 0
                If Not CalcRegardless Then Return result
            End If
        Else
            If maxX < x3 Or x4 < minX Then
                result = False
                If Not CalcRegardless Then Return result
            End If
        End If
        dy12 = y2 - y1
        dy34 = y3 - y4
        Dim maxY As Double
        If dy12 < 0 Then
            minY = y2
            maxY = y1
        Else
            minY = y1
            maxY = y2
        End If
        If dy34 > 0 Then
            If maxY < y4 Or y3 < minY Then
                result = False
                If Not CalcRegardless Then Return result
            End If
        Else
            If maxY < y3 Or y4 < minY Then
                result = False
                If Not CalcRegardless Then Return result
            End If
        End If
        dx13 = x1 - x3
        dy13 = y1 - y3
        numA = dy34 * dx13 - dx34 * dy13
        denom = dy12 * dx34 - dx12 * dy34
        ' A zero denominator means parallel or collinear lines. The result is False with (0,0),
        ' even with CalcRegardless.
        If denom = 0 Then
            result = False
            x5 = 0
            y5 = 0
        Else
            If denom > 0 Then
                If numA < 0 Or numA > denom Then
                    result = False
                    If Not CalcRegardless Then Return result
                End If
            Else
                If numA > 0 Or numA < denom Then
                    result = False
                    If Not CalcRegardless Then Return result
                End If
            End If
            numB = dx12 * dy13 - dy12 * dx13
            If denom > 0 Then
                If numB < 0 Or numB > denom Then
                    result = False
                    If Not CalcRegardless Then Return result
                End If
            Else
                If numB > 0 Or numB < denom Then
                    result = False
                    If Not CalcRegardless Then Return result
                End If
            End If
            ' The point is p1 + ua·(p2−p1). For example, (0,0)-(2,2) against (0,2)-(2,0): numA =
            ' −4 and denom = −8, so ua = 0.5 and the point is (1,1).
            temp = numA * dx12
            Dim xOut As Double = x1 + temp / denom
            temp = numA * dy12
            Dim yOut As Double = y1 + temp / denom
            x5 = xOut
            y5 = yOut
            result = True
        End If
        Return result
    End Function

    ''' <summary>
    ''' Returns the stored design values for an IP (coordinates, radius, transition lengths and
    ''' counter), not the rebuilt curve values.
    ''' </summary>
    Public Function returnIP(ByRef IPNo As Integer, ByRef xv As Double, ByRef yv As Double, ByRef radius As Double, ByRef trIn As Double, ByRef trOut As Double, ByRef ipCountOut As Integer, forClone As Boolean) As Boolean
        If IPNo < 1 Or IPNo > UBound(HorizAlignIntPt) Then
            Return False
        Else
            With HorizAlignIntPt(IPNo)
                trIn = .LengthTransIn
                trOut = .LengthTransOut
                radius = .radius
                xv = .IntPtX
                yv = .IntPtY
                ipCountOut = .ipCounter
            End With
            Return True
        End If
    End Function

    Public Function returnIP(IPNo As Integer, ByRef ipCountOut As Integer) As Boolean
        If IPNo < 1 Or IPNo > UBound(HorizAlignIntPt) Then
            Return False
        Else
            With HorizAlignIntPt(IPNo)
                ipCountOut = .ipCounter
            End With
            Return True
        End If
    End Function

    Public Function returnIP(ByRef IPNo As Integer, ByRef xv As Double, ByRef yv As Double) As Boolean
        ' The index is checked against horizFullPt's bound, while the coordinates come from
        ' HorizAlignIntPt, so the alignment must have been rebuilt first.
        If IPNo < 1 Or IPNo > UBound(horizFullPt) Then
            Return False
        Else
            With horizFullPt(IPNo)
                xv = HorizAlignIntPt(IPNo).IntPtX
                yv = HorizAlignIntPt(IPNo).IntPtY
            End With
            Return True
        End If
    End Function

    ''' <summary>
    ''' Uses the computed curve radius from horizFullPt, so an IP counts as curved only after a
    ''' rebuild and when that radius exceeds 0.001.
    ''' </summary>
    Public Function ipHasArc(ipNo As Integer) As Boolean
        If ipNo < 1 Or ipNo > UBound(horizFullPt) Then
            Return False
        Else
            If horizFullPt(ipNo).curveRadius > 0.001 Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Mixes the computed spirals, radius and hand from horizFullPt with the design coordinates of
    ''' the same index.
    ''' </summary>
    Public Function returnIP(ByRef IPNo As Integer, ByRef xv As Double, ByRef yv As Double, ByRef radius As Double, ByRef trIn As Double, ByRef trOut As Double, ByRef hand As Integer) As Boolean
        If IPNo < 1 Or IPNo > UBound(horizFullPt) Then
            Return False
        Else
            With horizFullPt(IPNo)
                trIn = .CurveInSpiral
                trOut = .CurveOutSpiral
                radius = .curveRadius
                xv = HorizAlignIntPt(IPNo).IntPtX
                yv = HorizAlignIntPt(IPNo).IntPtY
                hand = .iHand
            End With
            Return True
        End If
    End Function

    Public Function ipCount() As Integer
        ' Slot 0 is unused, so the upper bound equals the IP count, and 0 means empty.
        Return UBound(HorizAlignIntPt)
    End Function

    ''' <summary>
    ''' Grows the array by one, then shifts entries from the top down so that none is overwritten
    ''' before it is copied. For example, with 4 IPs and IPNo = 2: 5←4, 4←3, 3←2, then slot 2 is
    ''' filled. The i = 1 guard avoids copying from slot 0. The derived arrays are not rebuilt here.
    ''' </summary>
    Public Function insertIP(ByRef IPNo As Integer, ByRef xv As Double, ByRef yv As Double, ByRef radius As Double, ByRef trIn As Double, ByRef trOut As Double, ipNum As Integer) As Boolean
        If UBound(HorizAlignIntPt) < 1 Then
            Return False
        Else
            Dim i As Integer
            Dim n As Integer = UBound(HorizAlignIntPt) + 1
            ReDim Preserve HorizAlignIntPt(n)
            For i = n To IPNo Step -1
                If Not i = 1 Then HorizAlignIntPt(i) = HorizAlignIntPt(i - 1)
            Next
            With HorizAlignIntPt(IPNo)
                .LengthTransIn = trIn
                .LengthTransOut = trOut
                .radius = radius
                .IntPtX = xv
                .IntPtY = yv
                ' A negative ipNum draws the next value from the class counter, which is
                ' incremented first, so a counter of 7 gives the new IP 8. Otherwise the caller's
                ' number is kept.
                If ipNum < 0 Then
                    ipCounter += 1
                    .ipCounter = ipCounter
                Else
                    .ipCounter = ipNum
                End If
            End With
            Return True
        End If
    End Function

    ''' <summary>
    ''' Needs at least two IPs. For n = 4 and IPNo = 2, entries shift down (2←3, 3←4), then the last
    ''' slot is trimmed. Deleting the last IP only trims.
    ''' </summary>
    Public Function deleteIP(ByRef IPNo As Integer) As Boolean
        If Not UBound(HorizAlignIntPt) > 1 Then
            Return False
        Else
            Dim i As Integer
            Dim n As Integer = UBound(HorizAlignIntPt)
            If IPNo = n Then
                ReDim Preserve HorizAlignIntPt(n - 1)
                Return True
            Else
                For i = IPNo To n
                    If Not i = n Then HorizAlignIntPt(i) = HorizAlignIntPt(i + 1)
                Next
                ReDim Preserve HorizAlignIntPt(n - 1)
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Looks up the first expanded point with the given counter. "B" returns the curve start and
    ''' "A" the curve end, in either case. Any other code still returns True with the outputs
    ''' unchanged.
    ''' </summary>
    Public Function getChainageForIPCounterTP(ipcounter As Integer, ByRef x As Double, ByRef y As Double, ByRef chainage As Double, position As String) As Boolean
        Dim i As Integer
        For i = 1 To UBound(expandPt)
            If ipcounter = expandPt(i).ipCounter Then
                Select Case position
                    Case "B"
                        x = expandPt(i).StartCveX
                        y = expandPt(i).StartCveY
                        chainage = expandPt(i).startcurveChainage
                    Case "A"
                        x = expandPt(i).EndCveX
                        y = expandPt(i).EndCveY
                        chainage = expandPt(i).EndChainage
                End Select
                Return True
            End If
        Next
        Return False
    End Function

    Public Function getChainageForIPCounterForPitOnIP(ipcounter As Integer, ByRef x As Double, ByRef y As Double, ByRef chainage As Double) As Boolean
        Dim i As Integer
        Dim offset As Double
        For i = 1 To UBound(HorizAlignIntPt)
            If ipcounter = HorizAlignIntPt(i).ipCounter Then
                x = HorizAlignIntPt(i).IntPtX
                y = HorizAlignIntPt(i).IntPtY
                ' Uses the IP's coordinates and takes the chainage from checkOffsetSeg. The offset
                ' is discarded, and the result of that check becomes the return value.
                If checkOffsetSeg(x, y, chainage, offset) Then Return True
                Return False
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns 0 when no IP has that counter. Slot 0 is never a real IP, so 0 means not found.
    ''' </summary>
    Public Function findIP(IPCounter As Integer) As Integer
        Dim found As Integer
        Dim i As Integer
        For i = 1 To UBound(HorizAlignIntPt)
            If IPCounter = HorizAlignIntPt(i).ipCounter Then
                found = i
                Exit For
            End If
        Next
        Return found
    End Function

    ''' <summary>
    ''' IPNo is set only when the nearest IP lies within 0.001, otherwise −1. IPCounter still
    ''' receives the nearest IP's counter whenever any IP exists, and is left untouched when none
    ''' does.
    ''' </summary>
    Public Sub findIP(ByRef xv As Double, ByRef yv As Double, ByRef IPNo As Integer, ByRef IPCounter As Integer)
        Dim i As Integer
        Dim nearest As Integer = -1
        Dim minDist As Double = LargeNum
        Dim dist As Double
        For i = 1 To UBound(HorizAlignIntPt)
            dist = fPBDist(xv, yv, HorizAlignIntPt(i).IntPtX, HorizAlignIntPt(i).IntPtY)
            If dist < minDist Then
                nearest = i
                minDist = dist
                IPCounter = HorizAlignIntPt(i).ipCounter
            End If
        Next
        If minDist < 0.001 Then
            IPNo = nearest
        Else
            IPNo = -1
        End If
    End Sub

    ''' <summary>
    ''' Always yields an index, even when far away; an empty array gives 1.
    ''' </summary>
    Public Sub findNearestIP(ByRef xv As Double, ByRef yv As Double, ByRef IPNo As Integer)
        Dim i As Integer
        Dim nearest As Integer = 1
        Dim minDist As Double = 1.0E+20
        Dim dist As Double
        For i = 1 To UBound(HorizAlignIntPt)
            dist = fPBDist(xv, yv, HorizAlignIntPt(i).IntPtX, HorizAlignIntPt(i).IntPtY)
            If dist < minDist Then
                nearest = i
                minDist = dist
            End If
        Next
        IPNo = nearest
    End Sub

    Public Function PBFileExists(ByRef cFileNm As String) As Boolean
        ' Any error from FileLen or the Integer conversion, such as a missing file, jumps to L0
        ' and gives False.
        On Error GoTo L0
        Dim fileSize As Integer = CInt(FileLen(cFileNm))
        PBFileExists = True
        Exit Function
L0:
        PBFileExists = False
    End Function

    ''' <summary>
    ''' Values below TestDbl print as blanks. Otherwise the number is formatted and right-aligned
    ''' but not truncated when too wide. totalWidth must be at least numdec + 2, since the count of
    ''' "#" characters cannot be negative. For example, width 8 and 2 decimals give "####0.00", so
    ''' 3.14159 becomes "    3.14".
    ''' </summary>
    Public Function fPbFormat(value As Double, totalWidth As Integer, numdec As Integer) As String
        Dim result As String
        If value < TestDbl Then
            result = Space(totalWidth)
        Else
            Dim fmt As String = New String("#"c, totalWidth - numdec - 2) & "0." & New String("0"c, numdec)
            result = Format(value, fmt)
            Dim length As Integer = Len(result)
            If length < totalWidth Then result = New String(" "c, totalWidth - length) & result
        End If
        Return result
    End Function

    ''' <summary>
    ''' Left-aligns text in a fixed width by padding with spaces, then cutting to width. For
    ''' example, "AB" at width 5 gives "AB   ", and longer text is truncated.
    ''' </summary>
    Public Function fPbFormat(value As String, width As Integer, decimals As Integer) As String
        Dim result As String = value & New String(" "c, width)
        result = Left(result, width)
        Return result
    End Function

    ''' <summary>
    ''' Right-aligns the integer with leading spaces; a number wider than totalWidth is returned
    ''' whole.
    ''' </summary>
    Public Function fPbFormat(value As Integer, totalWidth As Integer, decimals As Integer) As String
        Dim result As String = Format(value, "#############0")
        Dim length As Integer = Len(result)
        If length < totalWidth Then result = New String(" "c, totalWidth - length) & result
        Return result
    End Function
#End Region

End Class

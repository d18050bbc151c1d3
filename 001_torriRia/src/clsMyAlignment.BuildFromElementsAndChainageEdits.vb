' Builds a horizontal alignment from a list of elements and then edits and queries it through the
' 1-based expandPt array, where slot 0 is never used. createAlignFromElements either copies the
' elements straight into expandPt (read-only path) or feeds vertices to addHorizIP and calls
' makeAlign once at the end (editable path). The other methods find an element by chainage and
' then split it, truncate the array before or after it, shift every chainage, or rebuild offset
' segments into a clsParallelLines1. Each split or truncation shrinks HorizAlignIntPt to one slot
' and sets notEditableXML True. Option Compare Text makes every sequenceCode and plotCode test
' case-insensitive.
Option Compare Text
Imports torriRia.modPublics
Imports torriRia.modPublics.myUtility
Imports torriRia.modPublics.mySettings
Imports torriRia.modPublics.modIntersects
Imports torriRia.modFSO
Imports torriRia.modStandardRoutines
Imports devDept.Graphics
Imports TD.SandBar
Imports devDept.Geometry
Imports devDept.Eventing
Imports System.Windows.Forms
Imports System.Math
Imports System.Drawing
Imports torriRia.Alignments
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class clsMyAlignment

    'from non verticalIP and 
    'intermediates


    Public Sub createAlignFromElements(ByVal ele As List(Of AlignmentPtTYP), Optional editable As Boolean = False, Optional fromXML As Boolean = False, Optional ByVal IPS As List(Of BELVETECGeom.point) = Nothing)
        'create a full and simplified alignment from a list of alignment elements - not used in road Editor'

        Dim ip, op, pt, aa As AlignmentPtTYP

        ' Any exception, such as an in-spiral at index 0 or a malformed IP code, is shown in a
        ' message box with its stack trace and then swallowed, so the caller gets no failure
        ' signal.
        Try

            Dim useIPS As Boolean = False

            ' When IPS is supplied, the IPS points alone are passed to addHorizIP and the element
            ' walk below is skipped.
            If IPS IsNot Nothing Then useIPS = True

            Dim msg As Integer
            ' Upper bound ele.Count gives slots 1..n for n elements, because index 0 is not used;
            ' the other two arrays are cut back to a single slot.
            ReDim expandPt(ele.Count)
            ReDim horizFullPt(0)
            ReDim HorizAlignIntPt(0)

            ' count only grows on the read-only path, so on the editable path expandCount is later
            ' set to 0.
            Dim count As Integer = 0

            ' Editable clears all three flags. Read-only sets two of them, and sets isImported
            ' only for XML input, otherwise leaving it as it was.
            If editable Then
                notEditableXML = False
                isReadOnly = False
                isImported = False
            Else
                notEditableXML = True
                isReadOnly = True

                If fromXML Then
                    isImported = True
                End If
            End If

            ' On the read-only path the elements are stored exactly as given, with no geometry
            ' recomputed.
            If Not editable Then
                For Each elePt In ele
                    count = count + 1
                    expandPt(count) = elePt
                Next

            End If


            ' A GUID is only assigned when none exists, so calling this again keeps the
            ' alignment's identity.
            If Me.GUIDAL = "" Then
                Me.GUIDAL = createAlignmentGUID()
            End If
            If editable Then
                Dim inSpiral As Boolean = False 'true if between inspiral ang outspiral
                Dim hasAfterSpiral As Boolean = False 'true if an element follows the current outspiral
                If useIPS Then
                    For Each ipPoint In IPS
                        ' The code holds pipe-separated fields, and the order is swapped on the
                        ' way in: "a|b|c" becomes addHorizIP(X, Y, b, a, c, -1). Fewer than three
                        ' fields throws and ends up at the Catch.
                        If ipPoint.code <> "" Then
                            Dim iPPT() As String = ipPoint.code.Split("|")
                            addHorizIP(ipPoint.X, ipPoint.Y, iPPT(1), iPPT(0), iPPT(2), -1)
                        Else
                            ' A point with an empty code passes zero for all three values.
                            addHorizIP(ipPoint.X, ipPoint.Y, 0, 0, 0, -1)
                        End If
                    Next
                Else

                    For atplan As Integer = 0 To ele.Count - 1
                        Dim il As AlignmentPtTYP = ele(atplan)

                        Select Case il.sequenceCode

                            ' Expects an element before the in-spiral and the out-spiral two
                            ' places after it. An in-spiral at index 0 throws, and the exception
                            ' is reported at the Catch below. aa is only refreshed when a fourth
                            ' element exists, otherwise the tangent intersection is not used.
                            Case "INSPIRAL"
                                ' Spiral state is only tracked for XML input; otherwise inSpiral
                                ' stays False, and a curve after a spiral takes the plain-curve
                                ' branch.
                                If fromXML Then
                                    ip = ele(atplan)
                                    op = ele(atplan + 2)
                                    pt = ele(atplan - 1)
                                    hasAfterSpiral = atplan + 3 <= ele.Count - 1
                                    If atplan + 3 <= ele.Count - 1 Then
                                        aa = ele(atplan + 3)
                                    End If
                                    inSpiral = True
                                End If

                            Case "OUTSPIRAL"
                                If fromXML Then
                                    inSpiral = False
                                End If

                            ' A tangent gives its start point only if it is the first element. It
                            ' gives its end point only when the next element is also a tangent or
                            ' when it is last. Before a curve or spiral, the curve's IP supplies
                            ' the vertex instead. Example: T, C, T gives three vertices: the start
                            ' of T1, the IP of C and the end of T2.
                            Case "TANGENT"

                                If atplan = 0 Then
                                    If Not useIPS Then
                                        Me.addHorizIP(il.InTanX, il.InTanY, 0, 0, 0, -1)
                                    End If
                                End If

                                If atplan + 1 <= ele.Count - 1 Then
                                    op = ele(atplan + 1)
                                    If op.sequenceCode = "TANGENT" Then
                                        If Not useIPS Then Me.addHorizIP(il.OutTanX, il.OutTanY, 0, 0, 0, -1)

                                    End If
                                Else
                                    If Not useIPS Then
                                        Me.addHorizIP(il.OutTanX, il.OutTanY, 0, 0, 0, -1)
                                    End If
                                End If
                                inSpiral = False
                            Case "CURVE"
                                ' Inside a spiral group the radius comes from the curve, but the
                                ' spiral lengths come from the in-spiral (ip) and the out-spiral
                                ' (op) recorded at the INSPIRAL case.
                                If inSpiral Then


                                    ' The IP is recomputed as the crossing of the infinite lines
                                    ' through the tangent before the in-spiral and the tangent
                                    ' after the out-spiral. If the lines do not cross,
                                    ' IntersectionLine returns False and the element's stored
                                    ' IpX/IpY are kept.
                                    If hasAfterSpiral AndAlso (pt.sequenceCode = "TANGENT" And aa.sequenceCode = "TANGENT") Then
                                        Dim s1 As New Segment2D(New Point2D(pt.InTanX, pt.InTanY), New Point2D(pt.OutTanX, pt.OutTanY))

                                        Dim s2 As New Segment2D(New Point2D(aa.InTanX, aa.InTanY), New Point2D(aa.OutTanX, aa.OutTanY))
                                        Dim ip2 As Point2D
                                        If Segment2D.IntersectionLine(s1, s2, ip2) Then

                                            il.IpX = ip2.X
                                            il.IpY = ip2.Y
                                        End If
                                    End If
                                    If Not useIPS Then Me.addHorizIP(il.IpX, il.IpY, il.curveRadius, ip.CurveInSpiral, op.CurveOutSpiral, -1)


                                    inSpiral = False
                                Else
                                    If Not useIPS Then Me.addHorizIP(il.IpX, il.IpY, il.curveRadius, il.CurveInSpiral, il.CurveOutSpiral, -1)

                                End If
                        End Select

                    Next

                End If

                ' makeAlign runs once, after every vertex has been added; msg is not examined
                ' afterwards.
                makeAlign(msg)

            End If

            ' For XML input the bounding box is computed even on the editable path.
            If Not editable Or fromXML Then
                expandCount = count
                boundingBox()
            End If


        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)

        End Try

    End Sub


    ''' <summary>
    ''' The flag is set True by the read-only build and by every truncation or split below.
    ''' </summary>
    Public Function notEditable() As Boolean
        'returns TRUE if created not in Road Editor and cannt be edited

        Return notEditableXML
    End Function

    ''' <summary>
    ''' Returns at the first spiral found; with no elements (UBound 0) the loop does not run and the
    ''' result is False.
    ''' </summary>
    Public Function hasTransitions() As Boolean
        'returns TRUE if any spirals in alignment
        Dim typ As String

        For count As Integer = 1 To UBound(Me.expandPt)
            typ = expandPt(count).sequenceCode
            If typ = "INSPIRAL" Then Return True
            If typ = "OUTSPIRAL" Then Return True
        Next

        Return False

    End Function

    ''' <summary>
    ''' Walks the elements and turns each one into pieces offset by the given distance, built from
    ''' points located by pointSegLocation at the element's chainages. Returns False as soon as an
    ''' offset curve radius drops below 0.001, leaving newFrame holding only the segments added so
    ''' far.
    ''' </summary>
    Public Function createOffsetSegments(offset As Double, newFrame As clsParallelLines1) As Boolean
        'not used
        Dim startX As Double
        Dim startY As Double
        Dim endX As Double
        Dim endY As Double
        Dim Chns As Double
        Dim segParam As Double
        Dim SegmentAt, startSegment As Integer

        Dim typ As String
        For count As Integer = 1 To UBound(Me.expandPt)
            typ = UCase(expandPt(count).sequenceCode)
            If typ = "TANGENT" Then
                pointSegLocation(expandPt(count).startChainage, offset, startX, startY, Chns,
               segParam, SegmentAt, startSegment)

                pointSegLocation(expandPt(count).EndChainage, offset, endX, endY, Chns,
                           segParam, SegmentAt, startSegment)

                newFrame.addSegment(startX, startY, endX, endY)


            ElseIf typ = "CURVE" Then
                pointSegLocation(expandPt(count).startcurveChainage, offset, startX, startY, Chns,
               segParam, SegmentAt, startSegment)

                pointSegLocation(expandPt(count).StartOutSpiralChainage, offset, endX, endY, Chns,
                           segParam, SegmentAt, startSegment)
                Dim radius As Double
                ' With iHand 1 the offset is subtracted from the radius, otherwise it is added.
                ' Example: radius 50 and offset 5 give 45 for iHand 1 and 55 otherwise; an offset
                ' of 50 with iHand 1 gives 0 and ends the method with False.
                If expandPt(count).iHand = 1 Then
                    radius = expandPt(count).curveRadius - offset
                Else
                    radius = expandPt(count).curveRadius + offset
                End If
                If radius < 0.001 Then
                    Return False
                End If
                newFrame.addSegment(startX, startY, endX, endY, radius, expandPt(count).iHand, expandPt(count).CurveCentrex, expandPt(count).CurveCentreY)


            ElseIf typ = "INSPIRAL" Then
                'create spirals 1 meter in length
                Dim chList As New List(Of Double)


                ' Spacing is the arc length whose chord stays within txtArcChord of the arc:
                ' half-angle acos(1 - s/R), doubled, times R. Example: R = 100 and s = 0.02 give
                ' acos(0.9998) ≈ 0.02 rad, so an angle of 0.04 and a spacing of about 4. The
                ' radius used is the one stored on the spiral element.
                Dim chano As Double
                Dim fraction As Double = 2.0
                chano = fraction * arcCos(1.0 - (zdat.myDefaults.txtArcChord / expandPt(count).curveRadius))
                Dim arclength As Double = chano * expandPt(count).curveRadius
                makeSpChList(expandPt(count).startChainage, expandPt(count).startcurveChainage, arclength, chList)
                ' atstart is False only for the first piece of each spiral and True for every
                ' later piece.
                Dim atstart As Boolean = False
                For chCount As Integer = 0 To chList.Count - 2
                    pointSegLocation(chList(chCount), offset, startX, startY, Chns,
                    segParam, SegmentAt, startSegment)
                    pointSegLocation(chList(chCount + 1), offset, endX, endY, Chns,
                    segParam, SegmentAt, startSegment)
                    newFrame.addSegment(startX, startY, endX, endY, atstart)
                    atstart = True
                Next

            ElseIf typ = "OUTSPIRAL" Then

                ' The out-spiral is handled like the in-spiral, but runs from
                ' StartOutSpiralChainage to EndChainage.
                Dim chList As New List(Of Double)


                Dim fraction As Double = 2.0
                Dim arclength As Double
                Dim chano As Double = fraction * arcCos(1.0 - (zdat.myDefaults.txtArcChord / (expandPt(count).curveRadius)))
                arclength = chano * expandPt(count).curveRadius
                makeSpChList(expandPt(count).StartOutSpiralChainage, expandPt(count).EndChainage, arclength, chList)
                Dim atstart As Boolean = False
                For chCount As Integer = 0 To chList.Count - 2
                    pointSegLocation(chList(chCount), offset, startX, startY, Chns,
                    segParam, SegmentAt, startSegment)
                    pointSegLocation(chList(chCount + 1), offset, endX, endY, Chns,
                    segParam, SegmentAt, startSegment)
                    newFrame.addSegment(startX, startY, endX, endY, atstart)
                    atstart = True
                Next

            End If

        Next
        ' listSegments is only reached when every curve kept a usable radius.
        newFrame.listSegments()
        Return True
    End Function

    ''' <summary>
    ''' Fills chList with the two end chainages, a point 1 inside each end, and points spaced from
    ''' start+1 up to end-1.1, then sorts the list. Example: 0 to 10 with spacing 4 adds 0, 10, 1, 9
    ''' and then 5, giving 0, 1, 5, 9, 10. A span of 1 or less gets only its two ends. The list is a
    ''' reference type, so the caller sees the additions even though it is passed ByVal.
    ''' </summary>
    Private Sub makeSpChList(ByVal startChainage As Double, ByVal endCHainage As Double, ByVal spacing As Double, ByVal chList As List(Of Double))

        chList.Add(startChainage)
        chList.Add(endCHainage)
        If startChainage + 1 < endCHainage Then
            chList.Add(startChainage + 1)
        End If
        If endCHainage - 1 > startChainage Then
            chList.Add(endCHainage - 1)
        End If
        startChainage = startChainage + 1
        endCHainage = endCHainage - 1.1
        While startChainage <= endCHainage
            startChainage = startChainage + spacing
            If startChainage < endCHainage Then
                chList.Add(startChainage)
            End If
        End While
        chList.Sort()

    End Sub
    ''' <summary>
    ''' Adds the same amount to the four chainage fields of each element, then re-reads
    ''' startChainage from element 1, which must exist. lastSegPos and lastChainage are reset along
    ''' with the shift.
    ''' </summary>
    Public Sub adjustChainages(adjustMent As Double)
        'adjust all chainages in a road by a value
        For count As Integer = 1 To UBound(Me.expandPt)

            expandPt(count).startChainage = expandPt(count).startChainage + adjustMent
            expandPt(count).startcurveChainage = expandPt(count).startcurveChainage + adjustMent
            expandPt(count).EndChainage = expandPt(count).EndChainage + adjustMent
            expandPt(count).StartOutSpiralChainage = expandPt(count).StartOutSpiralChainage + adjustMent
        Next
        Me.startChainage = expandPt(1).startChainage
        Me.lastSegPos = 0
        Me.lastChainage = UndefDbl


    End Sub

    ''' <summary>
    ''' Matches an element's start within 0.001, comparing against the start field that fits its
    ''' type: startChainage for a tangent or in-spiral, StartOutSpiralChainage for an out-spiral,
    ''' startcurveChainage for a curve. The matched element and everything after it are dropped.
    ''' </summary>
    Public Function deleteAfterChainage(chainage As Double) As Boolean
        'used for deleting elements after a given chainage '

        Dim typ As String
        Dim position As Integer = 0
        For count As Integer = 1 To UBound(Me.expandPt)
            typ = UCase(expandPt(count).sequenceCode)
            If typ = "TANGENT" Then
                If Math.Abs(chainage - expandPt(count).startChainage) < 0.001 Then
                    position = count
                    Exit For
                End If
            ElseIf typ = "INSPIRAL" Then
                If Math.Abs(chainage - expandPt(count).startChainage) < 0.001 Then
                    position = count
                    Exit For
                End If
            ElseIf typ = "OUTSPIRAL" Then
                If Math.Abs(chainage - expandPt(count).StartOutSpiralChainage) < 0.001 Then
                    position = count
                    Exit For
                End If

            ElseIf typ = "CURVE" Then
                If Math.Abs(chainage - expandPt(count).startcurveChainage) < 0.001 Then
                    position = count
                    Exit For
                End If
            End If
        Next

        ' A match at element 1, or no match, returns False and changes nothing, so the whole
        ' alignment can never be deleted. Example: starts at 0, 100 and 150 with chainage 100 give
        ' position 2, and only element 1 is kept.
        If position > 1 Then
            If position <= UBound(Me.expandPt) Then
                ReDim Preserve expandPt(position - 1)
            End If
            ReDim HorizAlignIntPt(0)
            Me.notEditableXML = True

            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Uses the same start-matching rules as deleteAfterChainage, but keeps the matched element and
    ''' everything after it.
    ''' </summary>
    Public Function deleteBeforeChainage(chainage As Double) As Boolean
        'used for deleting elements before a given chainage 
        Dim pos As Integer = 0
        Dim typ As String
        For count As Integer = 1 To UBound(Me.expandPt)
            typ = UCase(expandPt(count).sequenceCode)
            If typ = "TANGENT" Then
                If Math.Abs(chainage - expandPt(count).startChainage) < 0.001 Then
                    pos = count
                    Exit For
                End If
            ElseIf typ = "INSPIRAL" Then
                If Math.Abs(chainage - expandPt(count).startChainage) < 0.001 Then
                    pos = count
                    Exit For
                End If
            ElseIf typ = "OUTSPIRAL" Then
                If Math.Abs(chainage - expandPt(count).StartOutSpiralChainage) < 0.001 Then
                    pos = count
                    Exit For
                End If
            ElseIf typ = "CURVE" Then
                If Math.Abs(chainage - expandPt(count).startcurveChainage) < 0.001 Then
                    pos = count
                    Exit For
                End If
            End If
        Next
        Dim ii As Integer
        ' The kept elements are renumbered from 1 and their chainages are not shifted. Example: a
        ' match at 3 of 5 puts old elements 3..5 into slots 1..3.
        If pos > 1 Then
            Dim newalign(UBound(Me.expandPt)) As AlignmentPtTYP

            ii = 0
            For count As Integer = 1 To UBound(Me.expandPt)
                If count >= pos Then
                    ii = ii + 1
                    newalign(ii) = Me.expandPt(count)

                End If

            Next
            ReDim Preserve newalign(ii)
            Me.expandPt = Support.CopyArray(newalign)

            ReDim HorizAlignIntPt(0)
            Me.notEditableXML = True
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Takes the maximum over every element type, spirals included; it returns 0 when there are no
    ''' elements.
    ''' </summary>
    Public Function largestRadius() As Double
        'used by offset segments - to find maximum radius of a curve
        Dim radius As Double = 0.0

        For count As Integer = 1 To UBound(Me.expandPt)
            radius = Math.Max(expandPt(count).curveRadius, radius)

        Next

        Return radius
    End Function

    ''' <summary>
    ''' result is 1 when the chainage already sits within 0.001 of a tangent or curve boundary, 0
    ''' after a split, and -1 when no tangent or curve contains it. Spirals are skipped, so a
    ''' chainage inside a spiral gives -1. If pointSegLocation fails, the method returns False and
    ''' leaves result unchanged.
    ''' </summary>
    Public Function interpolateChainage(ByVal chainage As Double, ByRef result As Integer) As Boolean
        'used to split an element in a road so a different side slope can be added to the right side of it
        Dim code As String = ""


        Dim position As Integer = 0
        For count As Integer = 1 To UBound(Me.expandPt)
            Dim typ As String = UCase(expandPt(count).sequenceCode)

            If typ = "TANGENT" Then
                If inBetweenWithTolerance(chainage, expandPt(count).startChainage, expandPt(count).EndChainage, 0.001) Then
                    If Math.Abs(chainage - expandPt(count).startChainage) < 0.001 Then
                        result = 1 '   chainage already at start of an element so no need to run again
                        Return True
                    ElseIf Math.Abs(chainage - expandPt(count).EndChainage) < 0.001 Then
                        result = 1 '   chainage already at start of an element so no need to run again
                        Return True
                    End If
                    position = count
                    code = "T"
                    Exit For

                End If
            ElseIf typ = "INSPIRAL" Then
                Continue For


            ElseIf typ = "OUTSPIRAL" Then
                Continue For

            ElseIf typ = "CURVE" Then

                If inBetweenWithTolerance(chainage, expandPt(count).startcurveChainage, expandPt(count).StartOutSpiralChainage, 0.001) Then
                    If Math.Abs(chainage - expandPt(count).startcurveChainage) < 0.001 Then
                        result = 1 '   chainage already at start of an element so no need to run again
                        Return True
                    ElseIf Math.Abs(chainage - expandPt(count).StartOutSpiralChainage) < 0.001 Then
                        result = 1
                        Return True '   chainage already at start of an element so no need to run again
                    End If
                    position = count
                    code = "A"
                    Exit For
                End If
            End If

        Next

        If position = 0 Then
            result = -1
            Return False   'chainage does not fall within alignment
        Else


            Dim startX, startY, Chns, segParam As Double
            Dim SegmentAt, startSegment As Integer
            ' Offset 0 gives the centreline point at the chainage, and that point becomes the
            ' shared end and start of the two halves.
            If pointSegLocation(chainage, 0, startX, startY, Chns,
          segParam, SegmentAt, startSegment) Then
                Dim count As Integer = 0

                ' One extra slot holds the duplicate of the element being split, which sits
                ' directly after the original.
                Dim interalign(UBound(Me.expandPt) + 1) As AlignmentPtTYP

                For readPos As Integer = 1 To UBound(Me.expandPt)
                    count = count + 1
                    interalign(count) = Me.expandPt(readPos)
                    If readPos = position Then

                        count = count + 1
                        interalign(count) = Me.expandPt(readPos)
                    End If
                Next
                ReDim Preserve interalign(count)
                Me.expandPt = Support.CopyArray(interalign)

                Select Case code
                    ' The first copy now ends at the split point and the second now starts there,
                    ' and each MinorIntAngle is half of its own swept angle. Example: a curve from
                    ' 100 to 160 with R 200 split at 120 gives 20/200 = 0.1 rad, so 0.05, and
                    ' 40/200 = 0.2 rad, so 0.1.
                    Case "A"
                        'interpolate a position on a curve leading to splitting of a transition

                        Dim ang1 As Double = chainage - expandPt(position).startcurveChainage
                        Dim angle1 As Double = ang1 / expandPt(position).curveRadius
                        Dim ang2 As Double = expandPt(position).StartOutSpiralChainage - chainage
                        Dim angle2 As Double = ang2 / expandPt(position).curveRadius

                        expandPt(position).EndCveX = startX
                        expandPt(position).EndCveY = startY
                        expandPt(position).StartOutSpiralChainage = chainage
                        expandPt(position).EndChainage = chainage
                        expandPt(position).MinorIntAngle = angle1 / 2.0

                        Me.expandPt(position + 1).StartCveX = startX
                        Me.expandPt(position + 1).StartCveY = startY
                        Me.expandPt(position + 1).startcurveChainage = chainage
                        Me.expandPt(position + 1).startChainage = chainage
                        Me.expandPt(position + 1).MinorIntAngle = angle2 / 2.0
                        fixArcBearings(position)
                        fixArcBearings(position + 1)
                    Case "T"
                        'interpolate a position on a tangent - while editing a road

                        Me.expandPt(position).OutTanX = startX
                        Me.expandPt(position).OutTanY = startY
                        Dim dis As Double = myUtility.distance(expandPt(position).InTanX, expandPt(position).InTanY, startX, startY)

                        ' The end chainage is rebuilt from the straight distance between the
                        ' tangent's start point and the split point, and the next piece starts
                        ' exactly there.
                        Me.expandPt(position).EndChainage = expandPt(position).startChainage + dis
                        Me.expandPt(position + 1).InTanX = startX
                        Me.expandPt(position + 1).InTanY = startY
                        Me.expandPt(position + 1).startChainage = Me.expandPt(position).EndChainage

                End Select
                ' Any split marks the alignment as not editable and shrinks HorizAlignIntPt to one
                ' slot.
                result = 0


                notEditableXML = True

                ReDim HorizAlignIntPt(0)

                Return True
            Else
                Return False
            End If

        End If

    End Function
    ''' <summary>
    ''' Each tangent bearing is the bearing from the centre to that arc end, turned by RTAngle:
    ''' subtracted for iHand -1, added for iHand 1, then normalised by FixBearing. Any other iHand
    ''' recomputes only the centre bearings.
    ''' </summary>
    Public Sub fixArcBearings(position As Integer)

        With Me.expandPt(position)

            .InBearingToCentre = calcbearing(.CurveCentrex, .CurveCentreY, .StartCveX, .StartCveY)
            .OutBearingToCentre = calcbearing(.CurveCentrex, .CurveCentreY, .EndCveX, .EndCveY)

            Select Case .iHand
                Case -1
                    .InBearing = .InBearingToCentre - RTAngle
                    FixBearing(.InBearing)
                    .OutBearing = .OutBearingToCentre - RTAngle
                    FixBearing(.OutBearing)
                Case 1
                    .InBearing = .InBearingToCentre + RTAngle
                    FixBearing(.InBearing)
                    .OutBearing = .OutBearingToCentre + RTAngle
                    FixBearing(.OutBearing)
            End Select

        End With
    End Sub

    ''' <summary>
    ''' Returns plotCode, not sequenceCode.
    ''' </summary>
    Public Function elementType(ipos As Integer) As String
        Return expandPt(ipos).plotCode
    End Function
    ''' <summary>
    ''' Only elements whose plotCode is "C" (or "c", under Option Compare Text) have a centre; any
    ''' other element gives UndefDbl for both coordinates.
    ''' </summary>
    Public Sub centre(elementNo As Integer, ByRef x As Double, ByRef y As Double)
        If expandPt(elementNo).plotCode = "C" Then
            x = Me.expandPt(elementNo).CurveCentrex
            y = Me.expandPt(elementNo).CurveCentreY
        Else
            x = UndefDbl
            y = UndefDbl
        End If
    End Sub

    Public Function curveCOunt() As Integer
        Dim count As Integer = 0

        For readpos = 1 To UBound(expandPt)

            If expandPt(readpos).plotCode = "C" Then
                count = count + 1
            End If
        Next
        Return count
    End Function

    ''' <summary>
    ''' True when both the x and the y difference are under 0.001, a square window rather than a
    ''' circle, at any element end point checked by type: both tangent ends, both arc ends, the
    ''' in-spiral's tangent and curve start, and the out-spiral's curve end and tangent end.
    ''' </summary>
    Public Function isTangentIP(x As Double, y As Double) As Boolean
        Dim distx, disty As Double
        For count As Integer = 1 To UBound(Me.expandPt)
            Dim typ As String = UCase(expandPt(count).sequenceCode)

            If typ = "TANGENT" Then

                distx = expandPt(count).InTanX - x
                disty = expandPt(count).InTanY - y
                If Math.Abs(distx) < 0.001 Then
                    If Math.Abs(disty) < 0.001 Then
                        Return True

                    End If
                End If

                distx = expandPt(count).OutTanX - x
                disty = expandPt(count).OutTanY - y
                If Math.Abs(distx) < 0.001 Then
                    If Math.Abs(disty) < 0.001 Then
                        Return True
                    End If
                End If

            ElseIf typ = "CURVE" Then

                distx = expandPt(count).StartCveX - x
                disty = expandPt(count).StartCveY - y
                If Math.Abs(distx) < 0.001 Then
                    If Math.Abs(disty) < 0.001 Then
                        Return True

                    End If
                End If

                distx = expandPt(count).EndCveX - x
                disty = expandPt(count).EndCveY - y
                If Math.Abs(distx) < 0.001 Then
                    If Math.Abs(disty) < 0.001 Then
                        Return True
                    End If
                End If

            ElseIf typ = "INSPIRAL" Then

                distx = expandPt(count).InTanX - x
                disty = expandPt(count).InTanY - y
                If Math.Abs(distx) < 0.001 Then
                    If Math.Abs(disty) < 0.001 Then
                        Return True

                    End If
                End If

                distx = expandPt(count).StartCveX - x
                disty = expandPt(count).StartCveY - y
                If Math.Abs(distx) < 0.001 Then
                    If Math.Abs(disty) < 0.001 Then
                        Return True

                    End If
                End If

            ElseIf typ = "OUTSPIRAL" Then

                distx = expandPt(count).EndCveX - x
                disty = expandPt(count).EndCveY - y
                If Math.Abs(distx) < 0.001 Then
                    If Math.Abs(disty) < 0.001 Then
                        Return True

                    End If
                End If

                distx = expandPt(count).OutTanX - x
                disty = expandPt(count).OutTanY - y
                If Math.Abs(distx) < 0.001 Then
                    If Math.Abs(disty) < 0.001 Then
                        Return True

                    End If
                End If

            End If


        Next
        Return False
    End Function
    ''' <summary>
    ''' A circle must be closed, contain no spirals, have every curve within 0.0001 of the first
    ''' curve's radius, and have only zero-length other elements. A closed alignment with no curves
    ''' and only zero-length elements also returns True.
    ''' </summary>
    Public Function isCircle() As Boolean
        'used to check if an alignment is a circle
        Dim startDepth As Double
        Dim circle As Boolean
        If Not closed() Then
            Return False
        Else
            circle = True
            Dim firstCurve As Boolean = True
            Dim theRadius As Double

            For count As Integer = 1 To UBound(Me.expandPt)
                Select Case expandPt(count).sequenceCode
                    Case "CURVE"
                        If firstCurve Then
                            firstCurve = False
                            theRadius = expandPt(count).curveRadius
                        Else
                            If Math.Abs(theRadius - expandPt(count).curveRadius) > 0.0001 Then
                                circle = False
                            End If
                        End If
                    Case "INSPIRAL", "OUTSPIRAL"
                        Return False
                    Case Else
                        startDepth = expandPt(count).EndChainage - expandPt(count).startChainage
                        If Math.Abs(startDepth) < 0.0001 Then Continue For
                        circle = False
                End Select


            Next
            Return circle
        End If

    End Function
    ''' <summary>
    ''' Compares start and end coordinates separately against SmallNum; any exception while reading
    ''' them gives False.
    ''' </summary>
    Public Function closed() As Boolean
        Try
            If Math.Abs(startEasting - endEasting) < SmallNum Then
                If Math.Abs(startNorthing - endNorthing) < SmallNum Then
                    Return True
                End If
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

End Class

' Stores a fill slope and a cut slope for a batter and uses them to find where a cross-section's
' design edge meets existing ground, adding that point to the section as LBAT or RBAT. The two
' slopes travel through a short record (tag, fill, cut, edit number) via makeARDString and
' breakString, and makeFormString gives a display line. calculateBatter projects a line from the
' outermost design point at the chosen slope and looks for its crossing with the existing-ground
' section. It may extend that section from the surface and retry once. An optional batter
' alignment, held in batteralignmentNumber and batteralignmentOffset, both stands in for a missing
' slope and limits how far out the batter point may go.
Option Compare Text

Imports System.Math

Imports System.Windows.Forms

Public Class clsBatterDat18Calc
    Implements IDataStore

    Implements IComparable
    Implements ICalculate

    ''' <summary>
    ''' Each slope is the horizontal run per unit of rise, since the projected line climbs or drops
    ''' 5000/slope over 5000 units; zero or a value at or below -1.0E+29 means no slope is set for
    ''' that case.
    ''' </summary>
    Public txtDFillSlope As Double
    Public txtDCutSlope As Double

    Public alignmentName As String
    Public side As String
    ''' <summary>
    ''' Zero means no batter alignment; any other value makes calcAlignOffset compare offsets
    ''' against batteralignmentOffset, which then serves as the outward limit for the batter point.
    ''' </summary>
    Public batteralignmentNumber As Integer
    Public batteralignmentOffset As Double

    Private _editNumber As Integer
    ''' <summary>
    ''' Set by breakString whether or not every field parsed.
    ''' </summary>
    Public hasData As Boolean

    Private _justAdded As Boolean

    ''' <summary>
    ''' Reads the record written by makeARDString: index 0 is the tag, 1 the fill slope, 2 the cut
    ''' slope, 3 the edit number; the trailing separator leaves an empty last element that is
    ''' ignored.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IDataStore.breakString
        Dim values() As String
        values = Split(param, zdat.cSep)
        ' With errors resumed, a short record leaves any field whose element is missing at its
        ' previous value instead of failing, and hasData is still set.
        On Error Resume Next
        txtDFillSlope = Val(values(1))
        txtDCutSlope = Val(values(2))
        On Error Resume Next
        _editNumber = Val(values(3))

        Me.hasData = True
    End Sub
    ''' <summary>
    ''' Builds a label for display, with fill as (1) and cut as (2); Format uses the current
    ''' culture, so its decimal mark can differ from the stored record.
    ''' </summary>
    Public Function makeFormString() As String Implements IDataStore.makeFormString
        Dim myStr As String
        myStr = "Slope Batter"
        myStr = myStr & " (1)=" & Format(txtDFillSlope, "#########0.###") & " "
        myStr = myStr & " (2)=" & Format(txtDCutSlope, "#########0.###") & " "


        Return myStr
    End Function
    ''' <summary>
    ''' Writes fID, fill, cut and edit number, each followed by zdat.cSep. The pattern
    ''' "#######0.###" with the invariant culture keeps up to three decimals and always a period,
    ''' e.g. 1.5 gives "1.5", 2 gives "2" and 0.12345 gives "0.123", which Val in breakString reads
    ''' back.
    ''' </summary>
    Public Function makeARDString() As String Implements IDataStore.makeARDString
        Dim myStr As String
        myStr = fID & zdat.cSep
        myStr = myStr & Trim(txtDFillSlope.ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        myStr = myStr & Trim(txtDCutSlope.ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep


        myStr = myStr & _editNumber.ToString & zdat.cSep

        Return myStr
    End Function


    ''' <summary>
    ''' Map a CheckBox to the text "1" or "0" and back; SetCheckBox treats any value other than "1",
    ''' including an empty one, as unchecked.
    ''' </summary>
    Private Function readCheckBox(ByVal chkBox As CheckBox) As String
        If chkBox.Checked = True Then
            Return "1"
        Else
            Return "0"
        End If
    End Function
    Private Sub SetCheckBox(ByVal chkBox As CheckBox, ByVal value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Orders items by startChainage, and a null argument sorts after this item. The argument is
    ''' cast to IDataStore, so an object not implementing it raises InvalidCastException. Since
    ''' startChainage is always 0 here, two instances of this class compare equal.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        If obj Is Nothing Then Return -1
        Dim otherString As IDataStore = CType(obj, IDataStore)
        If Me.startChainage < otherString.startChainage Then
            Return -1
        ElseIf Me.startChainage = otherString.startChainage Then
            Return 0
        Else
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Both chainage properties return a fixed 0, so this item carries no chainage range of its
    ''' own.
    ''' </summary>
    Public ReadOnly Property startChainage() As Double Implements IDataStore.startChainage
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property endChainage() As Double Implements IDataStore.endChainage
        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Tag written as field 0 of each record by makeARDString.
    ''' </summary>
    Public ReadOnly Property fID() As String Implements IDataStore.fID
        Get
            Return "Tem03"
        End Get
    End Property

    Public Property justAdded() As Boolean Implements IDataStore.justAdded
        Get
            Return _justAdded
        End Get
        Set(ByVal value As Boolean)
            _justAdded = value
        End Set
    End Property

    Public Sub showRangeInDrawing() Implements IDataStore.showRangeInDrawing
    End Sub

    ''' <summary>
    ''' Has no body; the overload below does the work.
    ''' </summary>
    Public Sub calculateBatter(ByVal exist() As sectionTYPEQZ, ByVal design() As sectionTYPEQZ, ByVal leftPos As Integer, ByVal rightPos As Integer) Implements ICalculate.calculateBatter
    End Sub


    ''' <summary>
    ''' Adds one batter point on the given side to calcs, starting from the design point at
    ''' leftCounter (LEFT) or rightCounter (RIGHT). The new point is written at leftCounter - 1 or
    ''' rightCounter + 1 and the counter is moved to it, so calcs must have a free slot there.
    ''' nssect is the existing-ground section, rebuilt through updateExistingAnyWhere when it is too
    ''' short. thesect supplies the plan origin and direction for converting offsets to coordinates.
    ''' </summary>
    Public Sub calculateBatter(ByRef calcs() As sectionTYPEQZ,
                               ByRef leftCounter As Integer, ByRef rightCounter As Integer,
                               ByRef side As String, ByRef nssect As clsSection1,
                               ByRef surfaceNo As Integer, ByRef alignmentNo As Integer,
                               ByRef station As Double,
                               ByRef tMode As Integer, ByRef vcLevel As Double,
                               ByVal thesect As clsSection2,
                               Optional ByRef defaultLevel As Double = -999999999999999999999999999999.0#) Implements ICalculate.calculateBatter


        ' Becomes True when the slope needed (cut or fill) is not set, which switches to placing
        ' the point on the batter alignment instead.
        Dim noBat As Boolean = False


        Dim csPt As myRoadWayState
        csPt = New myRoadWayState

        Dim d As Double
        Dim chainStr As String
        Dim pt1X As Double
        Dim pt1Y As Double
        Dim pt2Y As Double
        Dim ptNumber As Integer
        Dim i As Integer, rightLevel As Double
        Dim pt1 As Double
        Dim pt2 As Double
        Dim lOffset As Double
        Dim OffsetHere As Integer
        Dim lLevel As Double
        Dim LocalOffset As Double
        Dim lSlope As Double
        Dim ok As Boolean
        Dim gotLevel As Boolean

        ' Lets the no-crossing recovery (extending existing ground from the surface) run only
        ' once; a second failure falls to the alignment fallback and exits.
        Dim ok1 As Boolean
        ok1 = False

        Dim surf As clsDelaunay
        Dim tally As Integer

        Dim lev As Double


        gotLevel = False
        tally = 0
Repeat1:
        Select Case tally
            Case 0
                ptNumber = nssect.ptCount
                ' Without any existing-ground points there is nothing to intersect, so no point is
                ' added.
                If ptNumber = 0 Then Exit Sub

                Select Case side
                    Case "LEFT"
                        i = leftCounter
                        lOffset = calcs(i).offsetQZ
                        lLevel = calcs(i).levelQZ


                        ' LocalOffset receives the existing-ground level at lOffset and is
                        ' compared with the design level below.
                        gotLevel = nssect.FindLevelOnSection(lOffset, LocalOffset, OffsetHere)

                        ' If the section does not reach the design point, it is rebuilt once from
                        ' lOffset - 20 to the offset of its last point and searched again; if the
                        ' level is still not found, the method ends without adding a point.
                        If gotLevel = False Then
                            ' Do one update of existing
                            updateExistingAnyWhere(station, thesect,
                                    lOffset - 20, nssect.xsectCLS(nssect.ptCount).offsetQZ, surfaceNo,
                                    nssect)

                            gotLevel = nssect.FindLevelOnSection(lOffset, LocalOffset, OffsetHere)
                        End If
                        If gotLevel = True Then
                            ' Design below ground means cut, so the slope line rises going
                            ' outward; otherwise it is fill and the line falls. The far end is
                            ' 5000 units out, e.g. lOffset -10, level 100 and cut slope 2 give pt1
                            ' = -5010 and pt1Y = 100 + 5000/2 = 2600.
                            If calcs(i).levelQZ < LocalOffset Then
                                If txtDCutSlope <= -1.0E+29 Or txtDCutSlope = 0 Then
                                    noBat = True
                                Else
                                    lSlope = txtDCutSlope
                                    If lSlope = 0 Then lSlope = 0.001
                                    pt1 = lOffset - 5000
                                    pt1Y = lLevel + (5000 / lSlope)
                                End If
                            Else
                                If txtDFillSlope <= -1.0E+29 Or txtDFillSlope = 0 Then
                                    noBat = True
                                Else
                                    lSlope = txtDFillSlope
                                    If lSlope = 0 Then lSlope = 0.001
                                    pt1 = lOffset - 5000
                                    pt1Y = lLevel - (5000 / lSlope)
                                End If
                            End If
                            ' With no slope set, the point goes on the batter alignment. This
                            ' happens only if calcAlignOffset accepts an offset 1000 outside the
                            ' design point, i.e. the alignment lies no more than 1000 units out on
                            ' this side, and the ground level there can be read.
                            If noBat = True Then
                                chainStr = "L"

                                If calcAlignOffset(chainStr, calcs(leftCounter).offsetQZ - 1000) Then
                                    gotLevel = nssect.FindLevelOnSection(batteralignmentOffset, rightLevel, OffsetHere)
                                    If gotLevel = True Then
                                        'add a left sect
                                        leftCounter -= 1
                                        ' Assigning Nothing resets the new slot to default values
                                        ' before its fields are filled, so nothing from a former
                                        ' use of that slot remains.
                                        calcs(leftCounter) = Nothing
                                        sectCheck(106) = 1

                                        calcs(leftCounter).offsetQZ = batteralignmentOffset
                                        calcs(leftCounter).levelQZ = rightLevel
                                        calcs(leftCounter).Plot = "Y"
                                        calcs(leftCounter).desLabelQZ = "LBAT"
                                        ' The string number is looked up from the label through
                                        ' zdat.templateIDS.
                                        calcs(leftCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(leftCounter).desLabelQZ)
                                    End If
                                End If

                                Exit Sub

                            End If
                            ' Runs at most twice: every path inside either exits, or, after the
                            ' first surface-based extension, repeats the scan.
                            Do While 1 = 1

                                ' Scans existing-ground segments from the last point down to the
                                ' first and takes the first segment the slope line crosses, with
                                ' tolerance 0.001.
                                For ptNumber = nssect.ptCount To 2 Step -1
                                    ok = myUtility.LineIntersectPts(lOffset, lLevel, pt1, pt1Y,
                                                    nssect.xsectCLS(ptNumber).offsetQZ,
                                                    nssect.xsectCLS(ptNumber).levelQZ,
                                                    nssect.xsectCLS(ptNumber - 1).offsetQZ,
                                                    nssect.xsectCLS(ptNumber - 1).levelQZ,
                                                    pt2, pt2Y, False, 0.001)

                                    If ok Then
                                        leftCounter -= 1
                                        calcs(leftCounter) = Nothing
                                        sectCheck(107) = 1

                                        calcs(leftCounter).offsetQZ = pt2
                                        calcs(leftCounter).levelQZ = pt2Y
                                        calcs(leftCounter).Plot = "Y"
                                        calcs(leftCounter).desLabelQZ = "LBAT"
                                        calcs(leftCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(leftCounter).desLabelQZ)
                                        chainStr = "L"
                                        ' If the crossing lies at or beyond the batter alignment
                                        ' (offset not greater than batteralignmentOffset on the
                                        ' left), the point is pulled back to the alignment offset
                                        ' and the ground level there.
                                        If calcAlignOffset(chainStr, calcs(leftCounter).offsetQZ) Then
                                            gotLevel = nssect.FindLevelOnSection(batteralignmentOffset, rightLevel, OffsetHere)
                                            If gotLevel = True Then
                                                calcs(leftCounter).offsetQZ = batteralignmentOffset
                                                calcs(leftCounter).levelQZ = rightLevel
                                            End If
                                        End If
                                        Exit Sub
                                    End If
                                Next ptNumber
                                ' now left fails
                                If ok1 = False Then
                                    ok1 = True
                                    If Abs(lLevel - pt1Y) < 0.001 Then
                                    End If

                                    ' With no crossing and alignmentNo set, the slope line's two
                                    ' ends are turned into plan coordinates and given their
                                    ' levels. The surface is asked where this 3D line meets it,
                                    ' the existing section is rebuilt to cover that spot, and the
                                    ' scan repeats.
                                    If alignmentNo > 0 Then

                                        Dim pt3D1() As Double, pt3D2() As Double, intPt As Double()

                                        ReDim pt3D1(2)
                                        ReDim pt3D2(2)
                                        ReDim intPt(2)

                                        With thesect
                                            computePointByCos(.gch.x, .gch.y, .gch.cosSq, .gch.sinSq, lOffset, pt3D1(0), pt3D1(1))
                                            computePointByCos(.gch.x, .gch.y, .gch.cosSq, .gch.sinSq, pt1, pt3D2(0), pt3D2(1))

                                        End With

                                        pt3D1(2) = lLevel
                                        pt3D2(2) = pt1Y
                                        ok = zdat.mysurface.getIntercept(surfaceNo, pt3D1, pt3D2, intPt)


                                        If ok Then
                                            'update
                                            On Error Resume Next

                                            d = lOffset - intPt(0)

                                            updateExistingAnyWhere(station, thesect,
                                            d - 5, nssect.xsectCLS(nssect.ptCount).offsetQZ, surfaceNo,
                                            nssect
                                            )

                                        Else
                                            GoTo leftError
                                        End If
                                    Else
                                        GoTo leftError
                                    End If
                                Else
' An offset of -1.0E+30 is never greater than batteralignmentOffset, so calcAlignOffset returns
' True whenever a batter alignment is set. The point is then placed on the alignment if its ground
' level is found; otherwise nothing is added.
leftError:
                                    chainStr = "L"
                                    If calcAlignOffset(chainStr, -999999999999999999999999999999.0#) Then
                                        gotLevel = nssect.FindLevelOnSection(batteralignmentOffset, rightLevel, OffsetHere)
                                        If gotLevel = True Then
                                            'end left 
                                            leftCounter -= 1
                                            calcs(leftCounter) = Nothing
                                            sectCheck(108) = 1
                                            calcs(leftCounter).offsetQZ = batteralignmentOffset
                                            calcs(leftCounter).levelQZ = rightLevel
                                            calcs(leftCounter).Plot = "Y"
                                            calcs(leftCounter).desLabelQZ = "LBAT"
                                            calcs(leftCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(leftCounter).desLabelQZ)

                                            calcs(leftCounter).offsetQZ = batteralignmentOffset
                                            calcs(leftCounter).levelQZ = rightLevel

                                        End If
                                    End If

                                    Exit Sub
                                End If


                            Loop
                        End If
                    ' Mirrors the LEFT case: the slope runs toward larger offsets (+5000), and the
                    ' section is rebuilt from its first point to lOffset + 20. Segments are
                    ' scanned from the first point upward, and calcAlignOffset is called with "R",
                    ' where offsets at or beyond batteralignmentOffset count as past the
                    ' alignment.
                    Case "RIGHT"
                        i = rightCounter
                        lOffset = calcs(i).offsetQZ
                        lLevel = calcs(i).levelQZ

                        gotLevel = nssect.FindLevelOnSection(lOffset, LocalOffset, OffsetHere)
                        If gotLevel = False Then
                            ' Do one update of existing
                            updateExistingAnyWhere(station, thesect,
                                                   nssect.xsectCLS(1).offsetQZ, lOffset + 20, surfaceNo,
                                                   nssect)

                            gotLevel = nssect.FindLevelOnSection(lOffset, LocalOffset, OffsetHere)
                        End If
                        If gotLevel = True Then
                            If calcs(i).levelQZ < LocalOffset Then
                                If txtDCutSlope <= -1.0E+29 Or txtDCutSlope = 0 Then
                                    noBat = True
                                Else
                                    lSlope = txtDCutSlope
                                    If lSlope = 0 Then lSlope = 0.001
                                    pt1 = lOffset + 5000
                                    pt1Y = lLevel + (5000 / lSlope)
                                End If
                            Else
                                If txtDFillSlope <= -1.0E+29 Or txtDFillSlope = 0 Then
                                    noBat = True
                                Else
                                    lSlope = txtDFillSlope
                                    If lSlope = 0 Then lSlope = 0.001
                                    pt1 = lOffset + 5000
                                    pt1Y = lLevel - (5000 / lSlope)
                                End If
                            End If
                            If noBat = True Then

                                chainStr = "R"
                                ' Accepts the alignment only if it lies no more than 1000 units
                                ' beyond the design point on the right.
                                If calcAlignOffset(chainStr, calcs(rightCounter).offsetQZ + 1000) Then
                                    gotLevel = nssect.FindLevelOnSection(batteralignmentOffset, rightLevel, OffsetHere)

                                    If gotLevel = True Then
                                        'add a right sect
                                        rightCounter += 1
                                        calcs(rightCounter) = Nothing
                                        sectCheck(109) = 1

                                        calcs(rightCounter).offsetQZ = batteralignmentOffset
                                        calcs(rightCounter).levelQZ = rightLevel
                                        calcs(rightCounter).Plot = "Y"
                                        calcs(rightCounter).desLabelQZ = "RBAT"
                                        calcs(rightCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(rightCounter).desLabelQZ)
                                    End If
                                End If
                                Exit Sub
                            End If

                            Do While 1 = 1

                                For ptNumber = 1 To nssect.ptCount - 1
                                    ok = myUtility.LineIntersectPts(lOffset, lLevel, pt1, pt1Y,
                                                    nssect.xsectCLS(ptNumber).offsetQZ,
                                                    nssect.xsectCLS(ptNumber).levelQZ,
                                                    nssect.xsectCLS(ptNumber + 1).offsetQZ,
                                                    nssect.xsectCLS(ptNumber + 1).levelQZ,
                                                    pt2, pt2Y, False, 0.001)

                                    If ok Then

                                        rightCounter += 1
                                        calcs(rightCounter) = Nothing
                                        sectCheck(110) = 1
                                        calcs(rightCounter).offsetQZ = pt2
                                        calcs(rightCounter).levelQZ = pt2Y
                                        calcs(rightCounter).Plot = "Y"
                                        calcs(rightCounter).desLabelQZ = "RBAT"
                                        calcs(rightCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(rightCounter).desLabelQZ)
                                        chainStr = "R"


                                        If calcAlignOffset(chainStr, calcs(rightCounter).offsetQZ) Then
                                            gotLevel = nssect.FindLevelOnSection(batteralignmentOffset, rightLevel, OffsetHere)
                                            If gotLevel = True Then
                                                calcs(rightCounter).offsetQZ = batteralignmentOffset
                                                calcs(rightCounter).levelQZ = rightLevel
                                            End If
                                        End If

                                        Exit Sub
                                    End If
                                Next ptNumber
                                If ok1 = False Then
                                    ok1 = True

                                    If Abs(lLevel - pt1Y) < 0.001 Then
                                    End If

                                    If alignmentNo > 0 Then

                                        Dim pt3D1() As Double, pt3D2() As Double, intPt As Double()

                                        ReDim pt3D1(2)
                                        ReDim pt3D2(2)
                                        ReDim intPt(2)

                                        With thesect
                                            computePointByCos(.gch.x, .gch.y, .gch.cosSq, .gch.sinSq, lOffset, pt3D1(0), pt3D1(1))
                                            computePointByCos(.gch.x, .gch.y, .gch.cosSq, .gch.sinSq, pt1, pt3D2(0), pt3D2(1))

                                        End With

                                        pt3D1(2) = lLevel
                                        pt3D2(2) = pt1Y
                                        ok = zdat.mysurface.getIntercept(surfaceNo, pt3D1, pt3D2, intPt)


                                        If ok Then
                                            'update
                                            On Error Resume Next

                                            d = lOffset + intPt(0)

                                            updateExistingAnyWhere(station, thesect,
                                            nssect.xsectCLS(1).offsetQZ, d + 5, surfaceNo,
                                            nssect
                                            )

                                        Else
                                            GoTo rightError
                                        End If
                                    Else
                                        GoTo rightError
                                    End If

                                    'end created exisiting. go round again
                                Else
rightError:
                                    chainStr = "R"
                                    ' An offset of +1.0E+30 is never less than
                                    ' batteralignmentOffset, so any set alignment is accepted
                                    ' here.
                                    If calcAlignOffset(chainStr, 999999999999999999999999999999.0#) Then
                                        gotLevel = nssect.FindLevelOnSection(batteralignmentOffset, rightLevel, OffsetHere)

                                        If gotLevel = True Then
                                            'end existing
                                            rightCounter += 1
                                            calcs(rightCounter) = Nothing
                                            sectCheck(111) = 1
                                            calcs(rightCounter).offsetQZ = batteralignmentOffset
                                            calcs(rightCounter).levelQZ = rightLevel
                                            calcs(rightCounter).Plot = "Y"
                                            calcs(rightCounter).desLabelQZ = "RBAT"
                                            calcs(rightCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(rightCounter).desLabelQZ)

                                            calcs(rightCounter).offsetQZ = batteralignmentOffset
                                            calcs(rightCounter).levelQZ = rightLevel
                                        End If
                                    End If

                                    Exit Sub
                                End If


                            Loop
                        End If
                End Select


            Case 1
                GoTo Repeat2
        End Select
        Exit Sub
Repeat2:
        ' batter offset and level we need

        Select Case side
            Case "RIGHT"
                With thesect
                    ' Takes the plan position of the outermost right design point and the surface
                    ' height there; a nonzero Err.Number ends the call.
                    computePointByCos(.gch.x, .gch.y, .gch.cosSq, .gch.sinSq, calcs(rightCounter).offsetQZ, pt1X, pt1Y)

                End With
                lev = zdat.mysurface.getHeight(surfaceNo, pt1X, pt1Y)
                If Err.Number <> 0 Then Exit Sub

                If noBat = True Then
                    chainStr = "R"

                    If calcAlignOffset(chainStr, calcs(rightCounter).offsetQZ + 1000) Then
                        With thesect
                            computePointByCos(.gch.x, .gch.y, .gch.cosSq, .gch.sinSq, batteralignmentOffset, pt1X, pt1Y)
                        End With

                        rightLevel = zdat.mysurface.getHeight(surfaceNo, pt1X, pt1Y)
                        If Err.Number <> 0 Then Exit Sub

                        'add a right sect
                        rightCounter += 1
                        calcs(rightCounter) = Nothing
                        sectCheck(112) = 1

                        calcs(rightCounter).offsetQZ = batteralignmentOffset
                        calcs(rightCounter).levelQZ = rightLevel
                        calcs(rightCounter).Plot = "Y"
                        calcs(rightCounter).desLabelQZ = "RBAT"
                        calcs(rightCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(rightCounter).desLabelQZ)
                    End If
                    Exit Sub
                End If

                surf = zdat.mysurface.getSurfaceByNo(surfaceNo)

            Case "LEFT"
                With thesect
                    computePointByCos(.gch.x, .gch.y, .gch.cosSq, .gch.sinSq, calcs(leftCounter).offsetQZ, pt1X, pt1Y)
                End With
                lev = zdat.mysurface.getHeight(surfaceNo, pt1X, pt1Y)
                If Err.Number <> 0 Then Exit Sub

                If noBat = True Then
                    chainStr = "L"

                    If calcAlignOffset(chainStr, calcs(leftCounter).offsetQZ - 1000) Then
                        With thesect
                            computePointByCos(.gch.x, .gch.y, .gch.cosSq, .gch.sinSq, batteralignmentOffset, pt1X, pt1Y)
                        End With

                        rightLevel = zdat.mysurface.getHeight(surfaceNo, pt1X, pt1Y)
                        If Err.Number <> 0 Then Exit Sub
                        'add a left sect
                        leftCounter -= 1
                        calcs(leftCounter) = Nothing
                        sectCheck(113) = 1

                        calcs(leftCounter).offsetQZ = batteralignmentOffset
                        calcs(leftCounter).levelQZ = rightLevel
                        calcs(leftCounter).Plot = "Y"
                        calcs(leftCounter).desLabelQZ = "LBAT"
                        calcs(leftCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(leftCounter).desLabelQZ)
                    End If
                    Exit Sub
                End If
                surf = zdat.mysurface.getSurfaceByNo(surfaceNo)


        End Select


    End Sub


    ''' <summary>
    ''' Finds the level at an offset on a design section whose points, from index 1, are in
    ''' ascending offset order; index 0 is not used. Returns False for a one-element array or for an
    ''' offset beyond either end by more than 0.0001. An offset within 0.0001 of a point takes that
    ''' point's level; otherwise the level is interpolated between the bracketing pair.
    ''' </summary>
    Private Function fFindLevelOnRoad(ByRef sections() As sectionTYPEQZ, _
                ByRef offset As Double, ByRef level As Double, _
                ByRef offsetHere As Integer) As Boolean

        Dim i As Integer
        Dim ubnd As Integer

        ubnd = UBound(sections)
        fFindLevelOnRoad = False
        offsetHere = 0

        Select Case ubnd
            Case 0
                GoTo affter
        End Select
        If offset + 0.0001 < sections(1).offsetQZ Then GoTo affter
        If offset - 0.0001 > sections(ubnd).offsetQZ Then GoTo affter


        For i = 1 To ubnd - 1
            If Abs(offset - sections(i).offsetQZ) < 0.0001 Then
                'match
                level = sections(i).levelQZ
                fFindLevelOnRoad = True
                offsetHere = i
                GoTo affter
            ElseIf sections(i).offsetQZ < offset And
                    sections(i + 1).offsetQZ > offset Then
                'promising
                myUtility.RoadPtsInterpolate(sections(i).offsetQZ, sections(i).levelQZ,
                        sections(i + 1).offsetQZ, sections(i + 1).levelQZ,
                        offset, level)
                fFindLevelOnRoad = True
                ' offsetHere is the bracketing point nearer offset zero: for offsets -5, 0, 5 and
                ' offset -2 the pair is 1 and 2 and offsetHere is 2; for offset 3 the pair is 2
                ' and 3 and offsetHere is 2.
                If offset > 0 Then
                    offsetHere = i
                Else
                    offsetHere = i + 1
                End If
                GoTo affter
            End If


        Next i

        ' The loop stops before the last point, so an exact match on it is checked here.
        If Abs(offset - sections(ubnd).offsetQZ) < 0.0001 Then
            level = sections(ubnd).levelQZ
            fFindLevelOnRoad = True
            offsetHere = ubnd
        End If
affter:
    End Function

    ''' <summary>
    ''' Returns True when a batter alignment is set and actualOffset is on or past it on the given
    ''' side: for "R", actualOffset is not less than batteralignmentOffset; for "L", not greater.
    ''' Example: alignment offset -12 on the left gives True for -15 and False for -10. Any other
    ''' side text skips the check and returns True.
    ''' </summary>
    Private Function calcAlignOffset(ByRef side As String, ByRef actualOffset As Double) As Boolean
        Dim lSection As Integer
        Dim newOffset As Double
        calcAlignOffset = False
        Select Case batteralignmentNumber
            Case 0
                GoTo affter
            Case Else
                Select Case side
                    Case "R"
                        If actualOffset < batteralignmentOffset Then GoTo affter
                    Case "L"
                        If actualOffset > batteralignmentOffset Then GoTo affter
                End Select
        End Select
        calcAlignOffset = True

affter:
    End Function

    Public Property editIDNumber() As Integer Implements IDataStore.editIDNumber
        Get
            Return _editNumber
        End Get
        Set(ByVal value As Integer)
            _editNumber = value
        End Set
    End Property

    Public Sub adjustChainages(ByVal oldAlign As clsMyAlignment, ByVal newAlign As clsMyAlignment, ByVal reversing As Boolean) Implements IDataStore.adjustChainages
    End Sub

    ''' <summary>
    ''' True only when the batter alignment number equals the index myalign.findAlignment returns
    ''' for the name; zero is answered False first, and any other mismatch leaves the default False.
    ''' </summary>
    Public Function alignmentInUse(ByVal alignmentName As String) As Boolean Implements IDataStore.alignmentInUse
        Select Case batteralignmentNumber
            Case 0
                Return False
            Case myalign.findAlignment(alignmentName)
                Return True
            Case Else
        End Select
    End Function

    ''' <summary>
    ''' This and the remaining interface members have no body; the functions return their type's
    ''' default, False or Nothing.
    ''' </summary>
    Public Function surfaceNameInUse(ByVal surfaceName As String) As Boolean Implements IDataStore.surfaceNameInUse
    End Function

    Public Function chainagesInRange(ByVal startCh As Double, ByVal endCh As Double) As Boolean Implements IDataStore.chainagesInRange
    End Function

    Public Sub writePanel(ByVal aPanel As IEditor2, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writePanel
    End Sub

    Public Sub readFromPanel(ByVal aPanel As IEditor2) Implements IDataStore.readFromPanel
    End Sub

    Public Sub readFromForm(ByVal form As Form) Implements IDataStore.readFromForm
    End Sub

    Public Sub writeToForm(ByVal form As Form, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writeToForm
    End Sub

    Public Function make3dString() As System.Collections.Generic.List(Of String) Implements IDataStore.make3dString
    End Function

    Public Function alignmentsUsed() As System.Collections.Generic.List(Of String) Implements IDataStore.alignmentsUsed
    End Function

    Public Function roadsUsed() As System.Collections.Generic.List(Of String) Implements IDataStore.roadsUsed
    End Function

    Public Function surfacesUsed() As System.Collections.Generic.List(Of String) Implements IDataStore.surfacesUsed
    End Function
End Class

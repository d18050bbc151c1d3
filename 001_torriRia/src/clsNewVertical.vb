Imports Microsoft.VisualBasic.Compatibility

Public Class clsNewVertical
    ''' <summary>
    ''' One IP: where the in and out grades meet, its curve length centred on that chainage, and a
    ''' protection code, where 1 blocks edits and deletes.
    ''' </summary>
    Private Structure VCRec
        Dim Chain As Double          'Chainage of IP
        Dim Level As Double          'Level of IP
        Dim vclen As Double          'Length of this IP
        Dim protected_Renamed As Integer      'Protection level of this IP
    End Structure
    ''' <summary>
    ''' One undo snapshot of the whole line.
    ''' </summary>
    Private Structure vcUndo
        Dim VC() As VCRec
        Dim NumIp As Integer        'Number of intermediate points input so far
        Dim startChain As Double      'Chainage at start of  VC line
        Dim endChain As Double       'Chainage at end of VC line
    End Structure

    Private maxUndo As Integer
    Private undoCount As Integer       'count of undo & redo steps
    Private reDoCOunt As Integer       'count of undo & redo steps
    ''' <summary>
    ''' While True, addUndo records nothing.
    ''' </summary>
    Public ignoreAddToUndo As Boolean 'indicates that lower levle xsects functions are checking this class

    Private unDo() As vcUndo     'Array of undo events

    'Undefined double value to initialise Chainage and Level
    Const UndefDbl As Double = -1.0E+30
    Const TestDbl As Double = -1.0E+29
    'Enormous number used in calculations when an IP is not found
    Const LargeNum As Double = 1.0E+30

    'Stores the data about the road formation which is single valued in Chain
    Dim VC() As VCRec

    'Stores all the details needed to calculate the vertical curve information
    Dim tempCopy As vcUndo
    Dim NumIp As Integer        'Number of intermediate points input so far
    Dim startChain As Double      'Chainage at start of  VC line
    Dim endChain As Double       'Chainage at end of VC line
    Dim CurrentIP As Integer    'Stores the no of IP with which the curve coeffs are being calced.
    Dim CurrentStart As Double    'START CHAINAGE FOR CurrentIP
    Dim CurrentEnd As Double      'END CHAINAGE FOR CurrentIP
    Dim CurrentInGrade As Double   'Inward grade of current IP
    Dim CurrentOutGrade As Double 'Outward grade of current IP
    Dim CurrentMin As Double     'Min chainage that can be reached by current ip (three point check)
    Dim CurrentMax As Double   'Maximum chainage that can be reached by current ip (three point check)
    '
    'Variables used in the calculation for a given value of current E.G. Z = AX2+BX+C
    'Where X = Chainage - CHain of the IP CurrentIP
    '
    Dim b As Double    'Linear coeff for current IP
    ''' <summary>
    ''' Set by Getlevel for CurrentIP and read by VCCalc; GetHiLow uses its own locals of the same
    ''' names.
    ''' </summary>
    Dim a As Double    'Quadratic coeff for current IP
    Dim c As Double     'Constant coeff for current IP

    Public Sub GetIP(ByRef IPNO As Integer, ByRef Chainage As Double, ByRef Level As Double, ByRef Length As Double, ByRef Protect As Integer, ByRef G1 As Double, ByRef G2 As Double)
        'This function returns the details of the IP in the VC which has the given index no
        'If the chainage is set to UNDEFDBL the IPNO given was out of range
        If IPNO < 1 Or IPNO > NumIp Then  'IP does not exist
            ' An index outside 1..NumIp is signalled only by Chainage = UndefDbl; the other
            ' outputs are left as passed in.
            Chainage = UndefDbl
            Exit Sub
        End If

        With VC(IPNO)
            Chainage = .Chain            'Chainage of IP
            Level = .Level               'Height of the VC at this point
            Length = .vclen              'Max possible length at this point
            Protect = .protected_Renamed          'Protection level
        End With

        'Calculate inward and outward grades for this ip
        If IPNO = 1 Then
            G1 = UndefDbl
        Else
            ' Grades are rise over run as fractions; end IPs get UndefDbl for the missing side.
            G1 = (VC(IPNO - 1).Level - VC(IPNO).Level) / (VC(IPNO - 1).Chain - VC(IPNO).Chain)
        End If

        If IPNO = NumIp Then
            G2 = UndefDbl
        Else
            G2 = (VC(IPNO + 1).Level - VC(IPNO).Level) / (VC(IPNO + 1).Chain - VC(IPNO).Chain)
        End If
    End Sub

    Public Sub AddIP(ByRef Chainage As Double, ByRef Level As Double, ByRef Length As Double, ByRef Protect As Integer, ByRef ActualLength As Double, ByRef dTolerance As Double, ByRef bError As Boolean)
        'This function attempts to add an IP at the given chainage to the VC data.
        'If the chainage or level is unmatached in the VC then the function returns nicely
        'Assuming the chainage and level is acceptable then the given data os entered into the
        'vc array at the appropiate place
        '
        'Given
        '   Chainage    ::  the chainage of the interesection of the grades at requested point
        '   Level       ::  the level of the interesection of the grades at requested point
        '   Length      ::  the initially requested length of the vertical curve
        '   Protect     ::  integer code indicating the level of protection that this point should have
        '               Assume that 1000 is full protection, 100 is impervious area point, 0 is free.
        'Returns:
        '   ActualLength  ::  The actual length of VC if < Requested length was used (maximum parabola length posiible)
        '               -1 indicates no problems all vc was used OK
        '   Error         :: True indicates error in adding IP at Chainage
        '
        'Function does the following checks on validity
        ' No points with same chainage
        ' VC does not intercept itself
        'Pass back error if any of these not true

        bError = False

        'Put minimum tolereance for two IPs as 1mm
        Dim d As Double, ct As Double = dTolerance
        ' Two IPs closer than this count as the same position; the floor is 1 mm whatever
        ' tolerance is passed.
        If dTolerance < 0.001 Then ct = 0.001

        ' -1 means the full requested length was used; any other value is the trimmed length.
        ActualLength = -1 'indicates no problems all vc was used OK
        Dim nNEw, nCurrent, j As Integer, newChain As Double

        'Simple checks

        If NumIp = 0 Then 'no points have been input to vc
            'Add new point to start of arrays
            NumIp = 1
            'Size the array to the appropiate length
            ReDim Preserve VC(NumIp)

            VC(NumIp).Chain = Chainage
            VC(NumIp).Level = Level
            VC(NumIp).vclen = Length
            VC(NumIp).protected_Renamed = Protect
            endChain = Chainage
            startChain = Chainage
            ' addUndo records nothing until the line has two IPs.
            addUndo()
            Exit Sub
        ElseIf Chainage > endChain + ct Then  'chainage is after last ip
            NumIp = NumIp + 1
            CurrentIP = 0
            ReDim Preserve VC(NumIp)

            VC(NumIp).Chain = Chainage
            VC(NumIp).Level = Level
            VC(NumIp).vclen = Length
            VC(NumIp).protected_Renamed = Protect
            endChain = Chainage
            addUndo()
            Exit Sub
        ElseIf Chainage < startChain - ct Then 'chainage is before first ip
            NumIp = NumIp + 1
            CurrentIP = 0
            ReDim Preserve VC(NumIp)
            'Shift points down from start to cover
            For nCurrent = NumIp To 2 Step -1
                ' Every IP moves up one slot to free index 1, so the array stays sorted by
                ' chainage.
                VC(nCurrent) = VC(nCurrent - 1)
            Next nCurrent
            VC(1).Chain = Chainage
            VC(1).Level = Level
            VC(1).vclen = Length
            VC(1).protected_Renamed = Protect
            startChain = Chainage
            addUndo()
            Exit Sub

        ElseIf NumIp = 1 Then
            'This function used when the IP is being added in the middle of vertical curve
            'Firstly ensure its is not the same length as the first IP
            If Math.Abs(VC(1).Chain - Chainage) < ct Then
                bError = True
                Exit Sub
            End If
        End If

        'Now check that the chainage is not in the same position as any other ip
        For nCurrent = 1 To NumIp - 1

            If Math.Abs(VC(nCurrent).Chain - Chainage) <= ct Then  'found chainage with same position

                bError = True
                Exit Sub
            ElseIf Math.Abs(VC(nCurrent + 1).Chain - Chainage) <= ct Then  'found chainage with same position

                bError = True
                Exit Sub
            End If

            'Check that the chainage of this point is between two points
            If Chainage > VC(nCurrent).Chain And Chainage < VC(nCurrent + 1).Chain Then
                'Current and current +1 straddle the new chainage
                j = nCurrent + 1
                Exit For
            End If
        Next nCurrent

        'Now check that the proposed point does not intercept the line of the parabola
        '
        'Check that the point being inserted does not intersect the proposed parabola
        '===========================================================================================
        'Find which case of curve is being tested
        '



        If Chainage >= VC(j).Chain - VC(j).vclen * 0.5 Then
            'Point intersects parabola
            bError = True
            ' A new inner IP must lie before the start of the next IP's curve, half that curve's
            ' length back from it; otherwise the new grades would cut through that curve.
            Exit Sub
        End If
        '----------------------------------------------------------------------------------
        'Check point with ip before
        If Chainage <= VC(j - 1).Chain + VC(j - 1).vclen * 0.5 Then   'insertion point intersects parabola
            ' It must likewise lie after the end of the previous IP's curve.
            bError = True
            Exit Sub
        End If

        'increment size of point array
        NumIp = NumIp + 1
        CurrentIP = 0
        ReDim Preserve VC(NumIp)
        'Shift points down from start to until point before point to be added
        For nCurrent = NumIp To j Step -1
            VC(nCurrent) = VC(nCurrent - 1)
        Next nCurrent
        'Can now insert the new point into the array set
        VC(j).vclen = Length
        VC(j).Chain = Chainage
        VC(j).Level = Level
        VC(j).protected_Renamed = Protect
        '
        'Now check the vc is of the given length and reduce proposed value if required
        If j > 1 Then
            ' Trim the new curve so it starts no earlier than the previous curve ends. Example:
            ' the previous IP at 100 with length 40 ends at 120; a new IP at 150 asking for 80
            ' would start at 110, so its length becomes (150 - 120) * 2 = 60.
            newChain = VC(j - 1).Chain + VC(j - 1).vclen / 2
            If newChain + Length / 2 > Chainage Then
                VC(j).vclen = (Chainage - newChain) * 2
            End If
        End If

        If j < NumIp Then
            'New point is not at end & so reduce length to edge of ip if necessary
            newChain = VC(j + 1).Chain - VC(j + 1).vclen / 2
            If newChain - VC(j).vclen / 2 < Chainage Then
                VC(j).vclen = Math.Abs(Chainage - newChain) * 2
            End If
        End If
        '
        'Add new point to the end of the VC line
        '
        newChain = VC(j).vclen
        'Determine if curve length has been reduced from that requested
        If Math.Abs(newChain - Length) > 0.00001 Then
            ActualLength = newChain
        End If
        If Chainage < startChain Then startChain = Chainage
        If Chainage > endChain Then endChain = Chainage
        addUndo()

    End Sub

    Public Sub DeleteIP(ByRef Chainage As Double, ByRef bError As Boolean)
        'This function deletes the IP closest in Chainage to the one requested
        'PRovided it does not cause the vc line to be too short requires at least 3 ips.
        Dim EndNo As Integer
        bError = False
        ' At least three IPs are needed, so the line keeps two after a delete.
        If NumIp <= 2 Then
            bError = True
            Exit Sub
        End If

        'Find the closest ip number to one requested
        FindNearest(Chainage, EndNo, 0, bError)

        'Found closest point see whether or not it is allowed to be deleted (not protected)
        If VC(EndNo).protected_Renamed = 1 Then
            ' Only protection code 1 blocks the delete; other codes are removed like free points.
            bError = True
            Exit Sub
        End If

        'Remove the point
        If EndNo = NumIp Then
            NumIp = NumIp - 1
            CurrentIP = 0
            ReDim Preserve VC(NumIp)
            ' Removing the last IP makes the previous one the end.
            endChain = VC(NumIp).Chain
        Else
            Dim i As Integer

            'Extra point is inserted so delete the point & move all others down
            For i = EndNo To NumIp - 1
                VC(i) = VC(i + 1)
            Next i
            '
            NumIp = NumIp - 1
            CurrentIP = 0
            If NumIp >= 1 Then

                ReDim Preserve VC(NumIp)

            Else
                Erase VC
            End If
            ' Removing any IP but the last may change the first chainage, so startChain is reread;
            ' endChain is unchanged.
            startChain = VC(1).Chain
        End If

    End Sub

    Public Sub FindNearest(ByRef Chainage As Double, ByRef IPNO As Integer, ByRef Protect As Integer, ByRef bError As Boolean)
        'This function returns the closest IP to the one requested
        If NumIp = 0 Then
            IPNO = 0
            bError = True
            Exit Sub
        End If
        bError = False

        'Start simple so test for IP does not exist
        'If beyond end of start chainage of the VC return the first or last IP

        If Chainage < startChain Then
            'Return the first ip in the line
            IPNO = 1
            ' Outside the line the end IP is returned without a search.
            Protect = VC(IPNO).protected_Renamed
            Exit Sub
        ElseIf Chainage > endChain Then
            'Return the last vc in the line
            IPNO = NumIp
            Protect = VC(IPNO).protected_Renamed
            Exit Sub
        End If

        'Chainage is within VC chainages so find nearest Ip
        Dim nCurrent, NearestIp As Integer
        Dim nearestDist, testDist As Double

        NearestIp = 0
        nearestDist = LargeNum

        For nCurrent = 1 To NumIp

            testDist = Math.Abs(VC(nCurrent).Chain - Chainage)
            ' The comparison is strict, so on a tie the lower-numbered IP wins.
            If testDist < nearestDist Then
                'Found shorter distance so update the search variables
                nearestDist = testDist
                NearestIp = nCurrent
            End If
        Next nCurrent

        'Return the Ip number and its protection level
        IPNO = NearestIp
        Protect = VC(IPNO).protected_Renamed

    End Sub

    Public Sub ChangeHeight(ByRef IPNO As Integer, ByRef Height As Double, ByRef bError As Boolean)
        'This function changes the Height of the IP already in the VC data structure
        bError = False

        'Validity test on IPNO
        If IPNO < 1 Or IPNO > NumIp Then
            bError = True
            Exit Sub
        End If
        'Validity test on the protection state of the point
        If VC(IPNO).protected_Renamed = 1 Then
            bError = True
            Exit Sub
        End If
        VC(IPNO).Level = Height
        CurrentIP = 0


    End Sub

    Public Sub ChangeLength(ByRef IPNO As Integer, ByRef Length As Double, ByRef NewLength As Double, ByRef bError As Boolean)
        'This function changes the Length of the IP already in the VC data structure
        bError = True
        Dim newChain As Double, maxlen As Double
        Dim OutChain As Double, newstartChain As Double, realLength As Double
        '
        'if the requested length is different (or smaller) than projected into the vc
        'then the actual length is returned in NewLength.
        '
        realLength = Length
        NewLength = -1    'Indicates no reduction in max possible length
        'Validity test on IPNO
        If IPNO < 1 Or IPNO > NumIp Then
            Exit Sub
        End If
        'Validity test on the protection state of the point
        If VC(IPNO).protected_Renamed = 1 Then
            bError = True
            Exit Sub
        End If

        'Reduce length of parabola if nescessary
        'Reduce new length if it would protrude into area set by 'protected'
        'first find new start and end chainage of parabola.
        newstartChain = VC(IPNO).Chain - Length / 2
        OutChain = VC(IPNO).Chain + Length / 2

        'Find the maximum allowed length of the vertical insertion

        newChain = UndefDbl
        ' At the first IP newChain stays UndefDbl, so the allowed length is enormous and only the
        ' out side limits it; LargeNum does the same at the last IP.
        If IPNO > 1 Then newChain = VC(IPNO - 1).Chain + VC(IPNO - 1).vclen / 2
        ' NewLength holds twice the clearance to the previous curve end here and is reused for the
        ' reported value below. Example: the previous IP at 100 with length 40 ends at 120, so an
        ' IP at 150 may have length at most 60.
        NewLength = (VC(IPNO).Chain - newChain) * 2
        If realLength > NewLength Then realLength = NewLength

        'Now repeat the test for the outward section of the vertical
        newChain = LargeNum
        If IPNO < NumIp Then newChain = VC(IPNO + 1).Chain - VC(IPNO + 1).vclen / 2
        NewLength = (newChain - VC(IPNO).Chain) * 2
        If realLength > NewLength Then realLength = NewLength
        '
        'Finally change the length of the ip to the new value
        '
        VC(IPNO).vclen = realLength
        CurrentIP = 0
        '
        'If the new length means that the curve is reduced below that requested then pass back that length
        If Math.Abs(realLength - Length) > 0.0001 Then
            NewLength = realLength
        Else
            NewLength = -1
        End If
        bError = False

    End Sub

    Public Sub MoveIP(ByRef IPNO As Integer, ByRef Newpos As Double, ByRef NewLevel As Double, ByRef bError As Boolean)
        'This function moves the IP already in the VC data structure
        'For the moment a simple move is all that is provided
        'The new position can have any height & chainage as defined by the calling function
        'All that is checked is that it is within the range prohibited by neighbouring points
        bError = True
        Dim newChain As Double
        Dim minChain As Double, maxchain As Double
        'Validity test on IPNO
        If IPNO < 1 Or IPNO > NumIp Then
            Exit Sub
        End If
        'Validity test on the protection state of the point
        If VC(IPNO).protected_Renamed = 1 Then
            bError = True
            Exit Sub
        End If

        'Check that the new chainage is viable
        'If the given point is within the neighbouring ips by half the lengths of its parabola, then abort.
        newChain = UndefDbl
        If IPNO > 1 Then newChain = VC(IPNO - 1).Chain + VC(IPNO - 1).vclen / 2
        minChain = Newpos - VC(IPNO).vclen / 2
        ' The moved curve, at its current length, must clear the previous curve end and the next
        ' curve start by 1 mm; the length is not reduced here.
        If minChain - 0.001 < newChain Then Exit Sub

        'Now repeat the test for the outward section of the vertical
        newChain = LargeNum
        If IPNO < NumIp Then newChain = VC(IPNO + 1).Chain - VC(IPNO + 1).vclen / 2
        maxchain = Newpos + VC(IPNO).vclen / 2
        If maxchain + 0.001 > newChain Then Exit Sub
        VC(IPNO).Chain = Newpos
        ' A level of 1000000 or more leaves the existing level, so callers can move only the
        ' chainage.
        If NewLevel < 1000000 Then VC(IPNO).Level = NewLevel
        ' A move may change the first or last chainage, so both ends are refreshed.
        startChain = VC(1).Chain
        endChain = VC(NumIp).Chain
        CurrentIP = 0
        bError = False

    End Sub
    'Initialises the attributes of a section when it is created
    Private Sub Class_Initialize_Renamed()
        ' Arrays are used from index 1; slot 0 is left unused.
        ReDim VC(0)
        NumIp = 0
        CurrentIP = 0
        undoCount = 0
        reDoCOunt = 0
        maxUndo = 20
        ' Setting the start above the end makes the cached range empty until the first fit.
        CurrentStart = LargeNum
        CurrentEnd = UndefDbl
    End Sub

    ' -------------------------------------------------------------------
    '  Class initialize
    ' -------------------------------------------------------------------
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    Public ReadOnly Property GetNumIps() As Integer
        Get
            GetNumIps = NumIp
        End Get
    End Property

    Public ReadOnly Property GetStart() As Double
        Get
            GetStart = startChain
        End Get
    End Property

    Public ReadOnly Property GetEnd() As Double
        Get
            GetEnd = endChain
        End Get
    End Property

    Public Sub Getlevel(ByRef Chainage As Double, ByRef Level As Double, ByRef Grade As Double, ByRef IPNO As Integer, ByRef cType_Renamed As Integer, ByRef bError As Boolean)
        'This function returns the level and grade of the formation at the given chainage
        'It returns the Ip defining this section of the road and also returns
        'A code which indicates the 'type' of the geometry
        '         1    (VC)   if the ip is part of the VC
        '         2    grade  if the point is defined by a grade
        '
        'If Ip number returned is zero the point has not bee defined in the VC

        bError = False

        'Is requested chainage either the first, the lsat, or outside the range
        'Allow the two to be out of range by 1mm to allow for inaccuracies

        If Chainage <= VC(1).Chain Then
            ' The end IPs are matched within 1.5 mm and return the adjoining grade, so a chainage
            ' a hair outside the line still gets a level.
            If System.Math.Abs(Chainage - VC(1).Chain) < 0.0015 Then
                'First ip of vc
                Level = VC(1).Level
                cType_Renamed = 2
                If NumIp >= 2 Then
                    Grade = (VC(2).Level - VC(1).Level) / (VC(2).Chain - VC(1).Chain)
                Else
                    Grade = 0.0
                End If
                IPNO = 1
                bError = False
                Exit Sub
            End If
        End If

        If Chainage >= VC(NumIp).Chain Then
            If System.Math.Abs(Chainage - VC(NumIp).Chain) < 0.0015 Then
                'Last ip of vc
                Level = VC(NumIp).Level
                cType_Renamed = 2
                If NumIp >= 2 Then
                    Grade = (VC(NumIp).Level - VC(NumIp - 1).Level) / (VC(NumIp).Chain - VC(NumIp - 1).Chain)
                Else
                    Grade = 0.0
                End If
                IPNO = NumIp
                bError = False
                Exit Sub
            End If
        End If
        'Create new VC section as required
        'If CurrentIP <> 0 then test to see if point is on current formation
        'else calculate new ip and store once more
        If CurrentIP = 0 Then GoTo CalcVC
        '
        'Only get here if CurrentIp is not zero and so has been initialised in a previous proc (setIPNumber)
        'first see if any changes have beed made to the vc since last time. (if currentrip =0 then recalc old ip
        '
        'Find out if chainage is on or off the parabola for this point. First set req data if no parabola
        If Chainage >= CurrentStart And Chainage <= CurrentEnd Then

            ' CurrentIP, its bounds and coefficients are kept from the last fit; edits set
            ' CurrentIP to 0 to force a refit.
            VCCalc(Chainage, Level, Grade)   'Height of VC calculated ok
            cType_Renamed = 1
            IPNO = CurrentIP
            Exit Sub   'grade and level returned are VC values
        End If
        'Find if the point is on the in-grade of the previous point
        If Chainage >= CurrentMin And Chainage <= CurrentStart Then
            'Is on in grade of current ip
            cType_Renamed = 2
            Grade = CurrentInGrade
            IPNO = CurrentIP
            ' On the in-grade the level is measured from the previous IP along the in-grade line.
            Level = VC(CurrentIP - 1).Level + (Chainage - VC(CurrentIP - 1).Chain) * CurrentInGrade
            Exit Sub
        End If
        'Find if the point is on the out-grade of the previous point
        If Chainage >= CurrentEnd And Chainage <= CurrentMax Then
            'Is on out grade of current ip
            cType_Renamed = 2
            Grade = CurrentOutGrade
            IPNO = CurrentIP
            ' On the out-grade the level runs from this IP itself.
            Level = VC(CurrentIP).Level + (Chainage - VC(CurrentIP).Chain) * CurrentOutGrade
            Exit Sub
        End If
CalcVC:    'Find which two ips the chainage is between & calculate a VC around them
        'first check whether the ip is within the VC start & end ip.
        If Chainage + 0.0001 < startChain Then
            Level = UndefDbl
            Grade = UndefDbl
            bError = True
            IPNO = 0
            CurrentIP = 0
            cType_Renamed = 0
            Exit Sub
        End If

        If Chainage - 0.0001 > endChain Then
            cType_Renamed = 0
            Level = UndefDbl
            Grade = UndefDbl
            bError = True
            IPNO = 0
            CurrentIP = 0
            Exit Sub
        End If

        If NumIp <= 1 Then
            cType_Renamed = 0
            Level = UndefDbl
            Grade = UndefDbl
            bError = True
            IPNO = 0
            CurrentIP = 0
            Exit Sub
        End If
        If NumIp = 2 Then
            'In special case of two points calculate straight ine between two
            'points.
            CurrentIP = 0
            ' With two IPs there is no interior IP to carry a curve, so the line is a single grade
            ' and the cache stays empty.
            Grade = (VC(2).Level - VC(1).Level) / (VC(2).Chain - VC(1).Chain)
            Level = VC(1).Level + Grade * (Chainage - VC(1).Chain)
            IPNO = 1
            cType_Renamed = 2
            Exit Sub
        End If

        CurrentIP = 0
        Level = UndefDbl
        ' If no span holds the chainage, the sub returns IPNO -1 and Level UndefDbl with bError
        ' still False.
        IPNO = -1
        Dim i As Integer, t As Double, maxlen As Double
        ' Each interior IP owns the span from the end of the previous curve to the start of the
        ' next, with the first and last IP closing the outer spans. Example: for an IP between one
        ' at 100 with length 40 and one at 300 with length 60, the span is 120 to 270.
        For i = 2 To NumIp - 1
            If i = 2 Then
                CurrentMin = VC(1).Chain
            Else
                CurrentMin = VC(i - 1).Chain + VC(i - 1).vclen * 0.5
            End If
            If i = NumIp - 1 Then
                CurrentMax = VC(NumIp).Chain
            Else
                CurrentMax = VC(i + 1).Chain - VC(i + 1).vclen * 0.5
            End If
            If Chainage >= CurrentMin And Chainage <= CurrentMax Then
                'Found the ip which straddles the chainage so fit a parabola up to it
                CurrentIP = i 'store ip being used for calcuation

                'Calc the min & curve chainages and heights of vc
                CurrentStart = VC(i).Chain - VC(i).vclen * 0.5
                CurrentEnd = VC(i).Chain + VC(i).vclen * 0.5

                '
                'Find the ingoing and outgoing grades of the vertical
                CurrentInGrade = (VC(i).Level - VC(i - 1).Level) / (VC(i).Chain - VC(i - 1).Chain)
                CurrentOutGrade = (VC(i + 1).Level - VC(i).Level) / (VC(i + 1).Chain - VC(i).Chain)
                'calculate the coefficients of the parabola between the two ips
                'Second part of va is defined as x=0 at chainage vc(i).chain, y= vc(i).level
                '
                maxlen = VC(i).vclen / 2

                ' A zero or near-zero curve length would make the quadratic coefficient divide by
                ' zero, so half lengths under 0.0006 become 0.0005 and the curve shrinks to a tiny
                ' kink at the IP.
                If maxlen < 0.0006 Then maxlen = 0.0005
                'Calc the coeffecient of linear term
                b = (CurrentInGrade + CurrentOutGrade) / 2

                'Calc the coeffecient of quadratic term
                a = (CurrentOutGrade - b) / (2 * maxlen)

                'Calc the coeffecient of constant term
                t = VC(i).Level + CurrentOutGrade * maxlen
                ' With half length L, b is the mean of the two grades and a = (g2 - g1)/(4L), so
                ' the slope 2aX + b equals the in-grade at X = -L and the out-grade at X = L. c
                ' ties the curve to the out-grade line at X = L, which works out as the IP level
                ' plus aL². Example: grades 0.02 and -0.02 with length 100 give L = 50, b = 0, a =
                ' -0.0002, and a curve 0.5 below the IP level at the IP.
                c = t - a * maxlen * maxlen - b * maxlen

                'Calculations finished so exit loop now
                Exit For
            End If
        Next
        If CurrentIP = 0 Then   'Loop terminated without finding correct parabola
            'No VC found so exit now
            Exit Sub
        End If
        '
        '
        'The value of IP requested is not immediately available in the existing data set
        'or has been changed since last time. Find if the point is within VC
        If Chainage >= CurrentStart And Chainage <= CurrentEnd Then
            'point inside the parabola for this ip
            'Use the general functions to calculate the VC depth and level
            '....use of parabola here.......
            VCCalc(Chainage, Level, Grade)   'Height of VC calculated ok
            cType_Renamed = 1
            IPNO = CurrentIP
            Exit Sub  'Exit as value found
        ElseIf Chainage >= CurrentMin And Chainage <= CurrentStart Then
            cType_Renamed = 2
            Grade = CurrentInGrade
            IPNO = CurrentIP
            Level = VC(CurrentIP - 1).Level + (Chainage - VC(CurrentIP - 1).Chain) * CurrentInGrade
        ElseIf Chainage >= CurrentEnd And Chainage <= CurrentMax Then
            cType_Renamed = 2
            Grade = CurrentOutGrade
            IPNO = CurrentIP
            Level = VC(CurrentIP).Level + (Chainage - VC(CurrentIP).Chain) * CurrentOutGrade
        End If

    End Sub

    'Perfoms the actual calculation of the position of the VC
    'Given:
    '   Chainage :: position for which calc is required
    'Returns:
    '   LEvel
    '   Grade
    Private Sub VCCalc(ByRef Chainage As Double, ByRef Level As Double, ByRef Grade As Double)
        Dim newChainage As Double

        'Calc new chainage and level Grade-
        '   Grade   = 2aX + B
        '   Level   = aX2 + BX + c
        newChainage = Chainage - VC(CurrentIP).Chain
        Level = a * newChainage * newChainage + b * newChainage + c  'Height of VC calculated ok
        Grade = 2.0 * a * newChainage + b


    End Sub

    Public Sub PlotVC()

    End Sub

    Public Sub DeleteAll()
        'Resets the VC class to its empty state ready to process a new VC interactively
        NumIp = 0
        CurrentIP = 0
    End Sub

    Public Sub QikAddIP(ByRef Chainage As Double, ByRef Level As Double, ByRef Length As Double, ByRef Protect As Integer)
        'Add ip in quick manner but without all the build in checks
        NumIp += 1
        ' The array grows in steps of 50 spare slots, so UBound(VC) can exceed NumIp; NumIp is the
        ' count in use.
        If NumIp > UBound(VC) Then ReDim Preserve VC(NumIp + 50)
        VC(NumIp).Chain = Chainage
        VC(NumIp).Level = Level
        VC(NumIp).vclen = Length
        VC(NumIp).protected_Renamed = Protect
        ' There are no ordering checks: the caller must add IPs in increasing chainage, since the
        ' last one becomes the end and VC(1) the start. No undo step is recorded.
        endChain = Chainage
        startChain = VC(1).Chain
        CurrentIP = 0
    End Sub

    Public Sub GetHiLow(ByRef IPNO As Integer, ByRef HiX As Double, ByRef HiY As Double, ByRef bHigh As Integer)
        'This function calculates the highest or lowest point of the parabola of the given IP
        'if it is passed bHigh = 1 for the high point
        '2 for the low point and 0 if the point is off the parabola

        Dim c1 As Double, c2 As Double, b As Double, a As Double, vlen As Double
        Dim y As Double, sc As Double, x As Double, c As Double

        ' Outputs start as UndefDbl with bHigh 0, so every early exit reports no point.
        HiX = UndefDbl
        HiY = UndefDbl
        bHigh = 0

        'Calc the in and outgrade of the Ip. if there is no vc then return nicely
        If IPNO = 1 Then Exit Sub
        If IPNO = NumIp Then Exit Sub

        c1 = (VC(IPNO).Level - VC(IPNO - 1).Level) / (VC(IPNO).Chain - VC(IPNO - 1).Chain)
        c2 = (VC(IPNO + 1).Level - VC(IPNO).Level) / (VC(IPNO + 1).Chain - VC(IPNO).Chain)

        'Test that the grades both have the same sign
        If c1 >= 0 And c2 >= 0 Then Exit Sub
        If c1 <= 0 And c2 <= 0 Then Exit Sub

        Dim startChain As Double, OutChain As Double, maxlen As Double
        Dim CurrentInGrade As Double, CurrentOutGrade As Double

        'Calc the min & max chainage of the parabola
        startChain = VC(IPNO).Chain - VC(IPNO).vclen * 0.5
        OutChain = VC(IPNO).Chain + VC(IPNO).vclen * 0.5

        'Calculate the coeffs of the parabola
        maxlen = VC(IPNO).vclen / 2
        If maxlen < 0.0006 Then maxlen = 0.0005
        CurrentInGrade = c1
        CurrentOutGrade = c2

        'Calc the coeffecient of linear term
        b = (CurrentInGrade + CurrentOutGrade) / 2

        'Calc the coeffecient of quadratic term
        a = (CurrentOutGrade - b) / (2 * maxlen)
        ' A zero quadratic term means equal grades and no turning point; this also guards the
        ' division that follows.
        If a = 0 Then Exit Sub

        'Calc the coeffecient of constant term
        y = VC(IPNO).Level + CurrentOutGrade * maxlen
        c = y - a * maxlen * maxlen - b * maxlen

        'Calc the position x where the differential = 0 so found max/min points.
        x = -b / (2 * a)

        'Test that the new x is on the parabola & if so return the coords
        If VC(IPNO).Chain + x < startChain Or VC(IPNO).Chain + x > OutChain Then Exit Sub

        ' The turning point is where 2aX + b = 0, at X = -b/(2a). Example: grades 0.03 and -0.01
        ' over length 100 give b = 0.01, a = -0.0002 and X = 25, inside the half length of 50, so
        ' the point lies 25 past the IP.
        HiX = VC(IPNO).Chain + x
        HiY = a * x * x + b * x + c

        If HiY < VC(IPNO).Level Then bHigh = 2 Else bHigh = 1

    End Sub

    Public Sub TrialGrades(ByRef XValue As Double, ByRef YValue As Double, ByRef G1 As Double, ByRef G2 As Double, ByRef Maxlen As Double, ByRef bError As Boolean)
        'Given a position of a point returns the grades between the point and the nearst ips before & after
        Dim i As Integer, StartLen As Double, endLen As Double
        bError = False
        If XValue < VC(1).Chain Then
            G1 = UndefDbl
            G2 = (YValue - VC(1).Level) / (XValue - VC(1).Chain)
            Exit Sub
        End If

        If XValue > VC(NumIp).Chain Then
            G2 = UndefDbl
            G1 = (YValue - VC(NumIp).Level) / (XValue - VC(NumIp).Chain)
            Exit Sub
        End If

        For i = 2 To NumIp
            If XValue > VC(i - 1).Chain And XValue < VC(i).Chain Then
                'Found the enclosing IP
                G2 = (YValue - VC(i).Level) / (XValue - VC(i).Chain)
                G1 = (YValue - VC(i - 1).Level) / (XValue - VC(i - 1).Chain)

                StartLen = VC(i - 1).Chain + 0.5 * VC(i - 1).vclen
                endLen = VC(i).Chain - 0.5 * VC(i).vclen

                ' Overlapping neighbour curves, or a point inside either one, give Maxlen 0 with
                ' bError.
                If StartLen > endLen Then 'error in data to exit
                    bError = True
                    Maxlen = 0
                    Exit Sub
                End If

                If StartLen > XValue Then
                    Maxlen = 0
                    bError = True
                    Exit Sub
                End If

                If endLen < XValue Then
                    Maxlen = 0
                    bError = True
                    Exit Sub
                End If


                'Calculate the max allowed length
                StartLen = XValue - StartLen
                ' Maxlen is twice the smaller clearance, so a curve centred on XValue fits between
                ' its neighbours. Example: the previous curve ends at 120 and the next starts at
                ' 200; at XValue 150 the clearances are 30 and 50, giving Maxlen 60.
                endLen = endLen - XValue
                Maxlen = StartLen
                If endLen < StartLen Then Maxlen = endLen
                Maxlen = 2 * Maxlen
                Exit Sub
            End If
        Next

        bError = True   'Cant find grades so set error


    End Sub

    Public Sub GetMaxLen(ByRef IPNO As Integer, ByRef Maxlen As Double)
        'Calculates the maximum length of parbola possible at the ip provided
        Dim StartLen As Double, endLen As Double, Chain As Double
        Chain = VC(IPNO).Chain
        If IPNO = 1 Then
            ' End IPs get a clearance of 10000 on the open side, so only the inner neighbour
            ' limits them.
            StartLen = VC(1).Chain - 10000
        Else
            StartLen = VC(IPNO - 1).Chain + 0.5 * VC(IPNO - 1).vclen
        End If
        If IPNO = NumIp Then
            endLen = VC(NumIp).Chain + 10000
        Else
            endLen = VC(IPNO + 1).Chain - 0.5 * VC(IPNO + 1).vclen
        End If
        If StartLen > Chain Then
            Maxlen = 0
            Exit Sub
        End If
        If endLen < Chain Then
            Maxlen = 0
            Exit Sub
        End If

        StartLen = Chain - StartLen
        endLen = endLen - Chain
        Maxlen = StartLen
        If endLen < StartLen Then Maxlen = endLen
        ' Example: an IP at 150 with the previous curve ending at 120 and the next starting at 200
        ' has clearances 30 and 50, so Maxlen is 60.
        Maxlen = Maxlen * 2
    End Sub


    Public Sub addUndo()

        If ignoreAddToUndo = True Then Exit Sub   'function locked from being on undo list

        ' A line with fewer than two IPs is not recorded.
        If NumIp < 2 Then Exit Sub
        '
        undoCount = undoCount + 1 'increment undo count
        'Assume cyclic undo buffer so if greater than max then scroll down
        If undoCount > maxUndo Then
            'scroll all undos down and delete oldest.
            Dim i As Integer
            For i = 2 To maxUndo
                unDo(i - 1) = unDo(i)
            Next
            undoCount = maxUndo
        End If

        ' Resizing to undoCount discards any slots above it, so a new edit removes the redo steps.
        ReDim Preserve unDo(undoCount)   'create space for new undo event
        With unDo(undoCount)
            .NumIp = NumIp
            .VC = VB6.CopyArray(VC)
            .startChain = startChain
            .endChain = endChain
        End With

        '
        'ensure that adding an undo always resets redos.
        If undoCount = 1 Then
            undoCount += 1
            ReDim Preserve unDo(undoCount)
            'Update the undo with a second copy
            With unDo(undoCount)
                .NumIp = NumIp
                .VC = VB6.CopyArray(VC)
                .startChain = startChain
                .endChain = endChain
            End With
        End If


    End Sub
    Public Sub unDoVC(ByRef bError As Boolean)
        'Backsteps the current data by 1 in the undo list.
        'first check whether or not there is anything to undo!

        undoCount = undoCount - 1
        ' undoCount is kept at 1 or more; slot 1 is the oldest state that can be reached.
        If undoCount < 1 Then
            bError = True
            'reset undocount to last undo
            undoCount = 1
            Exit Sub
        End If

        VC = VB6.CopyArray(unDo(undoCount).VC)
        NumIp = unDo(undoCount).NumIp
        startChain = unDo(undoCount).startChain
        endChain = unDo(undoCount).endChain
        CurrentIP = 0

    End Sub

    Public Sub reDoVC(ByRef bError As Boolean)
        'Undoes the current undo and step forward by 1 in the undo list.
        'first check whether or not there is anything to undo!

        undoCount = undoCount + 1
        ' Redo stops at the last stored slot.
        If undoCount > UBound(unDo) Then     'incr undo step
            undoCount = UBound(unDo)
            bError = True
            'reset undocount to last undo
            Exit Sub
        End If

        VC = VB6.CopyArray(unDo(undoCount).VC)
        NumIp = unDo(undoCount).NumIp
        startChain = unDo(undoCount).startChain
        endChain = unDo(undoCount).endChain
        CurrentIP = 0
    End Sub

    Public Sub setMaxUndo(ByRef NewMax As Integer)
        'Sets the maximum undo level
        maxUndo = NewMax
    End Sub

    Public Sub DeleteProtectedIP(ByRef IPNO As Integer, ByRef protectNumber As Integer, ByRef bError As Boolean)
        'This function deletes IP if protection =  protectNumber
        bError = True   'Set Error status as not deleted

        Dim EndNo As Integer, mlen As Double, chain As Double, i As Integer
        ' Unlike DeleteIP, this removes only a point whose code equals protectNumber, and it lets
        ' the line shrink to a single IP.
        EndNo = IPNO

        'Validity test on IPNO
        If IPNO < 1 Or IPNO > NumIp Then
            Exit Sub
        End If

        'Does protect no match that passed
        If VC(IPNO).protected_Renamed <> protectNumber Then Exit Sub

        'Length test on the protection state of the VC must be long enough.
        If NumIp <= 1 Then Exit Sub


        'Remove the point
        If EndNo = NumIp Then
            NumIp = NumIp - 1
            CurrentIP = 0
            ReDim Preserve VC(NumIp)
            endChain = VC(NumIp).Chain
        Else

            'Extra point is inserted so delete the point & move all others down
            For i = EndNo To NumIp - 1
                VC(i) = VC(i + 1)
            Next i
            '
            NumIp = NumIp - 1
            CurrentIP = 0
            If NumIp >= 1 Then
                ReDim Preserve VC(NumIp)
            Else
                Erase VC
            End If
            startChain = VC(1).Chain
        End If

        bError = False
    End Sub

    Public Sub makeTempCopy()
        'Make a copy of the current structure for temporary store
        tempCopy.endChain = endChain
        tempCopy.NumIp = NumIp
        tempCopy.startChain = startChain
        tempCopy.VC = VB6.CopyArray(VC)


    End Sub

    Public Sub reInstateTempCopy()
        'Make a copy of the current structure for temporary store
        endChain = tempCopy.endChain
        NumIp = tempCopy.NumIp
        startChain = tempCopy.startChain
        VC = VB6.CopyArray(tempCopy.VC)
        CurrentIP = 0

    End Sub

    Public Sub VersionNo(ByRef version As String)
        version = "prjVc5  Version 2  20-5-2004"
    End Sub

    Public Sub changeProtection(ByRef IPNO As Integer, ByRef newProtect As Integer, ByRef bError As Boolean)
        'Validity test on IPNO
        If IPNO < 1 Or IPNO > NumIp Then bError = True : Exit Sub

        ' The code is set whatever its current value, so this is how a point protected with 1 is
        ' released.
        VC(IPNO).protected_Renamed = newProtect
        bError = False

    End Sub

    Public Sub resetUndo()
        'resets the undo list to the present situation of the vc

        undoCount = 1
        ' The list restarts with the present state as its only entry; Preserve keeps slot 1 and
        ' drops the rest.
        ReDim Preserve unDo(undoCount)   'create space for new undo event
        With unDo(undoCount)
            .NumIp = NumIp
            .VC = VB6.CopyArray(VC)
            .startChain = startChain
            .endChain = endChain
        End With

    End Sub
End Class
